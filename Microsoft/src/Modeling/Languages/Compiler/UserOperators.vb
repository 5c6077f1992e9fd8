' Finds and calls user-defined operators and conversions. DeclareOperator turns each operator
' declaration into a static method named op_X and checks its rules, and CheckOperatorPairs checks
' that paired operators both exist. Lookup gathers op_X methods from a type and its base classes.
' FindUserConversion picks a conversion method and caches it, and ResolveUserOperator runs
' overload resolution, optionally adding lifted nullable forms. The Bind functions record the
' chosen method on the expression's Symbol or in _info, and the Emit functions read it back to
' emit the call with conversions on both sides.
Imports System.Reflection
Imports System.Reflection.Emit
Imports Microsoft.Modeling.Languages.Expressions
Imports Microsoft.Modeling.Languages.TypeMembers
Imports Microsoft.Modeling.CSharp

Namespace Modeling.Languages

' User-defined operators and conversions: declared as static methods op_X, found for the operand
' types, and called.
Partial Public Class LanguageCompiler
    ''' <summary>
    ''' Caches conversion lookups, keyed by source type, target type and whether explicit
    ''' conversions are allowed; a Nothing value records that no conversion was found.
    ''' </summary>
    Private _userConversions As New Dictionary(Of Tuple(Of Type, Type, Boolean), MethodSymbol)
    ''' <summary>
    ''' Maps each lifted copy made by ResolveUserOperator to the operator method it was built from.
    ''' </summary>
    Private _liftedOperators As New Dictionary(Of MethodSymbol, MethodSymbol)

    Private Shared Function IsNonNullableValueType(ByVal t As Type) As Boolean
        ' Generic parameters, pointers and Nullable(Of T) are excluded, so only these types can be
        ' lifted to Nullable.
        Return t IsNot Nothing AndAlso t.IsValueType AndAlso Not t.IsGenericParameter AndAlso Not t.IsPointer AndAlso Not CSharpProvider.IsNullable(t)
    End Function

    ''' <summary>The method name of an operator with the number of its parameters (op_Addition ...); Nothing when there is none.</summary>
    Private Shared Function OperatorMethodName(ByVal op As PrimitiveOperator, ByVal count As Integer) As String
        Select Case op
            ' The conversion names do not depend on the parameter count.
            Case PrimitiveOperator.Implicit : Return "op_Implicit"
            Case PrimitiveOperator.Explicit : Return "op_Explicit"
        End Select
        If count = 1 Then
            Select Case op
                Case PrimitiveOperator.Plus : Return "op_UnaryPlus"
                Case PrimitiveOperator.Minus : Return "op_UnaryNegation"
                Case PrimitiveOperator.LogicNot : Return "op_LogicalNot"
                Case PrimitiveOperator.BitNot : Return "op_OnesComplement"
                Case PrimitiveOperator.Increment : Return "op_Increment"
                Case PrimitiveOperator.Decrement : Return "op_Decrement"
                Case PrimitiveOperator.True : Return "op_True"
                Case PrimitiveOperator.False : Return "op_False"
            End Select
            Return Nothing
        End If
        ' The binary names are indexed by the operator's PrimitiveOperator value, so their order
        ' must follow that enum from value 1; index 0 is Nothing.
        Dim names As String() = {Nothing, "op_Addition", "op_Subtraction", "op_Multiply", "op_Division", "op_Modulus", "op_LeftShift", "op_RightShift", "op_LessThan", "op_GreaterThan", _
                                 "op_LessThanOrEqual", "op_GreaterThanOrEqual", "op_Equality", "op_Inequality", "op_BitwiseAnd", "op_BitwiseOr", "op_ExclusiveOr"}
        ' Any count other than 1 or 2, or an operator value beyond the table, gives Nothing.
        If count = 2 AndAlso op < names.Length Then Return names(op)
        Return Nothing
    End Function

    ''' <summary>A method declared by an operator declaration.</summary>
    Private Shared Function IsOperatorMethod(ByVal m As MethodSymbol) As Boolean
        Dim d As MethodDeclaration = TryCast(m.Declaration, MethodDeclaration)
        Return d IsNot Nothing AndAlso d.Header.Operator <> PrimitiveOperator.None
    End Function

#Region "Declaration"
    Private Sub DeclareOperator(ByVal t As SourceType, ByVal d As MethodDeclaration, ByVal scope As Scope)
        Dim h As MethodHeader = d.Header
        ' A declaration without a parameter list counts as having no parameters.
        Dim count As Integer = If(h.Parameters Is Nothing OrElse h.Parameters.Parameters Is Nothing, 0, h.Parameters.Parameters.Count)
        Dim name As String = OperatorMethodName(h.Operator, count)
        If name Is Nothing Then
            ReportError(d, "Overloadable operator expected")
            Return
        End If
        Dim m As MethodSymbol = NewMethod(name, t, d, h.Modifiers, ResolveType(h.ReturnType, scope), h.Parameters, scope, False, Nothing, Nothing)
        If m Is Nothing Then Return
        m.Body = d.Body
        ' Unary and binary operators are named by their operator text in messages, and conversions
        ' by their return type.
        Dim text As String = "'" & MemberSymbol.TypeName(t) & ".operator " & If(count = 1 OrElse count = 2, OperatorText(h.Operator), MemberSymbol.TypeName(m.ReturnType)) & "'"
        If Not m.IsStatic OrElse Not m.HasModifier(MemberModifierCode.Public) Then ReportError(d, "User-defined operator " & text & " must be declared static and public")
        Dim own As Boolean = False
        For Each p As Type In m.ParameterTypes
            ' The declaring type is involved when some parameter is the type itself or a Nullable
            ' of it.
            If p Is t OrElse (CSharpProvider.IsNullable(p) AndAlso CSharpProvider.NullableUnderlying(p) Is t) Then own = True
        Next
        If name = "op_Implicit" OrElse name = "op_Explicit" Then
            ' A conversion must take or return the enclosing type. It may not convert a type to
            ' itself, and neither side may be an interface or Object.
            If Not own AndAlso m.ReturnType IsNot t Then
                ReportError(d, "User-defined conversion must convert to or from the enclosing type")
            ElseIf m.ParameterTypes(0) Is m.ReturnType OrElse m.ParameterTypes(0).IsInterface OrElse m.ReturnType.IsInterface OrElse m.ParameterTypes(0) Is GetType(Object) OrElse m.ReturnType Is GetType(Object) Then
                ReportError(d, "User-defined conversion " & text & " to or from an interface, object or the same type is not allowed")
            End If
        ElseIf Not own Then
            ReportError(d, "The parameter" & If(count = 2, "s", "") & " of " & text & " must include the containing type")
        End If
        ' The member is added even after an error, so later lookups still find it.
        CheckModifiers(t, m, d, d.Body IsNot Nothing)
        AddMember(t, m, d)
    End Sub

    ''' <summary>Operators that come in pairs: == and !=, &lt; and &gt;, &lt;= and &gt;=, true and false.</summary>
    Private Sub CheckOperatorPairs(ByVal t As SourceType)
        ' Each operator sits next to its partner, so i Xor 1 gives the partner's index; for
        ' example, op_LessThan at 2 pairs with op_GreaterThan at 3.
        Dim pairs As String() = {"op_Equality", "op_Inequality", "op_LessThan", "op_GreaterThan", "op_LessThanOrEqual", "op_GreaterThanOrEqual", "op_True", "op_False"}
        Dim texts As String() = {"==", "!=", "<", ">", "<=", ">=", "true", "false"}
        For Each m As MemberSymbol In t.Members
            Dim i As Integer = Array.IndexOf(pairs, m.Name)
            If i < 0 OrElse Not IsOperatorMethod(DirectCast(m, MethodSymbol)) Then Continue For
            Dim other As Integer = i Xor 1
            Dim found As Boolean = False
            ' The partner is searched by name only, among all members of the type.
            For Each o As MemberSymbol In t.Members
                If o.Name = pairs(other) Then found = True
            Next
            If Not found Then ReportError(m.Declaration, "The operator '" & MemberSymbol.TypeName(t) & ".operator " & texts(i) & "' requires a matching operator '" & texts(other) & "' to also be defined")
        Next
    End Sub
