' Type checking of expressions: Bind dispatches on the kind of each expression node and records on
' it a ResultType, a Symbol (type, namespace, method group, member or local), an optional constant
' value and, through Coerce, the type it is implicitly converted to. Check is Bind followed by
' IsValue, which rejects type names, namespaces, unreadable properties and events used as values.
' Calls, indexers, constructors and delegate invocations all go through ResolveCall, which checks
' every argument, lets the provider choose the overload and then coerces each value argument to
' its parameter type. The fields _checked and _uncheckedConstants are saved and restored around
' checked and unchecked operands, so overflow marking and constant folding follow the innermost
' context.
Imports Microsoft.Modeling.Languages.Expressions
Imports Microsoft.Modeling.CSharp

Namespace Modeling.Languages

' Type checking of expressions: each gets its type, symbol, constant value and implicit conversion.
Partial Public Class LanguageCompiler
    ''' <summary>
    ''' When True, folded constants and constant casts are computed without overflow errors; it is
    ''' False by default, so constant expressions are checked unless they sit inside unchecked(...).
    ''' </summary>
    Private _uncheckedConstants As Boolean
    ''' <summary>
    ''' Records, keyed by the call node passed to ResolveCall, the calls whose chosen overload
    ''' applies only in its expanded form, with the trailing arguments matched one by one to the
    ''' params element type.
    ''' </summary>
    Private _expandedCalls As New Dictionary(Of Object, Boolean)
    ''' <summary>The iteration variables of foreach loops, which cannot be assigned.</summary>
    Private _readOnlyLocals As New HashSet(Of LocalSymbol)

    ''' <summary>
    ''' Returns Nothing both for nodes that are not Expression (which Bind rejects) and for untyped
    ''' expressions such as the null literal, method groups and untyped closures, so callers must
    ''' expect Nothing.
    ''' </summary>
    Friend Shared Function ResultOf(ByVal e As IExpression) As Type
        Dim x As Expression = TryCast(e, Expression)
        Return If(x Is Nothing, Nothing, x.ResultType)
    End Function

    ''' <summary>
    ''' Short form of the type's name, used in every error message of this class.
    ''' </summary>
    Private Shared Function N(ByVal t As Type) As String
        Return MemberSymbol.TypeName(t)
    End Function

    ''' <summary>
    ''' A null literal is the only constant Bind leaves without a ResultType; default(T) for a
    ''' reference type is also constant with no value but has T as its type, so it is not counted
    ''' here.
    ''' </summary>
    Private Shared Function IsNullLiteral(ByVal x As Expression) As Boolean
        Return x.IsConstant AndAlso x.ResultType Is Nothing
    End Function

    ''' <summary>
    ''' Only nodes met while _checked is on are added, so absence from _checkedNodes means the
    ''' operation runs unchecked.
    ''' </summary>
    Private Sub MarkChecked(ByVal node As Object)
        If _checked Then _checkedNodes(node) = True
    End Sub

    ''' <summary>Checks an expression used as a value (null and method groups pass, for a conversion to settle).</summary>
    Private Function Check(ByVal e As IExpression) As Boolean
        ' Bind has already reported its own error when it fails, so only the value test is left to
        ' do here.
        If Not Bind(e) Then Return False
        Return IsValue(DirectCast(e, Expression))
    End Function

    ''' <summary>Reports a name of a type or namespace, a property without get or an event used as a value.</summary>
    Private Function IsValue(ByVal x As Expression) As Boolean
        ' The ResultType test keeps typeof(T) and is/as expressions out of this branch: they also
        ' hold a Type as Symbol but have a result type of their own.
        If x.ResultType Is Nothing AndAlso TypeOf x.Symbol Is Type Then
            ReportError(x, "'" & N(DirectCast(x.Symbol, Type)) & "' is a 'type' but is used like a 'variable'")
            Return False
        ElseIf TypeOf x.Symbol Is NamespaceSymbol Then
            ReportError(x, "'" & DirectCast(x.Symbol, NamespaceSymbol).Name & "' is a 'namespace' but is used like a 'variable'")
            Return False
        ElseIf TypeOf x.Symbol Is PropertySymbol AndAlso DirectCast(x.Symbol, PropertySymbol).Getter Is Nothing Then
            ReportError(x, "The property or indexer '" & x.Symbol.ToString() & "' cannot be used in this context because it lacks the get accessor")
            Return False
        ElseIf TypeOf x.Symbol Is PropertySymbol AndAlso Not IsAccessible(DirectCast(x.Symbol, PropertySymbol).Getter, _scope) Then
            ReportError(x, "The property or indexer '" & PropertyName(DirectCast(x.Symbol, PropertySymbol)) & "' cannot be used in this context because the get accessor is inaccessible")
            Return False
        ElseIf TypeOf x.Symbol Is EventSymbol Then
            ReportError(x, "The event '" & DirectCast(x.Symbol, EventSymbol).Name & "' can only appear on the left hand side of += or -=")
            Return False
        End If
        Return True
    End Function

    ''' <summary>Converts the checked expression implicitly to <paramref name="t"/>, or reports why it cannot.</summary>
    Private Function Coerce(ByVal e As IExpression, ByVal t As Type) As Boolean
        Dim x As Expression = DirectCast(e, Expression)
        ' A Nothing target means an earlier type resolution failed and reported; returning False
        ' here adds no second message.
        If t Is Nothing Then Return False
        ' A lambda or anonymous method has no type of its own until it is converted, so
        ' ConvertClosure checks its body against the delegate type.
        If TypeOf x Is ClosureExpression AndAlso x.ResultType Is Nothing Then Return ConvertClosure(DirectCast(x, ClosureExpression), t)
        If TypeOf x.Symbol Is MethodGroup AndAlso x.ResultType Is Nothing Then
            Dim g As MethodGroup = DirectCast(x.Symbol, MethodGroup)
            ' Only types whose direct base is MulticastDelegate count as delegates, so a group
            ' such as Console.WriteLine converted to object is reported here.
            If t.BaseType IsNot GetType(MulticastDelegate) Then
                ReportError(x, "Cannot convert method group '" & g.Methods(0).Name & "' to non-delegate type '" & N(t) & "'. Did you intend to invoke the method?")
                Return False
            End If
            ' The method is picked by matching the group against the delegate's signature; for
            ' several overloads, this is where the one the delegate will bind to is chosen.
            Dim m As MethodSymbol = ResolveMethodGroup(g, t)
            If m Is Nothing Then
                ReportError(x, "No overload for '" & g.Methods(0).Name & "' matches delegate '" & N(t) & "'")
                Return False
            End If
            ' Extension groups skip the static check, since their receiver is passed as the first
            ' argument rather than used as an instance.
            If Not IsExtensionGroup(g) AndAlso Not CheckStaticUse(x, m, g) Then Return False
            ' The chosen method is stored against the node for later stages, and ConvertedType
            ' marks the node as converted to the delegate.
            _info(x) = m
            x.ConvertedType = t
            Return True
        End If
        ' Identity leaves ConvertedType unset, so only nodes that really change type carry a
        ' conversion.
        If x.ResultType Is t Then Return True
        ' The expression is passed along with its type so that conversions which depend on the
        ' value, such as those of constants, null or untyped nodes, can be decided by the
        ' provider.
        If _provider.Implicit(x.ResultType, x, t) Then
            x.ConvertedType = t
            Return True
        End If
        ' A null literal that the provider refused can only be headed for a value type, because
        ' reference and nullable targets accept null.
        If IsNullLiteral(x) Then
            ReportError(x, "Cannot convert null to '" & N(t) & "' because it is a value type")
        ElseIf x.ResultType IsNot Nothing Then
            ' When an explicit conversion exists the message also suggests a cast, for example
            ' long to int.
            ReportError(x, "Cannot implicitly convert type '" & N(x.ResultType) & "' to '" & N(t) & "'" & If(_provider.Explicit(x.ResultType, x, t), ". An explicit conversion exists (are you missing a cast?)", ""))
        End If
        Return False
    End Function

    ''' <summary>A static method through an instance (not a value whose type has its name: Color Color), or an instance method without one, is an error.</summary>
    Private Function CheckStaticUse(ByVal at As IAst, ByVal m As MemberSymbol, ByVal g As MethodGroup) As Boolean
        ' A static member reached through an instance is allowed only when the instance is a
        ' simple name whose type has the same name, as in a property Color of type Color followed
        ' by Color.Red.
        If g.Instance IsNot Nothing AndAlso m.IsStatic AndAlso ColorColorType(TryCast(g.Instance, Expression)) Is Nothing Then
            ReportError(at, "Member '" & m.ToString() & "' cannot be accessed with an instance reference; qualify it with a type name instead")
            Return False
        End If
        ' An instance member with no instance fails when it was reached through a type name
        ' (ImplicitThis False) or from a static context; Foo() inside a static method fails on the
        ' _isStatic test.
        If g.Instance Is Nothing AndAlso Not m.IsStatic AndAlso (Not g.ImplicitThis OrElse _isStatic) Then
            ReportError(at, "An object reference is required for the non-static field, method, or property '" & m.ToString() & "'")
            Return False
        End If
        Return True
    End Function

    ''' <summary>Binds an expression: a value, or a name of a type, namespace or method group.</summary>
    Private Function Bind(ByVal e As IExpression) As Boolean
        ' Query expressions are the IExpression nodes that are not Expression, and they are the
        ' only ones refused at this point.
        Dim x As Expression = TryCast(e, Expression)
        If x Is Nothing Then
            NotSupported(e, "query expressions")
            Return False
        End If
        If TypeOf x Is Literal Then
            Dim l As Literal = DirectCast(x, Literal)
            ' Literals that did not fit their type were kept with IsError by the parser, so the
            ' message is given here rather than on reading the text.
            If l.IsError Then
                ReportError(l, "Constant '" & l.Text & "' is invalid or too large for its type")
                Return False
            End If
            ' A null literal keeps IsConstant with no ResultType, which is how IsNullLiteral and
            ' the message code recognise it later.
            x.IsConstant = True
            x.ConstantValue = l.Value
            If l.Value IsNot Nothing Then x.ResultType = l.Value.GetType()
            Return True
        ElseIf TypeOf x Is SimpleName Then
            Return BindSimpleName(DirectCast(x, SimpleName))
        ElseIf TypeOf x Is MemberAccess Then
            Return BindMemberAccess(DirectCast(x, MemberAccess))
        ElseIf TypeOf x Is GenericMethodExpression Then
            Dim g As GenericMethodExpression = DirectCast(x, GenericMethodExpression)
            ' The target must bind to a method group; a field, property or type name followed by
            ' type arguments ends here.
            If Not Bind(g.Method) OrElse Not TypeOf DirectCast(g.Method, Expression).Symbol Is MethodGroup Then
                ReportError(g, "The non-generic name cannot be used with type arguments")
                Return False
            End If
            Dim args As New List(Of Type)
            ' Each type argument is resolved in the current scope; the first one that fails stops
            ' the binding, its error already reported by ResolveType.
            For Each a As IScopeExpression In g.TypeArguments
                Dim t As Type = ResolveType(a, _scope)
                If t Is Nothing Then Return False
                args.Add(t)
            Next
            Dim inner As MethodGroup = DirectCast(DirectCast(g.Method, Expression).Symbol, MethodGroup)
            ' A fresh group is made so the symbol of the inner name keeps no type arguments; its
            ' implicit-this flag, extension marking and extension fallback are carried over.
            Dim group As New MethodGroup(inner.Methods, inner.Instance)
            group.ImplicitThis = inner.ImplicitThis
            group.TypeArguments = args.ToArray()
            If IsExtensionGroup(inner) Then _extensionGroups.Add(group) ' x.Cast<T>(): extension methods given type arguments
            If _extensionFallbacks.ContainsKey(inner) Then _extensionFallbacks(group) = _extensionFallbacks(inner)
            x.Symbol = group
            Return True
        ElseIf TypeOf x Is InvocationExpression Then
            Return BindInvocation(DirectCast(x, InvocationExpression))
        ElseIf TypeOf x Is ElementAccess Then
            Return BindElementAccess(DirectCast(x, ElementAccess))
        ElseIf TypeOf x Is ThisAccess Then
            ' _type is Nothing outside any type declaration, so this is also refused there.
            If _isStatic OrElse _type Is Nothing Then
                ReportError(x, "Keyword 'this' is not valid in a static property, static method, or static field initializer")
                Return False
            End If
            ' this has the enclosing type and no Symbol; IsVariable uses the node kind, not the
            ' symbol, to decide whether it can be assigned.
            x.ResultType = _type
            NoteThisCapture(x)
            Return True
        ElseIf TypeOf x Is BaseAccess Then
            If _isStatic OrElse _type Is Nothing Then
                ReportError(x, "Keyword 'base' is not available in a static method")
                Return False
            End If
            ' base is typed as the base type of the enclosing type, so member lookup through it
            ' starts one level up.
            x.ResultType = _type.BaseType
            NoteThisCapture(x)
            Return True
        ElseIf TypeOf x Is UnaryExpression Then
            Return BindUnary(DirectCast(x, UnaryExpression))
        ElseIf TypeOf x Is BinaryExpression Then
            Return BindBinary(DirectCast(x, BinaryExpression))
        ElseIf TypeOf x Is Assignment Then
            Return BindAssignment(DirectCast(x, Assignment))
        ElseIf TypeOf x Is BinaryTypeExpression Then
            Dim b As BinaryTypeExpression = DirectCast(x, BinaryTypeExpression)
            Dim t As Type = ResolveType(b.Type, _scope)
            ' The type is resolved before the operand is checked and both run whatever the other's
            ' outcome, so errors in each are reported.
            If Not Check(b.Operand) OrElse t Is Nothing Then Return False
            If b.Operator = PrimitiveOperator.As Then
                ' as needs a target that can hold null: a reference type or a nullable value type.
                If Not CSharpProvider.IsReferenceType(t) AndAlso Not CSharpProvider.IsNullable(t) Then
                    ReportError(b, "The as operator must be used with a reference type ('" & N(t) & "' is a value type)")
                    Return False
                End If
                ' A null operand is always accepted; any other operand needs an explicit
                ' conversion to the target, so "s" as Stream is refused while an object operand is
                ' not.
                If Not IsNullLiteral(DirectCast(b.Operand, Expression)) AndAlso Not _provider.Explicit(ResultOf(b.Operand), b.Operand, t) Then
                    ReportError(b, "Cannot convert type '" & N(ResultOf(b.Operand)) & "' to '" & N(t) & "'")
                    Return False
                End If
                x.ResultType = t
            Else
                ' is always yields bool, whatever the operand and tested type; the tested type is
                ' kept in Symbol below.
                x.ResultType = GetType(Boolean)
            End If
            x.Symbol = t
            Return True
        ElseIf TypeOf x Is ConditionalExpression Then
            Return BindConditional(DirectCast(x, ConditionalExpression))
        ElseIf TypeOf x Is CoalesceExpression Then
            Dim c As CoalesceExpression = DirectCast(x, CoalesceExpression)
            ' Or rather than OrElse makes both operands get checked, so an error in the right one
            ' is reported even when the left one failed.
            If Not Check(c.Left) Or Not Check(c.Right) Then Return False
            ' A nullable left operand follows separate rules, for example int? ?? int giving int.
            If CSharpProvider.IsNullable(ResultOf(c.Left)) Then Return BindNullableCoalesce(c)
            Dim l As Type = ResultOf(c.Left)
            If Not CSharpProvider.IsReferenceType(l) AndAlso Not IsNullLiteral(DirectCast(c.Left, Expression)) Then ' null ?? b has b's type
                If l IsNot Nothing Then ReportError(c, "Operator '??' cannot be applied to operands of type '" & N(l) & "'")
                Return False
            End If
            ' The left type wins when the right converts to it (object o ?? "s" gives object);
            ' otherwise the left is converted to the right type, so null ?? "s" gives string.
            If _provider.Implicit(ResultOf(c.Right), c.Right, l) Then
                Coerce(c.Right, l)
                x.ResultType = l
            ElseIf Coerce(c.Left, ResultOf(c.Right)) Then
                x.ResultType = ResultOf(c.Right)
            Else
                Return False
            End If
            Return True
        ElseIf TypeOf x Is CastExpression Then
            Return BindCast(DirectCast(x, CastExpression))
        ElseIf TypeOf x Is OverflowControlExpression Then
            Dim o As OverflowControlExpression = DirectCast(x, OverflowControlExpression)
            ' Both flags are saved before the operand and restored afterwards whether or not it
            ' checked, so checked(...) and unchecked(...) affect only their own operand.
            Dim saved As Boolean = _checked, savedConstants As Boolean = _uncheckedConstants
            _checked = o.Checked
            _uncheckedConstants = Not o.Checked
            Dim ok As Boolean = Check(o.Operand)
            _checked = saved
            _uncheckedConstants = savedConstants
            If Not ok Then Return False
            Dim inner As Expression = DirectCast(o.Operand, Expression)
            ' The result copies the operand's type and constant, so checked(2 + 3) is still the
            ' constant 5.
            x.ResultType = inner.ResultType
            x.IsConstant = inner.IsConstant
            x.ConstantValue = inner.ConstantValue
            Return True
        ElseIf TypeOf x Is TypeofExpression Then
            ' typeof keeps the named type in Symbol while its value has type System.Type.
            Dim t As Type = ResolveType(DirectCast(x, TypeofExpression).Type, _scope)
            If t Is Nothing Then Return False
            x.Symbol = t
            x.ResultType = GetType(Type)
            Return True
        ElseIf TypeOf x Is SizeofExpression Then
            Dim t As Type = ResolveType(DirectCast(x, SizeofExpression).Type, _scope)
            If t Is Nothing Then Return False
            ' Enums use the type code of their underlying type, so sizeof of an enum based on
            ' short gives 2; bool is given TypeCode.Boolean explicitly.
            Dim c As TypeCode = If(t.IsEnum, Type.GetTypeCode(t.GetEnumUnderlyingType()), CSharpProvider.NumericCode(t))
            If t Is GetType(Boolean) Then c = TypeCode.Boolean
            ' The sizes are indexed by TypeCode value: int has TypeCode.Int32, which is 9, and
            ' sizes(9) is 4; decimal is TypeCode.Decimal, 15, giving 16.
            Dim sizes As Integer() = {0, 0, 0, 1, 2, 1, 1, 2, 2, 4, 4, 8, 8, 4, 8, 16}
            ' Types with no numeric code, such as structs or pointers, get no constant size; they
            ' are accepted only when unmanaged, and the type is kept in Symbol for later stages.
            If c = TypeCode.Empty OrElse c > TypeCode.Decimal Then
                If Not IsUnmanaged(t) Then ReportError(x, "Cannot take the address of, get the size of, or declare a pointer to a managed type ('" & N(t) & "')")
                x.Symbol = t
                x.ResultType = GetType(Integer)
                Return IsUnmanaged(t)
            End If
            x.ResultType = GetType(Integer)
            x.IsConstant = True
            ' Sizes known from the table make sizeof a constant int, so it can be used in other
            ' constants and constant folding.
            x.ConstantValue = sizes(c)
            Return True
        ElseIf TypeOf x Is DefaultValueExpression Then
            Dim t As Type = ResolveType(DirectCast(x, DefaultValueExpression).Type, _scope)
            If t Is Nothing Then Return False
            x.ResultType = t
            ' default(T) of a reference type is a constant with no value, the null constant of
            ' that type.
            If CSharpProvider.IsReferenceType(t) Then
                x.IsConstant = True
            ElseIf CSharpProvider.NumericCode(t) <> TypeCode.Empty OrElse t.IsEnum OrElse t Is GetType(Boolean) Then
                x.IsConstant = True
                ' Numeric and enum defaults are 0 converted to the type (0L for long, the zero
                ' member value for an enum); bool gets False. Other value types stay non-constant.
                x.ConstantValue = If(t Is GetType(Boolean), CObj(False), CSharpProvider.ConvertConstant(0, t, False, True))
            End If
            Return True
        ElseIf TypeOf x Is AllocExpression Then
            Return BindAlloc(DirectCast(x, AllocExpression))
        ElseIf TypeOf x Is ArrayCreationExpression Then
            Return BindArrayCreation(DirectCast(x, ArrayCreationExpression))
        ElseIf TypeOf x Is ArrayInitializer Then
            ' A bare { ... } reaching Bind is not inside a declaration or new expression, which is
            ' the only place it is allowed; the branch falls through to Return False.
            ReportError(x, "Array initializers can only be used in a variable or field initializer. Try using a new expression instead.")
        ElseIf TypeOf x Is VariableReference Then
            ' ref and out arguments are handled by ResolveCall before Bind is reached, so any
            ' VariableReference found here is misplaced.
            ReportError(x, "ref and out are only valid on arguments")
        ElseIf TypeOf x Is ClosureExpression Then
            Return BindClosure(DirectCast(x, ClosureExpression))
        ElseIf TypeOf x Is AnonymousObjectCreationExpression Then
            Return BindAnonymousObject(DirectCast(x, AnonymousObjectCreationExpression))
        ElseIf TypeOf x Is DereferenceExpression OrElse TypeOf x Is AddressOfExpression Then
            Return BindPointerExpression(x)
        Else
            NotSupported(x, "these expressions (" & x.GetType().Name & ")")
        End If
        Return False
    End Function