#End Region

#Region "Lookup"
    ''' <summary>The user-defined operator methods of that name in the type and its base classes (declared or imported).</summary>
    Private Function OperatorMethods(ByVal t As Type, ByVal name As String) As List(Of MethodSymbol)
        Dim result As New List(Of MethodSymbol)
        ' Pointers, arrays, interfaces, generic parameters, numeric types, string, Boolean, enums
        ' and nullable types return an empty list, since none of them is searched for user-defined
        ' operators.
        If t Is Nothing OrElse t.IsPointer OrElse t.IsArray OrElse t.IsInterface OrElse t.IsGenericParameter Then Return result
        If CSharpProvider.NumericCode(t) <> TypeCode.Empty OrElse t Is GetType(String) OrElse t Is GetType(Boolean) OrElse t.IsEnum Then Return result
        If CSharpProvider.IsNullable(t) Then Return result
        ' The walk follows BaseType up to Object or ValueType and collects every matching operator
        ' on the way, so inherited operators are candidates too.
        While t IsNot Nothing AndAlso t IsNot GetType(Object) AndAlso t IsNot GetType(ValueType)
            If TypeOf t Is SourceType OrElse IsConstructedDeclared(t) Then
                For Each m As MemberSymbol In MembersAt(t, name)
                    If TypeOf m Is MethodSymbol AndAlso IsOperatorMethod(DirectCast(m, MethodSymbol)) Then result.Add(DirectCast(m, MethodSymbol))
                Next
            Else
                Dim def As Type = Definition(t)
                If def IsNot Nothing Then
                    ' For an imported type, only public static methods declared on the definition
                    ' itself and marked as special names count; each is wrapped for the
                    ' constructed type t.
                    For Each mi As MethodInfo In def.GetMethods(BindingFlags.Public Or BindingFlags.Static Or BindingFlags.DeclaredOnly)
                        If mi.Name = name AndAlso mi.IsSpecialName Then result.Add(WrapMethod(mi, t, Nothing))
                    Next
                End If
            End If
            t = t.BaseType
        End While
        Return result
    End Function

    ''' <summary>
    ''' The user-defined conversion from one type to another (implicit only, or explicit too): an
    ''' op_Implicit/op_Explicit of either type whose parameter the source converts to and whose result
    ''' converts to the target by standard conversions; the most specific one. Nothing when none.
    ''' </summary>
    Public Function FindUserConversion(ByVal from As Type, ByVal target As Type, ByVal allowExplicit As Boolean) As MethodSymbol
        ' Converting a type to itself never uses a user-defined conversion.
        If from Is Nothing OrElse target Is Nothing OrElse from Is target Then Return Nothing
        Dim key As Tuple(Of Type, Type, Boolean) = Tuple.Create(from, target, allowExplicit)
        Dim cached As MethodSymbol = Nothing
        If _userConversions.TryGetValue(key, cached) Then Return cached
        ' Nothing is stored before the search, so a lookup that reaches the same key again during
        ' the search gets Nothing instead of starting the search over.
        _userConversions(key) = Nothing
        Dim candidates As New List(Of MethodSymbol)
        Dim names As String() = If(allowExplicit, New String() {"op_Implicit", "op_Explicit"}, New String() {"op_Implicit"})
        For Each name As String In names
            ' Both the source and the target type are searched; ContainsMethod drops a method
            ' found through both.
            For Each owner As Type In New Type() {from, target}
                For Each m As MethodSymbol In OperatorMethods(owner, name)
                    If m.ParameterTypes.Length <> 1 OrElse ContainsMethod(candidates, m) Then Continue For
                    Dim p As Type = m.ParameterTypes(0)
                    Dim r As Type = m.ReturnType
                    Dim ok As Boolean
                    If allowExplicit Then
                        ' With explicit conversions allowed, standard conversions may bridge each
                        ' side of the method; otherwise only implicit ones may.
                        ok = _provider.StandardConversion(from, p) AndAlso _provider.StandardConversion(r, target)
                    Else
                        ok = CSharpProvider.ImplicitType(from, p) AndAlso CSharpProvider.ImplicitType(r, target)
                    End If
                    If ok Then candidates.Add(m)
                Next
            Next
        Next
        Dim best As MethodSymbol = Nothing
        For Each m As MethodSymbol In candidates
            ' A candidate whose parameter is exactly the source type wins. Failing that, one whose
            ' result is exactly the target wins, unless the current best already has the exact
            ' parameter. Among equals, the first one found stays. For example, A(from) returning R
            ' is kept over a later B(P) returning target.
            If best Is Nothing OrElse (m.ParameterTypes(0) Is from AndAlso best.ParameterTypes(0) IsNot from) OrElse (m.ReturnType Is target AndAlso best.ReturnType IsNot target AndAlso Not (best.ParameterTypes(0) Is from AndAlso m.ParameterTypes(0) IsNot from)) Then best = m
        Next
        _userConversions(key) = best
        Return best
    End Function

    ''' <summary>Is the method (declared, or imported and wrapped again) in the list?</summary>
    Private Shared Function ContainsMethod(ByVal list As List(Of MethodSymbol), ByVal m As MethodSymbol) As Boolean
        For Each c As MethodSymbol In list
            ' Two wrappers of the same reflection method count as one, because their Info values
            ' are equal.
            If c Is m OrElse (c.Info IsNot Nothing AndAlso c.Info.Equals(m.Info)) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Overload resolution among the user-defined operators of the operand types; Nothing when none
    ''' applies. With <paramref name="lift"/>, an operator on non-nullable value types also has its
    ''' lifted form (operands and result nullable; == != &lt; &gt; &lt;= &gt;= keep bool), kept in _liftedOperators.
    ''' </summary>
    Private Function ResolveUserOperator(ByVal name As String, ByVal operands As Expression(), Optional ByVal lift As Boolean = False) As MethodSymbol
        If name Is Nothing Then Return Nothing
        Dim candidates As New List(Of MethodSymbol)
        For Each o As Expression In operands
            ' With lifting, a nullable operand is searched by its underlying type, so an int?
            ' operand finds the operators declared on int.
            For Each m As MethodSymbol In OperatorMethods(If(lift, CSharpProvider.LiftedUnderlying(o.ResultType), o.ResultType), name)
                If Not ContainsMethod(candidates, m) Then candidates.Add(m)
            Next
        Next
        If candidates.Count = 0 Then Return Nothing
        ' Iterating a copy lets lifted forms be added to candidates inside the loop. Without
        ' lifting, the loop runs over an empty array.
        For Each m As MethodSymbol In If(lift, candidates.ToArray(), New MethodSymbol() {})
            Dim ps As Type() = CType(m.ParameterTypes.Clone(), Type())
            ' A method is lifted only when its return type and every parameter type are
            ' non-nullable value types; ps is discarded otherwise.
            Dim liftable As Boolean = IsNonNullableValueType(m.ReturnType)
            For i As Integer = 0 To ps.Length - 1
                liftable = liftable AndAlso IsNonNullableValueType(ps(i))
                If liftable Then ps(i) = MakeNullable(ps(i))
            Next
            If Not liftable Then Continue For
            ' Comparison operators that return bool keep bool when lifted; every other lifted form
            ' returns a Nullable of the original type.
            Dim comparison As Boolean = m.ReturnType Is GetType(Boolean) AndAlso Array.IndexOf(New String() {"op_Equality", "op_Inequality", "op_LessThan", "op_GreaterThan", "op_LessThanOrEqual", "op_GreaterThanOrEqual"}, name) >= 0
            Dim lifted As New MethodSymbol(m.Name, m.DeclaringType, True, m.Declaration, m.Info, m.Modifiers, If(comparison, m.ReturnType, MakeNullable(m.ReturnType)), ps, m.ParameterModes, m.ParameterNames, False, False)
            _liftedOperators(lifted) = m
            candidates.Add(lifted)
        Next
        Dim args As New List(Of ArgumentInfo)
        For Each o As Expression In operands
            ' The operands' actual types are passed, so overload resolution chooses between the
            ' plain and the lifted forms.
            args.Add(New ArgumentInfo(o.ResultType, VariableProperty.None, o))
        Next
        Dim expanded As Boolean, ambiguous As Boolean
        ' The expanded and ambiguous outputs are not used here; only the chosen method, or
        ' Nothing, is returned.
        Return _provider.ResolveOverload(candidates, args, Nothing, expanded, ambiguous)
    End Function
#End Region

#Region "Binding"
    ''' <summary>A binary operator with a user-defined operator of an operand's type: bound to a call of it. False when none applies.</summary>
    Private Function BindUserBinary(ByVal e As BinaryExpression) As Boolean
        Dim l As Expression = DirectCast(e.Left, Expression)
        Dim r As Expression = DirectCast(e.Right, Expression)
        Dim m As MethodSymbol = ResolveUserOperator(OperatorMethodName(e.Operator, 2), New Expression() {l, r}, True)
        If m Is Nothing Then Return False
        ' Each operand is coerced to its parameter type, which for a lifted form is the Nullable
        ' type.
        Coerce(l, m.ParameterTypes(0))
        Coerce(r, m.ParameterTypes(1))
        e.Symbol = m
        e.ResultType = m.ReturnType
        Return True
    End Function

    Private Function BindUserUnary(ByVal e As UnaryExpression) As Boolean
        Dim x As Expression = DirectCast(e.Operand, Expression)
        Dim m As MethodSymbol = ResolveUserOperator(OperatorMethodName(e.Operator, 1), New Expression() {x}, True)
        If m Is Nothing Then Return False
        Coerce(x, m.ParameterTypes(0))
        e.Symbol = m
        e.ResultType = m.ReturnType
        Return True
    End Function

    ''' <summary>x++ or x-- with a user-defined ++ or -- of x's type.</summary>
    Private Function BindUserIncrement(ByVal e As UnaryExpression, ByVal t As Type) As Boolean
        ' Increment and decrement are resolved without lifting, and the result must convert
        ' implicitly back to the operand's type t.
        Dim m As MethodSymbol = ResolveUserOperator(OperatorMethodName(e.Operator, 1), New Expression() {DirectCast(e.Operand, Expression)})
        If m Is Nothing OrElse Not CSharpProvider.ImplicitType(m.ReturnType, t) Then Return False
        ' The method goes into _info rather than Symbol, where the code that emits the increment
        ' finds it.
        _info(e) = m
        Return True
    End Function

    ''' <summary>"x op= y" with a user-defined operator: x = x op y, whose result must convert to x's type.</summary>
    Private Function BindUserCompound(ByVal e As Assignment, ByRef ok As Boolean) As Boolean
        Dim target As Expression = DirectCast(e.Target, Expression)
        Dim v As Expression = DirectCast(e.Value, Expression)
        Dim m As MethodSymbol = ResolveUserOperator(OperatorMethodName(e.Operator, 2), New Expression() {target, v})
        If m Is Nothing Then Return False
        ' The target must convert implicitly to the first parameter, and the value is coerced to
        ' the second.
        ok = CSharpProvider.ImplicitType(target.ResultType, m.ParameterTypes(0)) AndAlso Coerce(v, m.ParameterTypes(1))
        ' The result must return to the target's type by an implicit conversion, either a standard
        ' one or a user-defined one.
        If ok AndAlso Not CSharpProvider.ImplicitType(m.ReturnType, target.ResultType) AndAlso FindUserConversion(m.ReturnType, target.ResultType, False) Is Nothing Then
            ReportError(e, "Cannot implicitly convert type '" & N(m.ReturnType) & "' to '" & N(target.ResultType) & "'")
            ok = False
        End If
        ' True means an operator was found, even when ok is False; ok tells whether the assignment
        ' is valid.
        _info(e) = m
        Return True
    End Function
#End Region

#Region "Code generation"
    Private Sub EmitUserCompound(ByVal a As Assignment, ByVal lv As LValue, ByVal t As Type)
        Dim m As MethodSymbol = DirectCast(_info(a), MethodSymbol)
        ' The target's prefix is pushed twice, and EmitLoad consumes one copy. This method emits
        ' no store, so the caller writes the converted result back through the copy left
        ' underneath.
        PushPrefix(lv)
        PushPrefix(lv)
        EmitLoad(lv)
        EmitConvert(t, m.ParameterTypes(0), False)
        EmitExpr(a.Value)
        _il.Emit(OpCodes.Call, ClrMethod(m))
        EmitConvert(m.ReturnType, t, False)
    End Sub

    ''' <summary>A user-defined conversion where no standard one exists: to its parameter, the call, then to the target.</summary>
    Private Function EmitUserConversion(ByVal from As Type, ByVal [to] As Type, ByVal checked As Boolean) As Boolean
        ' A user-defined conversion is tried only where no standard conversion exists; False tells
        ' the caller nothing was emitted.
        If _provider.StandardConversion(from, [to]) Then Return False
        Dim m As MethodSymbol = FindUserConversion(from, [to], True)
        If m Is Nothing Then Return False
        ' The source is converted to the method's parameter type, and the call's result to the
        ' target type, with the same checked setting on both sides.
        EmitConvert(from, m.ParameterTypes(0), checked)
        _il.Emit(OpCodes.Call, ClrMethod(m))
        EmitConvert(m.ReturnType, [to], checked)
        Return True
    End Function
#End Region
End Class

End Namespace