#Region "Names"
    ''' <summary>What a simple name names as a value through the scopes: a local or parameter (found in the scope <paramref name="s"/>), or the accessible members of the innermost type that has any; Nothing when none.</summary>
    Private Function LookupValueName(ByVal name As String, ByRef s As Scope, ByRef inaccessible As MemberSymbol) As Object
        ' The walk starts at the current scope and goes outward; scopes with Locals are block
        ' scopes and scopes with a Type are class scopes, so a local or parameter hides a member
        ' of the same name.
        s = _scope
        While s IsNot Nothing
            If s.Locals IsNot Nothing Then
                Dim v As Object = Nothing
                ' A scope that has Locals is not searched for members even if it also has a Type.
                If s.Locals.TryGetValue(name, v) Then Return v
            ElseIf s.Type IsNot Nothing Then
                ' Only accessible members count; an inaccessible one is handed back through the
                ' ByRef argument so the caller can explain why the name failed.
                Dim members As List(Of MemberSymbol) = AccessibleMembers(LookupMembers(s.Type, name), inaccessible)
                ' The search stops at the innermost type with an accessible member of that name,
                ' even if an outer type has better matches; s is left at that scope.
                If members.Count > 0 Then Return members
            End If
            s = s.Parent
        End While
        Return Nothing
    End Function

    Private Function BindSimpleName(ByVal e As SimpleName) As Boolean
        Dim s As Scope = Nothing
        Dim inaccessible As MemberSymbol = Nothing
        Dim v As Object = LookupValueName(e.Name, s, inaccessible)
        ' A member list becomes a method group or a field, property or event bound with implicit
        ' this, so a later static check knows no instance was written.
        If TypeOf v Is List(Of MemberSymbol) Then
            NoteMembersCapture(DirectCast(v, List(Of MemberSymbol)), e)
            Return BindMember(e, DirectCast(v, List(Of MemberSymbol)), Nothing, True)
        ElseIf v IsNot Nothing Then
            ' A local or parameter is noted with the scope it was found in, then gets its declared
            ' type and, for a const local, its value.
            NoteCapture(v, s, e)
            e.Symbol = v
            e.ResultType = VariableType(v)
            If TypeOf v Is LocalSymbol AndAlso DirectCast(v, LocalSymbol).IsConstant Then
                e.IsConstant = True
                e.ConstantValue = DirectCast(v, LocalSymbol).ConstantValue
            End If
            Return True
        End If
        ' A name that is no value is looked up as a type or namespace with no type arguments.
        Dim r As Object = LookupTypeOrNamespace(e.Name, 0, _scope, e)
        ' When neither a value nor a type was found, an inaccessible member is the more useful
        ' message than an unknown name.
        If r Is Nothing AndAlso inaccessible IsNot Nothing Then
            ReportInaccessible(e, inaccessible)
            Return False
        ElseIf r Is Nothing Then
            ReportError(e, "The name '" & e.Name & "' does not exist in the current context")
            Return False
        End If
        ' The type or namespace becomes the Symbol with no ResultType, which IsValue rejects if
        ' the name is then used as a value.
        If Not CheckTypeAccess(r, e, _scope) Then Return False
        e.Symbol = r
        Return True
    End Function

    Private Function BindMemberAccess(ByVal e As MemberAccess) As Boolean
        Dim container As Type = Nothing
        Dim instance As IExpression = Nothing
        If TypeOf e.Container Is IExpression Then
            Dim c As Expression = DirectCast(e.Container, Expression)
            ' The Color Color rule is tried first; when it applies, the container is bound as its
            ' type and Bind is skipped, so it is treated as a static access below.
            If Not BindColorColor(c, e.MemberName) AndAlso Not Bind(c) Then Return False
            ' A namespace container looks the member up as a nested namespace or type; members of
            ' a namespace can be nothing else.
            If TypeOf c.Symbol Is NamespaceSymbol Then
                Dim r As Object = LookupIn(c.Symbol, e.MemberName, 0)
                If r Is Nothing Then
                    ReportError(e, "The type or namespace name '" & e.MemberName & "' does not exist in the namespace '" & DirectCast(c.Symbol, NamespaceSymbol).Name & "'")
                    Return False
                End If
                e.Symbol = r
                Return True
            ElseIf c.ResultType Is Nothing AndAlso TypeOf c.Symbol Is Type Then
                container = DirectCast(c.Symbol, Type)
            Else
                If Not IsValue(c) Then Return False
                ' An untyped operand (null, a method group) or a void call has no members to look
                ' up.
                If c.ResultType Is Nothing OrElse c.ResultType Is GetType(Void) Then
                    ReportError(e, "Operator '.' cannot be applied to " & If(c.ResultType Is Nothing, "this operand", "operand of type 'void'"))
                    Return False
                End If
                ' A pointer operand has its members looked up in the pointed-to type.
                container = If(c.ResultType.IsPointer, c.ResultType.GetElementType(), c.ResultType)
                instance = c
            End If
        Else
            Dim sc As ScopeExpression = TryCast(e.Container, ScopeExpression)
            ' A container that is not an expression is a scope expression, such as one starting
            ' with global::, or a type written as syntax.
            Dim r As Object = If(sc IsNot Nothing, BindScopeName(sc, _scope, True), ResolveType(DirectCast(e.Container, IScopeExpression), _scope))
            If TypeOf r Is NamespaceSymbol Then ' global::System.Console
                e.Symbol = LookupIn(r, e.MemberName, 0)
                If e.Symbol Is Nothing Then ReportError(e, "The type or namespace name '" & e.MemberName & "' does not exist in the namespace '" & DirectCast(r, NamespaceSymbol).Name & "'")
                Return e.Symbol IsNot Nothing
            End If
            container = DirectCast(r, Type)
            If container Is Nothing Then Return False
        End If
        Dim inaccessible As MemberSymbol = Nothing
        ' Inaccessible members are filtered out here, keeping one of them for the message below.
        Dim members As List(Of MemberSymbol) = AccessibleMembers(LookupMembers(container, e.MemberName), inaccessible)
        ' BindExtensionGroup is given the member access first; when it binds, the member list
        ' found here is not used.
        If BindExtensionGroup(e, members, instance) Then Return True
        ' With no accessible member a nested type may still match, but only through a type name,
        ' not through an instance.
        If members.Count = 0 Then
            If instance Is Nothing Then
                Dim nested As Type = LookupNestedType(container, e.MemberName, 0)
                If nested IsNot Nothing Then
                    If Not CheckTypeAccess(nested, e, _scope) Then Return False
                    e.Symbol = nested
                    Return True
                End If
            End If
            If inaccessible IsNot Nothing Then
                ReportInaccessible(e, inaccessible)
                Return False
            End If
            ReportError(e, "'" & N(container) & "' does not contain a definition for '" & e.MemberName & "'")
            Return False
        End If
        If Not BindMember(e, members, instance, False) Then Return False
        ' Only a successful member binding is noted for the extension fallback, which ResolveCall
        ' may try when no member overload fits.
        NoteExtensionFallback(e, instance)
        Return True
    End Function

    ''' <summary>E.I where the simple name E is a field, property, local or parameter whose type is also named E (C# 2.0 14.5.4.1): E is bound as that type when I is a static member, a constant or a nested type of it.</summary>
    Private Function BindColorColor(ByVal c As Expression, ByVal memberName As String) As Boolean
        ' The rule applies only when the container is a simple name whose value type has that same
        ' name.
        Dim t As Type = ColorColorType(c)
        If t Is Nothing Then Return False
        Dim inType As List(Of MemberSymbol) = LookupMembers(t, memberName)
        ' AndAlso binds tighter than OrElse: the type is used when the name is one of its members
        ' or nested types and every member found is static (an empty list passes TrueForAll).
        ' Color.Red with static Red binds the type; Color.ToString() keeps the value.
        If inType.Count = 0 AndAlso LookupNestedType(t, memberName, 0) Is Nothing OrElse Not inType.TrueForAll(Function(m) m.IsStatic) Then Return False
        c.Symbol = t
        Return True
    End Function

    ''' <summary>The type of the simple name E where E is a value whose type is also named E; Nothing otherwise.</summary>
    Private Function ColorColorType(ByVal c As Expression) As Type
        Dim n As SimpleName = TryCast(c, SimpleName)
        If n Is Nothing Then Return Nothing
        ' The name is looked up as a value with its scope and inaccessible results ignored.
        Dim v As Object = LookupValueName(n.Name, Nothing, Nothing)
        Dim members As List(Of MemberSymbol) = TryCast(v, List(Of MemberSymbol))
        Dim t As Type = Nothing
        ' For locals and parameters their declared type is used; for members only the first found
        ' is examined, and method groups give no type.
        If members Is Nothing AndAlso v IsNot Nothing Then
            t = VariableType(v)
        ElseIf members IsNot Nothing AndAlso TypeOf members(0) Is FieldSymbol Then
            t = DirectCast(members(0), FieldSymbol).FieldType
        ElseIf members IsNot Nothing AndAlso TypeOf members(0) Is PropertySymbol Then
            t = DirectCast(members(0), PropertySymbol).PropertyType
        End If
        ' The type's name must equal the simple name and looking the name up as a type must give
        ' the very same type, so a field Color of another type named Color does not count.
        If t Is Nothing OrElse t.Name <> n.Name OrElse LookupTypeOrNamespace(n.Name, 0, _scope, n) IsNot t Then Return Nothing
        Return t
    End Function

    ''' <summary>Binds a name to the members lookup found: a method group, or a field, property or event.</summary>
    Private Function BindMember(ByVal e As Expression, ByVal members As List(Of MemberSymbol), ByVal instance As IExpression, ByVal implicitThis As Boolean) As Boolean
        ' The kind of the first member found decides; for methods the whole list becomes the
        ' group, and the static or instance test waits until overload resolution has picked one.
        If TypeOf members(0) Is MethodSymbol Then
            Dim methods As New List(Of MethodSymbol)
            For Each m As MemberSymbol In members
                methods.Add(DirectCast(m, MethodSymbol))
            Next
            Dim g As New MethodGroup(methods, instance)
            g.ImplicitThis = implicitThis
            e.Symbol = g
            Return True
        End If
        Dim member As MemberSymbol = members(0)
        ' A group with no methods is built only to carry the instance and implicit-this flag into
        ' CheckStaticUse.
        Dim group As New MethodGroup(Nothing, instance)
        group.ImplicitThis = implicitThis
        If Not CheckStaticUse(e, member, group) Then Return False
        If TypeOf member Is FieldSymbol Then
            Dim f As FieldSymbol = DirectCast(member, FieldSymbol)
            e.Symbol = f
            e.ResultType = f.FieldType
            If f.IsConstant Then
                ' A constant field with no Info has its value evaluated on demand before
                ' ConstantValue is read.
                If f.Info Is Nothing Then EvaluateConstant(f)
                e.IsConstant = True
                e.ConstantValue = f.ConstantValue
                ' Inside its own enum declaration outside any method, as in member initializers,
                ' an enum constant has the underlying type, so B = A + 1 adds integers.
                If f.DeclaringType.IsEnum AndAlso f.DeclaringType Is _type AndAlso _method Is Nothing Then e.ResultType = f.DeclaringType.GetEnumUnderlyingType()
            End If
        ElseIf TypeOf member Is PropertySymbol Then
            Dim p As PropertySymbol = DirectCast(member, PropertySymbol)
            ' Properties with parameters are indexers and are reached through element access, not
            ' by name.
            If p.ParameterTypes.Length > 0 Then
                ReportError(e, "Property '" & p.Name & "' has parameters; use an element access")
                Return False
            End If
            e.Symbol = p
            e.ResultType = p.PropertyType
        ElseIf TypeOf member Is EventSymbol Then
            Dim ev As EventSymbol = DirectCast(member, EventSymbol)
            ' A field-like event named inside its declaring type binds to its backing field, so it
            ' can be read or invoked as a delegate; elsewhere the event symbol is kept and IsValue
            ' refuses it.
            If ev.Field IsNot Nothing AndAlso ev.DeclaringType Is _type Then
                e.Symbol = ev.Field
            Else
                e.Symbol = ev
            End If
            e.ResultType = ev.EventType
        End If
        Return True
    End Function
#End Region

#Region "Calls"
    ''' <summary>
    ''' Checks the arguments and picks the method of <paramref name="candidates"/> they call (C# overload
    ''' resolution), converting each argument to its parameter; Nothing after reporting why none.
    ''' </summary>
    Private Function ResolveCall(ByVal candidates As List(Of MethodSymbol), ByVal group As MethodGroup, ByVal args As List(Of IExpression), ByVal at As IAst, ByVal name As String, ByVal typeArguments As Type(), Optional ByVal hidden As List(Of MethodSymbol) = Nothing) As MethodSymbol
        ' A call written with no argument list is treated as one with no arguments.
        If args Is Nothing Then args = New List(Of IExpression)
        Dim infos As New List(Of ArgumentInfo)
        Dim ok As Boolean = True
        ' Every argument is checked even after one fails, so each error is reported; ok stops
        ' resolution afterwards.
        For Each a As IExpression In args
            If TypeOf a Is VariableReference Then
                Dim r As VariableReference = DirectCast(a, VariableReference)
                ' A ref or out argument must bind to an assignable variable in strict mode, so
                ' properties and indexers are refused.
                If Not Bind(r.Variable) OrElse Not IsVariable(r.Variable, True) Then
                    ok = False
                    Continue For
                End If
                r.ResultType = ResultOf(r.Variable)
                infos.Add(New ArgumentInfo(r.ResultType, r.Modifier, r))
            ElseIf Check(a) Then
                infos.Add(New ArgumentInfo(ResultOf(a), VariableProperty.None, DirectCast(a, Expression)))
            Else
                ok = False
            End If
        Next
        If Not ok Then Return Nothing
        Dim expanded As Boolean, ambiguous As Boolean
        ' The provider returns the best method, whether it applies only in expanded params form
        ' and whether the choice was ambiguous.
        Dim m As MethodSymbol = _provider.ResolveOverload(candidates, infos, typeArguments, expanded, ambiguous)
        ' The extension fallback is tried only when nothing applied, not when several applied
        ' equally well.
        If m Is Nothing AndAlso Not ambiguous Then
            Dim extension As MethodSymbol = ResolveExtensionFallback(group, args, infos, at)
            If extension IsNot Nothing Then Return extension
        End If
        ' Specialised reports, about hidden candidates or errors inside lambda arguments, take
        ' precedence over the generic messages below.
        If m Is Nothing AndAlso (ReportHiddenCandidate(candidates, hidden, infos, typeArguments, at) OrElse ReportClosureErrors(candidates, infos, typeArguments)) Then Return Nothing
        If m Is Nothing Then
            Dim types As New List(Of String)
            For Each i As ArgumentInfo In infos
                ' Each argument is described by its mode and type, for example "(ref int, null,
                ' method group)".
                types.Add(If(i.Mode <> VariableProperty.None, i.Mode.ToString().ToLowerInvariant() & " ", "") & If(i.Type Is Nothing, If(i.Expression IsNot Nothing AndAlso TypeOf i.Expression.Symbol Is MethodGroup, "method group", "null"), N(i.Type)))
            Next
            Dim list As String = "(" & String.Join(", ", types.ToArray()) & ")"
            If ambiguous Then
                ReportError(at, "The call is ambiguous between the overloads of '" & name & "' for the arguments " & list)
            ElseIf candidates.Count = 0 Then
                ReportError(at, "'" & name & "' does not contain a constructor that takes " & args.Count & " arguments")
            ElseIf candidates.Count = 1 Then
                ' With one candidate the message shows its signature rather than the bare name.
                ReportError(at, "The best overloaded method match for '" & candidates(0).Signature() & "' has some invalid arguments " & list)
            Else
                ReportError(at, "No overload for method '" & name & "' matches the arguments " & list)
            End If
            Return Nothing
        End If
        CheckMethodTypeArguments(m, at)
        ' Only value arguments are coerced; the expanded flag makes trailing arguments take the
        ' params element type, so F(1, 2) against F(params int[] a) coerces each to int.
        For i As Integer = 0 To args.Count - 1
            If infos(i).Mode = VariableProperty.None Then Coerce(args(i), CSharpProvider.ParameterType(m, i, expanded))
        Next
        ' The call node is remembered so later stages know to gather its trailing arguments into
        ' an array.
        If expanded Then _expandedCalls(at) = True
        Return m
    End Function

    Private Function BindInvocation(ByVal e As InvocationExpression) As Boolean
        ' The target of this invocation is set while its target is bound and restored at once, so
        ' the arguments and any outer invocation see the previous value.
        Dim savedTarget As IExpression = _invocationTarget
        _invocationTarget = InvocationTarget(e.Target)
        Dim bound As Boolean = Bind(e.Target)
        _invocationTarget = savedTarget
        If Not bound Then Return False
        Dim t As Expression = DirectCast(e.Target, Expression)
        Dim m As MethodSymbol
        ' An untyped method group is resolved as a call; the name in messages is taken from its
        ' first method.
        If t.ResultType Is Nothing AndAlso TypeOf t.Symbol Is MethodGroup Then
            Dim g As MethodGroup = DirectCast(t.Symbol, MethodGroup)
            m = If(IsExtensionGroup(g), ResolveExtensionCall(g, e), ResolveCall(g.Methods, g, e.Arguments, e, g.Methods(0).Name, g.TypeArguments))
            ' The static or instance test runs only after resolution, because it depends on the
            ' method chosen.
            If m Is Nothing OrElse Not (IsExtensionGroup(g) OrElse CheckStaticUse(e, m, g)) Then Return False
        ElseIf IsValue(t) AndAlso t.ResultType IsNot Nothing AndAlso t.ResultType.BaseType Is GetType(MulticastDelegate) Then
            Dim invoke As MethodSymbol = FindInvoke(t.ResultType)
            m = ResolveCall(New List(Of MethodSymbol)(New MethodSymbol() {invoke}), Nothing, e.Arguments, e, "Invoke", Nothing)
            If m Is Nothing Then Return False
        Else
            ReportError(e, "Method name expected")
            Return False
        End If
        e.Symbol = m
        e.ResultType = m.ReturnType
        ' Only void methods can be conditional, so the attribute lookup is skipped for any other
        ' return type.
        If m.ReturnType Is GetType(Void) Then
            ' a call of a [Conditional("X")] method is left out (arguments too) where no X is defined
            Dim conditions As List(Of String) = ConditionalSymbols(m)
            Dim defined As HashSet(Of String) = Preprocessor.Preprocessor.SymbolsOf(e.FileName)
            ' A call is dropped only when its method has at least one condition symbol and none is
            ' defined for the file; a file with no symbol set counts as defining none.
            If conditions.Count > 0 AndAlso Not conditions.Exists(Function(c) defined IsNot Nothing AndAlso defined.Contains(c)) Then _omittedCalls.Add(e)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Invocations of conditional methods whose symbols are undefined, collected by BindInvocation.
    ''' </summary>
    Private _omittedCalls As New List(Of InvocationExpression)

    ''' <summary>The symbols of the ConditionalAttributes of a method, imported or declared.</summary>
    Private Shared Function ConditionalSymbols(ByVal m As MethodSymbol) As List(Of String)
        Dim result As New List(Of String)
        ' For imported methods the attribute is matched by full name through CustomAttributeData,
        ' so the attribute type itself is not loaded or constructed.
        If TypeOf m.Info Is System.Reflection.MethodBase Then
            For Each a As System.Reflection.CustomAttributeData In System.Reflection.CustomAttributeData.GetCustomAttributes(DirectCast(m.Info, System.Reflection.MethodBase))
                If a.Constructor.DeclaringType.FullName = "System.Diagnostics.ConditionalAttribute" Then result.Add(CStr(a.ConstructorArguments(0).Value))
            Next
        ElseIf TypeOf m.Declaration Is TypeMembers.MethodDeclaration AndAlso DirectCast(m.Declaration, TypeMembers.MethodDeclaration).Header.Attributes IsNot Nothing Then
            For Each section As AttributeSection In DirectCast(m.Declaration, TypeMembers.MethodDeclaration).Header.Attributes
                For Each a As AttributeBase In section.Attributes
                    Dim se As ScopeExpression = If(TypeOf a Is EAttribute, TryCast(DirectCast(a, EAttribute).Type, ScopeExpression), Nothing)
                    If se Is Nothing OrElse (se.Name <> "Conditional" AndAlso se.Name <> "ConditionalAttribute") Then Continue For
                    Dim args As List(Of KeyValuePair(Of String, IExpression)) = AttributeArguments(DirectCast(a, EAttribute))
                    If args.Count > 0 AndAlso TypeOf args(0).Value Is Literal AndAlso TypeOf DirectCast(args(0).Value, Literal).Value Is String Then result.Add(CStr(DirectCast(args(0).Value, Literal).Value))
                Next
            Next
        End If
        Return result
    End Function

    Private Function BindElementAccess(ByVal e As ElementAccess) As Boolean
        If Not Check(e.Target) Then Return False
        Dim t As Type = ResultOf(e.Target)
        If t Is Nothing Then Return False
        ' Pointer indexing follows pointer rules, not array or indexer rules.
        If t.IsPointer Then Return BindPointerElement(e, t)
        If t.IsArray Then
            ' The number of indices must equal the array's rank, so a[1, 2] on int[] is refused.
            If e.Indexes.Count <> t.GetArrayRank() Then
                ReportError(e, "Wrong number of indices inside []; expected '" & t.GetArrayRank() & "'")
                Return False
            End If
            For Each i As IExpression In e.Indexes
                If Not Check(i) Then Return False
                Dim it As Type = GetType(Integer)
                ' Each index takes the first of int, uint, long and ulong it converts to; a byte
                ' becomes int, a long stays long, and a string fails with int in the message.
                For Each c As Type In New Type() {GetType(Integer), GetType(UInteger), GetType(Long), GetType(ULong)}
                    If _provider.Implicit(ResultOf(i), DirectCast(i, Expression), c) Then
                        it = c
                        Exit For
                    End If
                Next
                If Not Coerce(i, it) Then Return False
            Next
            e.ResultType = t.GetElementType()
            Return True
        End If
        Dim inaccessible As MemberSymbol = Nothing
        Dim indexers As List(Of PropertySymbol) = AccessibleMembers(LookupIndexers(t), inaccessible)
        If indexers.Count = 0 AndAlso inaccessible IsNot Nothing Then
            ReportInaccessible(e, inaccessible)
            Return False
        ElseIf indexers.Count = 0 Then
            ReportError(e, "Cannot apply indexing with [] to an expression of type '" & N(t) & "'")
            Return False
        End If
        ' Each indexer is wrapped in a synthetic method named "this" with its parameter types and
        ' all-None modes, so ResolveCall can apply overload resolution and the dictionary maps the
        ' winner back.
        Dim byMethod As New Dictionary(Of MethodSymbol, PropertySymbol)
        For Each p As PropertySymbol In indexers
            Dim modes(p.ParameterTypes.Length - 1) As VariableProperty
            byMethod.Add(New MethodSymbol("this", p.DeclaringType, False, Nothing, Nothing, Nothing, p.PropertyType, p.ParameterTypes, modes, New String(p.ParameterTypes.Length - 1) {}, False, False), p)
        Next
        Dim m As MethodSymbol = ResolveCall(New List(Of MethodSymbol)(byMethod.Keys), Nothing, e.Indexes, e, "this", Nothing)
        If m Is Nothing Then Return False
        ' The indexer property becomes the Symbol; array elements keep no Symbol, which IsVariable
        ' relies on.
        e.Symbol = byMethod(m)
        e.ResultType = byMethod(m).PropertyType
        Return True
    End Function

    Private Function BindAlloc(ByVal e As AllocExpression) As Boolean
        ' new T(...) { ... } with an object or collection initializer is bound separately.
        If e.Initializer IsNot Nothing Then Return BindInitializedAlloc(e)
        Dim t As Type = ResolveType(e.Type, _scope)
        If t Is Nothing Then Return False
        e.ResultType = t
        Dim args As List(Of IExpression) = If(e.Arguments, New List(Of IExpression))
        ' Delegate creation takes exactly one argument: a method group, a lambda or a delegate
        ' value.
        If t.BaseType Is GetType(MulticastDelegate) Then
            If args.Count <> 1 OrElse Not Check(args(0)) Then
                ReportError(e, "Method name expected")
                Return False
            End If
            Dim a As Expression = DirectCast(args(0), Expression)
            ' A delegate value is turned into a group holding its Invoke method, with the value as
            ' instance and no type, so Coerce treats it as a method group conversion.
            If a.ResultType IsNot Nothing AndAlso a.ResultType.BaseType Is GetType(MulticastDelegate) Then
                Dim g As New MethodGroup(New List(Of MethodSymbol)(New MethodSymbol() {FindInvoke(a.ResultType)}), a)
                a.Symbol = g
                a.ResultType = Nothing
            End If
            If Not Coerce(a, t) Then Return False
            If _info.ContainsKey(a) Then e.Symbol = _info(a) ' the method of a method group; none for an anonymous function
            Return True
        End If
        ' A type parameter that may be a reference type is created by its own rules, which follow
        ' the parameter's constraints.
        If t.IsGenericParameter AndAlso Not t.IsValueType Then Return BindNewTypeParameter(e, t, args)
        ' Abstract classes and interfaces cannot be created, even when they declare constructors.
        If t.IsAbstract OrElse t.IsInterface Then
            ReportError(e, "Cannot create an instance of the abstract class or interface '" & N(t) & "'")
            Return False
        End If
        ' A value type with no arguments uses its implicit zeroing constructor, so no Symbol is
        ' recorded.
        If t.IsValueType AndAlso args.Count = 0 Then Return True
        Dim hidden As List(Of MethodSymbol) = Nothing
        ' Inaccessible constructors come back in hidden so ResolveCall can say that a matching one
        ' exists but cannot be used.
        Dim ctors As List(Of MethodSymbol) = AccessibleConstructors(t, hidden)
        Dim m As MethodSymbol = ResolveCall(ctors, Nothing, args, e, N(t), Nothing, hidden)
        If m Is Nothing Then Return False
        e.Symbol = m
        Return True
    End Function

    Private Function BindArrayCreation(ByVal e As ArrayCreationExpression) As Boolean
        ' An implicitly typed array takes its element type from its initializer elements.
        If IsVar(e.Type) Then Return BindImplicitArray(e)
        Dim t As Type = ResolveType(e.Type, _scope)
        If t Is Nothing Then Return False
        ' With neither sizes nor rank specifiers, the array shape must come from the type itself.
        If e.Sizes Is Nothing AndAlso e.RankSpecifiers Is Nothing Then
            If Not t.IsArray Then
                ReportError(e, "A new expression requires () or [] after type")
                Return False
            End If
        Else
            If e.RankSpecifiers IsNot Nothing Then
                ' Rank specifiers are applied from the last to the first, each giving rank Count +
                ' 1 (Nothing gives rank 1); the sizes then add the outermost dimension.
                For i As Integer = e.RankSpecifiers.Count - 1 To 0 Step -1
                    t = MakeArrayType(t, If(e.RankSpecifiers(i) Is Nothing, 0, e.RankSpecifiers(i).Count) + 1)
                Next
            End If
            If e.Sizes IsNot Nothing Then
                For Each s As IExpression In e.Sizes
                    If Not Check(s) Then Return False
                    ' Each size is coerced to int when possible and otherwise to long.
                    If Not Coerce(s, If(_provider.Implicit(ResultOf(s), DirectCast(s, Expression), GetType(Integer)), GetType(Integer), GetType(Long))) Then Return False
                    ' A negative constant size is reported, but the loop continues and the
                    ' creation is still accepted.
                    If DirectCast(s, Expression).IsConstant AndAlso Convert.ToInt64(DirectCast(s, Expression).ConstantValue) < 0 Then ReportError(s, "Cannot create an array with a negative size")
                Next
                ' The sizes form the outermost array, so new int[3][] makes int[] from the
                ' specifier and then int[][] from the one size.
                t = MakeArrayType(t, e.Sizes.Count)
            End If
        End If
        e.ResultType = t
        ' With an initializer, its shape is checked against the sizes given, if any.
        If e.Initializer IsNot Nothing Then Return CheckArrayInitializer(e.Initializer, t, e.Sizes, 0)
        If e.Sizes Is Nothing Then
            ReportError(e, "Array creation must have array size or array initializer")
            Return False
        End If
        Return True
    End Function

    ''' <summary>Checks the elements of "{ ... }" against the array type, nested per dimension; constant sizes must match.</summary>
    Private Function CheckArrayInitializer(ByVal init As ArrayInitializer, ByVal t As Type, ByVal sizes As List(Of IExpression), ByVal dimension As Integer, Optional ByVal lengths As Integer() = Nothing) As Boolean
        init.ResultType = t
        Dim ok As Boolean = True
        Dim rank As Integer = t.GetArrayRank()
        Dim count As Integer = If(init.Elements Is Nothing, 0, init.Elements.Count)
        ' without sizes, the nested initializers of a dimension are as long as its first one
        If lengths Is Nothing Then lengths = CType(Array.CreateInstance(GetType(Integer), rank), Integer())
        ' For {{1, 2}, {3}} the first inner list sets length 3 for its dimension; the second has
        ' count 1, so 2 differs and a length of 2 is reported as expected.
        If sizes Is Nothing AndAlso dimension > 0 AndAlso lengths(dimension) = 0 Then lengths(dimension) = count + 1
        ' With sizes, each constant size of a dimension must equal the element count; non-constant
        ' sizes are not compared.
        If sizes IsNot Nothing AndAlso DirectCast(sizes(dimension), Expression).IsConstant AndAlso Convert.ToInt64(DirectCast(sizes(dimension), Expression).ConstantValue) <> count Then
            ReportError(init, "An array initializer of length '" & Convert.ToString(DirectCast(sizes(dimension), Expression).ConstantValue) & "' is expected")
            ok = False
        ElseIf sizes Is Nothing AndAlso dimension > 0 AndAlso lengths(dimension) <> count + 1 Then
            ReportError(init, "An array initializer of length '" & (lengths(dimension) - 1) & "' is expected")
            ok = False
        End If
        If init.Elements Is Nothing Then Return ok
        For Each el As IExpression In init.Elements
            ' Dimensions before the last need nested initializers, and the last needs plain
            ' elements coerced to the element type.
            If dimension < rank - 1 Then
                If Not TypeOf el Is ArrayInitializer Then
                    ReportError(el, "A nested array initializer is expected")
                    ok = False
                Else
                    ' ok is combined after the call, so checking goes on through the rest of the
                    ' elements after an error.
                    ok = CheckArrayInitializer(DirectCast(el, ArrayInitializer), t, sizes, dimension + 1, lengths) AndAlso ok
                End If
            ElseIf TypeOf el Is ArrayInitializer Then
                ReportError(el, "Array initializers can only be used in a variable or field initializer. Try using a new expression instead.")
                ok = False
            ElseIf Check(el) Then
                ok = Coerce(el, t.GetElementType()) AndAlso ok
            Else
                ok = False
            End If
        Next
        Return ok
    End Function
#End Region

#Region "Operators"
    ''' <summary>Is the bound expression a variable (or, unless <paramref name="strict"/>, a property or indexer) that can be assigned?</summary>
    Private Function IsVariable(ByVal e As IExpression, ByVal strict As Boolean) As Boolean
        Dim x As Expression = DirectCast(e, Expression)
        Dim s As Object = x.Symbol
        Dim ok As Boolean
        If TypeOf s Is LocalSymbol Then
            ' Constant locals and foreach iteration variables cannot be assigned.
            ok = Not DirectCast(s, LocalSymbol).IsConstant AndAlso Not _readOnlyLocals.Contains(DirectCast(s, LocalSymbol))
        ElseIf TypeOf s Is ParameterSymbol Then
            ok = True
        ElseIf TypeOf s Is FieldSymbol Then
            Dim f As FieldSymbol = DirectCast(s, FieldSymbol)
            ok = Not f.IsConstant
            ' A readonly field can be assigned in a constructor of its declaring type with the
            ' same staticness, or outside any method of that type, as in field initializers.
            If ok AndAlso f.IsReadOnly AndAlso Not (_method IsNot Nothing AndAlso _method.IsConstructor AndAlso f.DeclaringType Is _type AndAlso _method.IsStatic = f.IsStatic) AndAlso Not (_method Is Nothing AndAlso f.DeclaringType Is _type) Then
                ReportError(e, "A readonly field cannot be assigned to (except in a constructor or a variable initializer)")
                Return False
            End If
            ' Instance fields of value-type containers are assignable only when the container is
            ' this or a variable, so p.X = 1 fails when p is a property returning a struct.
            If ok AndAlso Not f.IsStatic AndAlso TypeOf e Is MemberAccess AndAlso TypeOf DirectCast(e, MemberAccess).Container Is Expression Then
                Dim c As Expression = DirectCast(DirectCast(e, MemberAccess).Container, Expression)
                ' The container is tested in strict mode through Trial, so properties and method
                ' calls count as non-variables.
                If c.ResultType IsNot Nothing AndAlso c.ResultType.IsValueType AndAlso Not (TypeOf c Is ThisAccess OrElse Trial(Function() IsVariable(c, True))) Then
                    ReportError(e, "Cannot modify the return value of '" & If(TypeOf c.Symbol Is PropertySymbol, PropertyName(DirectCast(c.Symbol, PropertySymbol)), If(TypeOf c.Symbol Is MethodSymbol, DirectCast(c.Symbol, MethodSymbol).Signature(), N(c.ResultType))) & "' because it is not a variable")
                    Return False
                End If
            End If
        ElseIf (TypeOf e Is ElementAccess AndAlso s Is Nothing) OrElse TypeOf e Is DereferenceExpression Then
            ok = True
        ElseIf TypeOf e Is ThisAccess Then
            ' this can be assigned only inside a struct.
            ok = _type.IsValueType
        ElseIf TypeOf s Is PropertySymbol AndAlso Not strict Then
            ok = DirectCast(s, PropertySymbol).Setter IsNot Nothing
            If Not ok Then
                ReportError(e, "Property or indexer '" & s.ToString() & "' cannot be assigned to -- it is read only")
                Return False
            End If
            If Not IsAccessible(DirectCast(s, PropertySymbol).Setter, _scope) Then
                ReportError(e, "The property or indexer '" & PropertyName(DirectCast(s, PropertySymbol)) & "' cannot be used in this context because the set accessor is inaccessible")
                Return False
            End If
        End If
        ' Any other case, such as a method call, a literal or a property in strict mode, gets the
        ' message of its context.
        If Not ok Then ReportError(e, If(strict, "A ref or out argument must be an assignable variable", "The left-hand side of an assignment must be a variable, property or indexer"))
        Return ok
    End Function

    Private Function BindUnary(ByVal e As UnaryExpression) As Boolean
        Dim op As PrimitiveOperator = e.Operator
        If op = PrimitiveOperator.Increment OrElse op = PrimitiveOperator.Decrement Then
            ' ++ and -- need an operand that is both assignable and readable, so a property
            ' without a getter fails.
            If Not Bind(e.Operand) OrElse Not IsVariable(e.Operand, False) OrElse Not IsValue(DirectCast(e.Operand, Expression)) Then Return False
            Dim t As Type = ResultOf(e.Operand)
            ' Numeric types, enums (and their nullable forms), pointers or a user-defined operator
            ' are accepted; anything else is reported.
            If CSharpProvider.NumericCode(CSharpProvider.LiftedUnderlying(t)) = TypeCode.Empty AndAlso Not CSharpProvider.LiftedUnderlying(t).IsEnum AndAlso Not t.IsPointer AndAlso Not BindUserIncrement(e, t) Then
                ReportError(e, "Operator '" & If(op = PrimitiveOperator.Increment, "++", "--") & "' cannot be applied to operand of type '" & N(t) & "'")
                Return False
            End If
            e.ResultType = t
            MarkChecked(e)
            Return True
        End If
        If Not Check(e.Operand) Then Return False
        ' User-defined operators come first, then lifted nullable operators, before the built-in
        ' rules below.
        If BindUserUnary(e) OrElse BindLiftedUnary(e) Then Return True
        Dim x As Expression = DirectCast(e.Operand, Expression)
        Dim target As Type
        If op = PrimitiveOperator.LogicNot Then
            ' ! needs an operand that converts to bool.
            target = If(_provider.Implicit(x.ResultType, x, GetType(Boolean)), GetType(Boolean), Nothing)
        ElseIf op = PrimitiveOperator.BitNot AndAlso x.ResultType IsNot Nothing AndAlso x.ResultType.IsEnum Then
            target = x.ResultType
        Else
            ' Other operators promote the operand, so -b with b a byte gives int.
            target = CSharpProvider.PromoteUnary(op, _provider.UserNumeric(x.ResultType, x))
        End If
        If target Is Nothing Then
            ReportError(e, "Operator '" & OperatorText(op) & "' cannot be applied to operand of type '" & If(x.ResultType Is Nothing, "<null>", N(x.ResultType)) & "'")
            Return False
        End If
        ' The operand is converted to the chosen type before folding, so the folded value has the
        ' result type.
        Coerce(x, target)
        e.ResultType = target
        MarkChecked(e)
        ' Constant operands are folded; with constants checked, -int.MinValue is reported as
        ' overflowing.
        If x.IsConstant Then
            Dim ok As Boolean = True
            e.ConstantValue = CSharpProvider.FoldUnary(op, ConstantOf(x, target), target, Not _uncheckedConstants, ok)
            If ok Then
                e.IsConstant = True
            Else
                ReportError(e, "The operation overflows at compile time in checked mode")
            End If
        End If
        Return True
    End Function

    Private Shared Function OperatorText(ByVal op As PrimitiveOperator) As String
        Dim texts As String() = {"=", "+", "-", "*", "/", "%", "<<", ">>", "<", ">", "<=", ">=", "==", "!=", "&", "|", "^", "~", "&&", "||", "!", "++", "--"}
        ' Texts are indexed by the operator's numeric value; operators past the table fall back to
        ' their enum name.
        Return If(op < texts.Length, texts(op), op.ToString())
    End Function

    Private Function BindBinary(ByVal e As BinaryExpression) As Boolean
        ' Or makes both operands get checked, so errors in each side are reported.
        If Not Check(e.Left) Or Not Check(e.Right) Then Return False
        ' A user-defined operator, when found, settles the whole expression.
        If BindUserBinary(e) Then Return True
        Dim l As Expression = DirectCast(e.Left, Expression)
        Dim r As Expression = DirectCast(e.Right, Expression)
        Dim lt As Type = Nothing, rt As Type = Nothing
        ' The provider returns the result type and the type each operand converts to, or Nothing
        ' when no operator applies.
        Dim result As Type = _provider.BinaryOperator(e.Operator, l, r, lt, rt)
        If result Is Nothing Then
            ReportError(e, "Operator '" & OperatorText(e.Operator) & "' cannot be applied to operands of type '" & If(l.ResultType Is Nothing, "<null>", N(l.ResultType)) & "' and '" & If(r.ResultType Is Nothing, "<null>", N(r.ResultType)) & "'")
            Return False
        End If
        ' A string operand type is applied only when the operand is null, already string or
        ' implicitly converts, so in "a" + 1 the int is not coerced.
        If lt IsNot Nothing AndAlso (lt IsNot GetType(String) OrElse l.ResultType Is Nothing OrElse l.ResultType Is lt OrElse _provider.Implicit(l.ResultType, l, lt)) Then Coerce(l, lt)
        If rt IsNot Nothing AndAlso (rt IsNot GetType(String) OrElse r.ResultType Is Nothing OrElse r.ResultType Is rt OrElse _provider.Implicit(r.ResultType, r, rt)) Then Coerce(r, rt)
        e.ResultType = result
        MarkChecked(e)
        ' Folding needs two constants, string results only from string or null constants ("a" + 1
        ' is not folded), and equal operand types except for shifts, whose right operand keeps its
        ' own type.
        If l.IsConstant AndAlso r.IsConstant AndAlso (result IsNot GetType(String) OrElse (l.ResultType Is Nothing OrElse l.ResultType Is GetType(String)) AndAlso (r.ResultType Is Nothing OrElse r.ResultType Is GetType(String))) AndAlso (lt Is rt OrElse e.Operator = PrimitiveOperator.LeftShift OrElse e.Operator = PrimitiveOperator.RightShift) Then
            Dim ok As Boolean = True
            Dim v As Object = CSharpProvider.FoldBinary(e.Operator, ConstantOf(l, lt), ConstantOf(r, rt), lt, Not _uncheckedConstants, ok)
            If ok Then
                e.IsConstant = True
                ' An enum result from a non-enum operand type keeps the folded value; otherwise it
                ' is converted to the result type.
                e.ConstantValue = If(result.IsEnum AndAlso Not lt.IsEnum, v, CSharpProvider.ConvertConstant(v, result, False, ok))
            ElseIf (e.Operator = PrimitiveOperator.Divide OrElse e.Operator = PrimitiveOperator.Mod) AndAlso CSharpProvider.IsIntegral(CSharpProvider.Underlying(lt)) AndAlso Convert.ToDecimal(ConstantOf(r, lt)) = 0D Then
                ReportError(e, "Division by constant zero")
            ElseIf CSharpProvider.NumericCode(CSharpProvider.Underlying(lt)) <> TypeCode.Empty Then
                ReportError(e, "The operation overflows at compile time in checked mode")
            End If
        End If
        Return True
    End Function

    Private Function BindAssignment(ByVal e As Assignment) As Boolean
        ' The value is still checked when the target fails, so its own errors are reported too.
        If Not Bind(e.Target) Then
            Check(e.Value)
            Return False
        End If
        Dim target As Expression = DirectCast(e.Target, Expression)
        ' Events accept only += and -= with a value convertible to the event type, and the result
        ' is void.
        If TypeOf target.Symbol Is EventSymbol Then
            Dim ev As EventSymbol = DirectCast(target.Symbol, EventSymbol)
            If e.Operator <> PrimitiveOperator.Plus AndAlso e.Operator <> PrimitiveOperator.Minus Then
                ReportError(e, "The event '" & ev.Name & "' can only appear on the left hand side of += or -=")
                Return False
            End If
            If Not Check(e.Value) OrElse Not Coerce(e.Value, ev.EventType) Then Return False
            e.ResultType = GetType(Void)
            Return True
        End If
        ' A target that cannot be assigned has already been reported; the value is checked for its
        ' errors only.
        If Not IsVariable(target, False) Then
            Check(e.Value)
            Return False
        End If
        Dim t As Type = target.ResultType
        If Not Check(e.Value) Then Return False
        e.ResultType = t
        ' Simple assignment converts the value to the target type.
        If e.Operator = PrimitiveOperator.None Then Return Coerce(e.Value, t)
        ' Compound assignment also reads the target, so it must be readable.
        If Not IsValue(target) Then Return False
        Dim userOk As Boolean
        If BindUserCompound(e, userOk) Then Return userOk
        Dim lt As Type = Nothing, rt As Type = Nothing
        Dim result As Type = _provider.BinaryOperator(e.Operator, target, DirectCast(e.Value, Expression), lt, rt)
        Dim v As Expression = DirectCast(e.Value, Expression)
        If result Is Nothing Then
            ReportError(e, "Operator '" & OperatorText(e.Operator) & "=' cannot be applied to operands of type '" & N(t) & "' and '" & If(v.ResultType Is Nothing, "<null>", N(v.ResultType)) & "'")
            Return False
        End If
        ' The result must convert implicitly to the target type, or explicitly when the value
        ' itself fits or the operator is a shift: for byte b, b += 1 passes and b += 300 fails.
        If Not (CSharpProvider.ImplicitType(result, t) OrElse (_provider.Explicit(result, Nothing, t) AndAlso (_provider.Implicit(v.ResultType, v, t) OrElse e.Operator = PrimitiveOperator.LeftShift OrElse e.Operator = PrimitiveOperator.RightShift))) Then
            ReportError(e, "Cannot implicitly convert type '" & N(result) & "' to '" & N(t) & "'")
            Return False
        End If
        ' Only the value is coerced; the operand type and result type go into _info, since the
        ' target keeps its own type.
        If rt IsNot Nothing AndAlso (rt IsNot GetType(String) OrElse v.ResultType Is Nothing OrElse v.ResultType Is rt) Then Coerce(v, rt)
        _info(e) = New Type() {lt, result}
        MarkChecked(e)
        Return True
    End Function

    Private Function BindConditional(ByVal e As ConditionalExpression) As Boolean
        ' Or makes all three parts get checked, so every error is reported.
        If Not Check(e.Condition) Or Not Check(e.WhenTrue) Or Not Check(e.WhenFalse) Then Return False
        If Not Coerce(e.Condition, GetType(Boolean)) Then Return False
        Dim a As Expression = DirectCast(e.WhenTrue, Expression)
        Dim b As Expression = DirectCast(e.WhenFalse, Expression)
        Dim t As Type
        If a.ResultType Is b.ResultType AndAlso a.ResultType IsNot Nothing Then
            t = a.ResultType
        Else
            ' The types decide first; only when that is undecided are the expressions passed, so
            ' constants, null and lambdas convert by value, as in c ? null : "s" giving string.
            Dim ab As Boolean = a.ResultType IsNot Nothing AndAlso _provider.Implicit(b.ResultType, Nothing, a.ResultType)
            Dim ba As Boolean = b.ResultType IsNot Nothing AndAlso _provider.Implicit(a.ResultType, Nothing, b.ResultType)
            If ab = ba Then ' the types decide; where they don't, a constant, null or a lambda converts by its value
                ab = a.ResultType IsNot Nothing AndAlso _provider.Implicit(b.ResultType, b, a.ResultType)
                ba = b.ResultType IsNot Nothing AndAlso _provider.Implicit(a.ResultType, a, b.ResultType)
            End If
            ' Exactly one direction of conversion must hold: c ? 1 : 2L gives long, since int
            ' converts to long but not back.
            If ab AndAlso Not ba Then
                t = a.ResultType
            ElseIf ba AndAlso Not ab Then
                t = b.ResultType
            Else
                ReportError(e, "Type of conditional expression cannot be determined because there is no implicit conversion between '" & If(a.ResultType Is Nothing, "<null>", N(a.ResultType)) & "' and '" & If(b.ResultType Is Nothing, "<null>", N(b.ResultType)) & "'")
                Return False
            End If
        End If
        Coerce(a, t)
        Coerce(b, t)
        e.ResultType = t
        Dim c As Expression = DirectCast(e.Condition, Expression)
        ' With all three parts constant, the branch chosen by the condition is the value,
        ' converted to the result type.
        If c.IsConstant AndAlso a.IsConstant AndAlso b.IsConstant Then
            e.IsConstant = True
            e.ConstantValue = If(CBool(c.ConstantValue), ConstantOf(a, t), ConstantOf(b, t))
        End If
        Return True
    End Function

    Private Function BindCast(ByVal e As CastExpression) As Boolean
        Dim t As Type = ResolveType(e.Type, _scope)
        ' The type is resolved before the operand, and both are checked whatever the other's
        ' outcome.
        If Not Check(e.Operand) OrElse t Is Nothing Then Return False
        Dim x As Expression = DirectCast(e.Operand, Expression)
        e.ResultType = t
        MarkChecked(e)
        ' A method group or untyped closure cast to a delegate type is a conversion through
        ' Coerce, not an explicit cast.
        If (TypeOf x.Symbol Is MethodGroup OrElse TypeOf x Is ClosureExpression) AndAlso x.ResultType Is Nothing Then Return Coerce(x, t)
        If Not _provider.Explicit(x.ResultType, x, t) Then
            ReportError(e, "Cannot convert type '" & If(x.ResultType Is Nothing, "<null>", N(x.ResultType)) & "' to '" & N(t) & "'")
            Return False
        End If
        ' Constants are folded when null, cast to a numeric or enum type, or cast to their own
        ' type; (byte)300 is reported unless constants are unchecked.
        If x.IsConstant AndAlso (x.ConstantValue Is Nothing OrElse CSharpProvider.NumericCode(CSharpProvider.Underlying(t)) <> TypeCode.Empty OrElse t Is x.ResultType) Then
            Dim ok As Boolean = True
            e.ConstantValue = CSharpProvider.ConvertConstant(x.ConstantValue, t, Not _uncheckedConstants, ok)
            If ok Then
                e.IsConstant = True
            Else
                ReportError(e, "Constant value '" & Convert.ToString(x.ConstantValue, Globalization.CultureInfo.InvariantCulture) & "' cannot be converted to a '" & N(t) & "' (use 'unchecked' syntax to override)")
                Return False
            End If
        End If
        Return True
    End Function
#End Region
End Class

End Namespace
