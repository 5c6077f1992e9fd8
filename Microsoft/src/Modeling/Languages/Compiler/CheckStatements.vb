' Type-checks the bodies of the compiled source types. For each type it binds attributes,
' evaluates constants, checks field and event initializers, and checks every method, accessor and
' constructor body one statement at a time. CheckStatement dispatches on the statement kind and
' returns whether the statement's end point is reachable. Callers combine those results to report
' missing returns, fall-through between switch sections and unassigned out parameters. Per-member
' state lives in fields that Enter resets, so a member must be entered before its statements are
' checked: the type, method, scope chain, checked context, the stack of enclosing loops and
' switches, and the try, catch and finally depths. EvaluateConstant can run in the middle of
' another member's check, so it saves and restores that state around its own Enter.
Imports Microsoft.Modeling.Languages.Statements
Imports Microsoft.Modeling.Languages.Expressions
Imports Microsoft.Modeling.Languages.TypeMembers
Imports Microsoft.Modeling.CSharp

Namespace Modeling.Languages

''' <summary>A loop or switch that break (and, for a loop, continue) may leave.</summary>
Friend Class FlowTarget
    ''' <summary>
    ''' The loop or switch statement that break, continue or goto case resolves to.
    ''' </summary>
    Public Node As IStatement
    Public IsLoop As Boolean
    ''' <summary>
    ''' Set only by a break that is itself reachable; a loop with a constant true condition, or a
    ''' switch with a default, has a reachable end only when this is True.
    ''' </summary>
    Public HasBreak As Boolean
    ''' <summary>
    ''' The goto case statements aimed at this switch, collected while its sections are checked and
    ''' validated by CheckSwitch after every label has been seen, since a goto may name a label that
    ''' appears later.
    ''' </summary>
    Public GotoCases As New List(Of GotoCaseStatement)
    ''' <summary>
    ''' Snapshot of _tryDepth taken by PushFlow; lock and using bodies also raise _tryDepth, so they
    ''' count as try levels here as well.
    ''' </summary>
    Public TryDepth As Integer
End Class

''' <summary>How a foreach loop enumerates: over an array, or with GetEnumerator/MoveNext/Current.</summary>
Friend Class ForeachInfo
    ''' <summary>
    ''' The iteration variable, declared in a scope of its own and added to the read-only locals.
    ''' </summary>
    Public Variable As LocalSymbol
    ''' <summary>
    ''' The array's element type for arrays, otherwise the type of the Current property; the
    ''' declared variable type must be explicitly convertible from it.
    ''' </summary>
    Public ElementType As Type
    ''' <summary>
    ''' Left Nothing for arrays; for other collections these three hold the resolved GetEnumerator,
    ''' MoveNext and the getter of Current.
    ''' </summary>
    Public GetEnumerator As MethodSymbol
    Public MoveNext As MethodSymbol
    Public Current As MethodSymbol
    ''' <summary>0 no Dispose, 1 the enumerator is IDisposable, 2 test at run time.</summary>
    Public Dispose As Integer
End Class

' Type checking of the bodies: statements, with reachability of their end points.
Partial Public Class LanguageCompiler
    ''' <summary>
    ''' Reset by Enter for every member, initializer, constant and attribute being checked.
    ''' </summary>
    Private _type As SourceType
    ''' <summary>
    ''' Nothing while checking field or event initializers, constants and attributes, so a return
    ''' statement there is reported as not allowed.
    ''' </summary>
    Private _method As MethodSymbol
    ''' <summary>
    ''' Innermost scope; Enter always wraps the member's declaring scope in a fresh scope, so
    ''' parameters and locals never land in the declaration scope itself.
    ''' </summary>
    Private _scope As Scope
    ''' <summary>
    ''' CheckConstructorInitializer sets this to True while the base(...) or this(...) arguments are
    ''' bound, then back to False.
    ''' </summary>
    Private _isStatic As Boolean
    ''' <summary>
    ''' Starts from the compilation unit's overflow option and is replaced inside checked and
    ''' unchecked blocks for the duration of their bodies.
    ''' </summary>
    Private _checked As Boolean
    ''' <summary>
    ''' Stack of enclosing loops and switches with the innermost last; break, continue and goto case
    ''' search it from the end.
    ''' </summary>
    Private _flow As New List(Of FlowTarget)
    Private _tryDepth As Integer
    ''' <summary>
    ''' A throw with no expression is allowed only while this is above zero.
    ''' </summary>
    Private _catchDepth As Integer
    ''' <summary>
    ''' While above zero, break, continue and return report that control cannot leave a finally
    ''' clause.
    ''' </summary>
    Private _finallyDepth As Integer
    ''' <summary>The statement being checked cannot be reached (an unreachable break does not make its loop's or switch's end reachable).</summary>
    Private _unreachable As Boolean
    ''' <summary>What code generation needs beside the tree: locals of declarators, foreach/switch info, constructor initializers.</summary>
    Private _info As New Dictionary(Of Object, Object)
    ''' <summary>The arithmetic nodes that stand in a checked context.</summary>
    Private _checkedNodes As New Dictionary(Of Object, Boolean)
    ''' <summary>
    ''' Scopes of members declared somewhere other than the type's first declaration; members
    ''' without an entry fall back to t.Scopes(0).
    ''' </summary>
    Private _memberScopes As New Dictionary(Of MemberSymbol, Scope)
    ''' <summary>
    ''' Maps a root scope to its compilation unit so the unit's integer overflow option can be read.
    ''' </summary>
    Private _unitOfScope As New Dictionary(Of Scope, Namespaces.CompilationUnit)

    Private Sub CheckAll()
        ' Iterates a snapshot of the type list, so types added to _context.Types while checking do
        ' not disturb the enumeration.
        For Each t As SourceType In _context.Types.ToArray()
            CheckType(t)
        Next
    End Sub

    ''' <summary>
    ''' Climbs to the root scope and returns that unit's CheckIntegerOverflow; False when the root
    ''' has no recorded unit.
    ''' </summary>
    Private Function UnitChecked(ByVal scope As Scope) As Boolean
        While scope.Parent IsNot Nothing
            scope = scope.Parent
        End While
        Dim unit As Namespaces.CompilationUnit = Nothing
        Return _unitOfScope.TryGetValue(scope, unit) AndAlso unit.CheckIntegerOverflow
    End Function

    ''' <summary>Sets the checker up for a member of <paramref name="t"/> declared in <paramref name="scope"/>.</summary>
    Private Sub Enter(ByVal t As SourceType, ByVal m As MethodSymbol, ByVal scope As Scope, ByVal isStatic As Boolean)
        _type = t
        _method = m
        ' The new child scope receives the parameters that CheckMethod declares, keeping them
        ' apart from the type's scope.
        _scope = New Scope(scope)
        _isStatic = isStatic
        ' The checked context starts from the declaring unit's setting and is overridden only by
        ' checked and unchecked statements.
        _checked = UnitChecked(scope)
        ' Flow targets and depths from a previous member must not leak into this one.
        _flow.Clear()
        _tryDepth = 0 : _catchDepth = 0 : _finallyDepth = 0
        _unreachable = False
    End Sub

    ''' <summary>
    ''' Binds the attributes of each partial declaration with that declaration's own scope, then
    ''' checks each member, and finally the interface implementations and the remaining member
    ''' rules.
    ''' </summary>
    Private Sub CheckType(ByVal t As SourceType)
        For k As Integer = 0 To t.Declarations.Count - 1
            CheckAttributes(t.Declarations(k).Attributes, t.Scopes(k))
        Next
        For Each m As MemberSymbol In t.Members
            Dim scope As Scope = Nothing
            ' Members declared in a later partial declaration carry their own scope; any others
            ' use the first declaration's scope.
            If Not _memberScopes.TryGetValue(m, scope) Then scope = t.Scopes(0)
            Dim md As ModifiedDeclaration = TryCast(m.Declaration, ModifiedDeclaration)
            ' A method's attributes are taken from its header, replacing whatever the TryCast
            ' found.
            If TypeOf m.Declaration Is MethodDeclaration Then md = DirectCast(m.Declaration, MethodDeclaration).Header ' a method's attributes are its header's
            If md IsNot Nothing Then CheckAttributes(md.Attributes, scope)
            For Each a As List(Of AttributeSection) In ParameterAttributeSections(m.Declaration)
                CheckAttributes(a, scope)
            Next
            If TypeOf m Is FieldSymbol Then
                Dim f As FieldSymbol = DirectCast(m, FieldSymbol)
                If f.IsConstant Then
                    ' EvaluateConstant keeps a state per field, so a constant already evaluated on
                    ' first use elsewhere is not evaluated again here.
                    EvaluateConstant(f)
                ElseIf f.Initializer IsNot Nothing Then
                    ' Enter is called with no method, so the initializer is checked in the field's
                    ' static or instance context and any return inside it is rejected.
                    Enter(t, Nothing, scope, f.IsStatic)
                    CheckInitializer(f.Initializer, f.FieldType)
                End If
                ' A field declared by a VariableDeclarator has its attributes on the enclosing
                ' FieldDeclaration, which CheckFieldAttributes locates.
                If md Is Nothing AndAlso TypeOf m.Declaration Is VariableDeclarator Then CheckFieldAttributes(t, m, scope)
            ElseIf TypeOf m Is MethodSymbol Then
                CheckMethod(t, DirectCast(m, MethodSymbol), scope)
            ElseIf TypeOf m Is PropertySymbol Then
                Dim p As PropertySymbol = DirectCast(m, PropertySymbol)
                If p.Getter IsNot Nothing Then CheckMethod(t, p.Getter, scope)
                If p.Setter IsNot Nothing Then CheckMethod(t, p.Setter, scope)
            ElseIf TypeOf m Is EventSymbol Then
                Dim e As EventSymbol = DirectCast(m, EventSymbol)
                ' Only a field-like event has a backing field; its initializer is checked against
                ' the event type.
                If e.Field IsNot Nothing AndAlso e.Field.Initializer IsNot Nothing Then
                    Enter(t, Nothing, scope, e.IsStatic)
                    CheckInitializer(e.Field.Initializer, e.EventType)
                End If
                ' Custom add and remove accessors are checked only when there is no backing field
                ' and the accessor has a body.
                If e.Field Is Nothing AndAlso e.Adder.Body IsNot Nothing Then CheckMethod(t, e.Adder, scope)
                If e.Field Is Nothing AndAlso e.Remover.Body IsNot Nothing Then CheckMethod(t, e.Remover, scope)
            End If
        Next
        CheckImplementations(t)
        CheckMembers20(t)
    End Sub

    ''' <summary>
    ''' Searches the member lists of every class or struct declaration of the type for the
    ''' FieldDeclaration whose declarators include this field's declarator. It then stores that
    ''' declaration's attributes in _info under the field symbol and binds them. Each field of a
    ''' multi-declarator declaration finds the same attribute list.
    ''' </summary>
    Private Sub CheckFieldAttributes(ByVal t As SourceType, ByVal m As MemberSymbol, ByVal scope As Scope)
        For Each d As ModifiedDeclaration In t.Declarations
            Dim members As IEnumerable = Nothing
            If TypeOf d Is Types.ClassDeclaration Then members = DirectCast(d, Types.ClassDeclaration).Members
            If TypeOf d Is Types.StructDeclaration Then members = DirectCast(d, Types.StructDeclaration).Members
            If members Is Nothing Then Continue For
            For Each f As Object In members
                If TypeOf f Is FieldDeclaration AndAlso DirectCast(f, FieldDeclaration).Declarators IsNot Nothing AndAlso DirectCast(f, FieldDeclaration).Declarators.Contains(DirectCast(m.Declaration, VariableDeclarator)) Then
                    _info(m) = DirectCast(f, FieldDeclaration).Attributes
                    CheckAttributes(DirectCast(f, FieldDeclaration).Attributes, scope)
                End If
            Next
        Next
    End Sub

    ''' <summary>A field or local initializer: an expression converted to the type, or an array initializer.</summary>
    Private Sub CheckInitializer(ByVal init As IExpression, ByVal t As Type)
        If TypeOf init Is ArrayInitializer Then
            If Not t.IsArray Then
                ' An array initializer such as { 1, 2 } is accepted only when the target type is
                ' an array.
                ReportError(init, "Can only use array initializer expressions to assign to array types. Try using a new expression instead.")
            Else
                CheckArrayInitializer(DirectCast(init, ArrayInitializer), t, Nothing, 0)
            End If
        ElseIf Check(init) Then
            Coerce(init, t)
        End If
    End Sub

    Private Sub CheckMethod(ByVal t As SourceType, ByVal m As MethodSymbol, ByVal scope As Scope)
        ' Enter must precede parameter declaration, because it creates the scope the parameters go
        ' into.
        Enter(t, m, scope, m.IsStatic)
        Dim ps As New List(Of ParameterSymbol)
        For i As Integer = 0 To m.ParameterTypes.Length - 1
            ' The slot index is shifted by one for instance methods because slot 0 holds the
            ' instance; for example, an instance method's second parameter gets slot 2.
            Dim p As New ParameterSymbol(m.ParameterNames(i), m.ParameterTypes(i), m.ParameterModes(i), i + If(m.IsStatic, 0, 1))
            ps.Add(p)
            ' Declaring parameters in the member's scope makes DeclareLocal report a local that
            ' reuses a parameter name as already defined.
            _scope.Locals(p.Name) = p
        Next
        m.Parameters = ps
        ' A class instance constructor always binds an initializer, explicit or the implicit
        ' base(). A struct constructor binds one only for ": this(...)" with at least one
        ' argument, since StructThisArguments gives 0 for ": this()" and -1 otherwise.
        If m.IsConstructor AndAlso Not m.IsStatic AndAlso (t.Kind = TypeKind.Class OrElse StructThisArguments(m) > 0) Then CheckConstructorInitializer(t, m)
        If m.Body Is Nothing Then Return
        ' Iterator setup happens before the body is walked and ResolveGotos after it, since gotos
        ' may name labels that appear later in the body.
        BeginIterator(m)
        Dim reachable As Boolean = CheckStatement(m.Body)
        ResolveGotos()
        ' An end point still reachable in a non-void, non-iterator method means some path falls
        ' off the end; the error goes on the method name when there is a MethodDeclaration.
        If reachable AndAlso m.ReturnType IsNot GetType(Void) AndAlso Not IsIterator(m) Then
            ReportError(If(m.Declaration IsNot Nothing AndAlso TypeOf m.Declaration Is MethodDeclaration, CType(DirectCast(m.Declaration, MethodDeclaration).Header.Name, IAst), CType(If(m.Declaration, m.Body), IAst)), "'" & m.Signature() & "': not all code paths return a value")
        End If
        For i As Integer = 0 To ps.Count - 1
            ' Out parameters are tested only when the end is reachable; for a ByRef parameter type
            ' the element type decides whether assigning a field of it counts.
            If ps(i).Mode = VariableProperty.Out AndAlso reachable AndAlso Not AssignsOut(m.Body, ps(i).Name, If(m.ParameterTypes(i).IsByRef, m.ParameterTypes(i).GetElementType(), m.ParameterTypes(i)).IsValueType) Then
                ReportError(If(m.Declaration, CType(m.Body, IAst)), "The out parameter '" & ps(i).Name & "' must be assigned to before control leaves the current method")
            End If
        Next
    End Sub

    ''' <summary>A rough definite assignment test for out parameters: some assignment to the name or use as out/ref argument.</summary>
    Private Shared Function AssignsOut(ByVal node As Object, ByVal name As String, ByVal isStruct As Boolean) As Boolean
        If node Is Nothing Then Return False
        Dim target As Object = Nothing
        If TypeOf node Is Assignment Then target = DirectCast(node, Assignment).Target
        If TypeOf node Is VariableReference Then target = DirectCast(node, VariableReference).Variable
        ' the parameter, or (a struct) a field of it
        If isStruct AndAlso TypeOf target Is MemberAccess Then target = DirectCast(target, MemberAccess).Container
        If TypeOf target Is SimpleName AndAlso DirectCast(target, SimpleName).Name = name Then Return True
        If TypeOf node Is IList Then
            For Each x As Object In DirectCast(node, IList)
                If AssignsOut(x, name, isStruct) Then Return True
            Next
        ElseIf TypeOf node Is Ast Then
            For Each p As System.Reflection.PropertyInfo In node.GetType().GetProperties(System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Instance)
                If p.DeclaringType Is GetType(Ast) OrElse p.GetIndexParameters().Length > 0 OrElse p.DeclaringType Is GetType(Expression) Then Continue For
                Dim v As Object = p.GetValue(node, Nothing)
                If (TypeOf v Is Ast OrElse TypeOf v Is IList) AndAlso AssignsOut(v, name, isStruct) Then Return True
            Next
        End If
        Return False
    End Function

    ''' <summary>The number of arguments of a constructor's ": this(...)" (-1 when it has none).</summary>
    Friend Shared Function StructThisArguments(ByVal m As MethodSymbol) As Integer
        Dim decl As ConstructorDeclaration = TryCast(m.Declaration, ConstructorDeclaration)
        If decl Is Nothing OrElse decl.Declarator.Initializer Is Nothing OrElse decl.Declarator.Initializer.Kind <> "this" Then Return -1
        Return If(decl.Declarator.Initializer.Arguments Is Nothing, 0, decl.Declarator.Initializer.Arguments.Count)
    End Function

    ''' <summary>": base(...)" or ": this(...)", or the implicit base(): the constructor called, kept for code generation.</summary>
    Private Sub CheckConstructorInitializer(ByVal t As SourceType, ByVal m As MethodSymbol)
        Dim init As ConstructorInitializer = Nothing
        Dim decl As ConstructorDeclaration = TryCast(m.Declaration, ConstructorDeclaration)
        If decl IsNot Nothing Then init = decl.Declarator.Initializer
        ' ": this(...)" looks among the type's own constructors; ": base(...)" and a missing
        ' initializer look in the base type.
        Dim target As Type = If(init IsNot Nothing AndAlso init.Kind = "this", CType(t, Type), t.BaseType)
        ' With no initializer or no arguments, overload resolution runs on an empty argument list,
        ' which selects a parameterless constructor.
        Dim args As List(Of IExpression) = If(init Is Nothing OrElse init.Arguments Is Nothing, New List(Of IExpression), init.Arguments)
        _isStatic = True
        ' Errors are reported on the initializer, else the constructor declaration, else the
        ' type's first declaration.
        Dim at As IAst = If(init, CType(If(decl, CType(t.Declarations(0), IAst)), IAst))
        Dim hidden As List(Of MethodSymbol) = Nothing
        Dim ctor As MethodSymbol = ResolveCall(AccessibleConstructors(target, hidden), Nothing, args, at, MemberSymbol.TypeName(target), Nothing, hidden)
        _isStatic = False
        ' A ": this(...)" whose arguments resolve back to the same constructor would recurse
        ' forever.
        If ctor Is m Then ReportError(at, "Constructor '" & m.Signature() & "' cannot call itself")
        ' The chosen constructor is stored under the method symbol for code generation to emit the
        ' call.
        If ctor IsNot Nothing Then _info(m) = ctor
    End Sub

    Private Sub PushScope()
        _scope = New Scope(_scope)
    End Sub

    ''' <summary>
    ''' Merges the child's local names and its own nested names into the parent before leaving. A
    ''' later DeclareLocal of the same name in the parent then reports the conflict, as in "{ { int
    ''' x; } int x; }". The merge happens only when both scopes have a Locals table.
    ''' </summary>
    Private Sub PopScope()
        If _scope.Locals IsNot Nothing AndAlso _scope.Parent IsNot Nothing AndAlso _scope.Parent.Locals IsNot Nothing Then
            _scope.Parent.NestedNames.UnionWith(_scope.Locals.Keys)
            _scope.Parent.NestedNames.UnionWith(_scope.NestedNames)
        End If
        _scope = _scope.Parent
    End Sub

    ''' <summary>Declares a local in the innermost block; a name already used by an enclosing local or parameter is an error.</summary>
    Private Function DeclareLocal(ByVal name As String, ByVal t As Type, ByVal at As IAst) As LocalSymbol
        Dim local As New LocalSymbol(name, t)
        Dim s As Scope = _scope
        While s IsNot Nothing AndAlso s.Locals IsNot Nothing
            If s.Locals.ContainsKey(name) Then
                ReportError(at, "A local variable named '" & name & "' is already defined in this scope")
                ' On a duplicate the new symbol is returned but not registered, so checking
                ' continues with the earlier declaration in scope.
                Return local
            End If
            s = s.Parent
        End While
        ' Catches a name already used by a nested block that has been closed, recorded there by
        ' PopScope.
        If _scope.NestedNames.Contains(name) Then ReportError(at, "A local variable named '" & name & "' cannot be declared in this scope because it would give a different meaning to '" & name & "', which is used in a child scope")
        _scope.Locals(name) = local
        Return local
    End Function

    ''' <summary>
    ''' Returns True for an empty or missing list; otherwise reachability flows from statement to
    ''' statement and any unreachable end makes the rest unreachable.
    ''' </summary>
    Private Function CheckStatements(ByVal statements As IEnumerable) As Boolean
        Dim reachable As Boolean = True
        If statements Is Nothing Then Return True
        Dim outer As Boolean = _unreachable
        For Each s As IStatement In statements
            ' A statement is unreachable when the enclosing code is, or when an earlier
            ' statement's end is unreachable. A label resets this because a goto can reach it.
            _unreachable = If(TypeOf s Is LabeledStatement, False, outer OrElse Not reachable)
            Dim r As Boolean = CheckStatement(s)
            ' A label's own reachability replaces the accumulated value: in "return; L: f();" the
            ' end is reachable again after L.
            reachable = If(TypeOf s Is LabeledStatement, r, reachable AndAlso r)
        Next
        ' The outer flag is restored so sibling statements of this list are unaffected.
        _unreachable = outer
        Return reachable
    End Function

    ''' <summary>
    ''' Returns True only for a condition that is the constant true, which loops treat as infinite;
    ''' for example, "while (true)" ends only through break.
    ''' </summary>
    Private Function CheckCondition(ByVal e As IExpression) As Boolean
        If Check(e) Then Coerce(e, GetType(Boolean))
        Return e IsNot Nothing AndAlso DirectCast(e, Expression).IsConstant AndAlso Object.Equals(DirectCast(e, Expression).ConstantValue, True)
    End Function

    Private Function PushFlow(ByVal s As IStatement, ByVal isLoop As Boolean) As FlowTarget
        Dim f As New FlowTarget()
        f.Node = s
        f.IsLoop = isLoop
        f.TryDepth = _tryDepth
        _flow.Add(f)
        Return f
    End Function

    Private Sub PopFlow()
        _flow.RemoveAt(_flow.Count - 1)
    End Sub

    ''' <summary>Checks a statement; True when its end point is reachable.</summary>
    Private Function CheckStatement(ByVal s As IStatement) As Boolean
        If s Is Nothing Then Return True
        ' Each block gets its own scope, popped afterward so its names are merged into the
        ' parent's nested names.
        If TypeOf s Is Block Then
            PushScope()
            Dim r As Boolean = CheckStatements(DirectCast(s, Block).Statements)
            PopScope()
            Return r
        ElseIf TypeOf s Is EmptyStatement Then
            Return True
        ElseIf TypeOf s Is LocalVariableDeclaration Then
            CheckLocalDeclaration(DirectCast(s, LocalVariableDeclaration))
            Return True
        ElseIf TypeOf s Is LocalConstantDeclaration Then
            Dim d As LocalConstantDeclaration = DirectCast(s, LocalConstantDeclaration)
            Dim t As Type = ResolveType(d.Type, _scope)
            For Each c As ConstantDeclarator In d.Declarators
                ' An unresolved type falls back to Object so the name is still declared and later
                ' uses do not add errors.
                Dim local As LocalSymbol = DeclareLocal(c.Name.GetTextString(), If(t, GetType(Object)), c)
                local.IsConstant = True
                If t IsNot Nothing AndAlso Check(c.Value) AndAlso Coerce(c.Value, t) Then
                    If Not DirectCast(c.Value, Expression).IsConstant Then
                        ReportError(c.Value, "The expression being assigned to '" & local.Name & "' must be constant")
                    Else
                        ' The constant value is stored on the local so later uses of the name fold
                        ' as constants.
                        local.ConstantValue = ConstantOf(c.Value, t)
                    End If
                End If
            Next
            Return True
        ElseIf TypeOf s Is ExpressionStatement Then
            Dim e As IExpression = DirectCast(s, ExpressionStatement).Expression
            ' Only assignments, calls, object creation, and increment or decrement may stand
            ' alone; "a + b;" is rejected once it checks cleanly.
            If Check(e) AndAlso Not (TypeOf e Is Assignment OrElse TypeOf e Is InvocationExpression OrElse TypeOf e Is AllocExpression OrElse _
                    (TypeOf e Is UnaryExpression AndAlso (DirectCast(e, UnaryExpression).Operator = PrimitiveOperator.Increment OrElse DirectCast(e, UnaryExpression).Operator = PrimitiveOperator.Decrement))) Then
                ReportError(e, "Only assignment, call, increment, decrement, and new object expressions can be used as a statement")
            End If
            Return True
        ElseIf TypeOf s Is IfStatement Then
            Dim i As IfStatement = DirectCast(s, IfStatement)
            CheckCondition(i.Condition)
            Dim c As Expression = DirectCast(i.Condition, Expression)
            ' Both branches are checked even under a constant condition so errors in each are
            ' reported.
            Dim thenReach As Boolean = CheckStatement(i.ThenStatement)
            Dim elseReach As Boolean = CheckStatement(i.ElseStatement)
            ' A constant condition picks one branch's reachability. "if (true) return;" has an
            ' unreachable end, while "if (false) return;" has a reachable one because the missing
            ' else reports True.
            If c.IsConstant AndAlso TypeOf c.ConstantValue Is Boolean Then Return If(CBool(c.ConstantValue), thenReach, elseReach)
            Return thenReach OrElse elseReach
        ElseIf TypeOf s Is WhileStatement Then
            Dim w As WhileStatement = DirectCast(s, WhileStatement)
            Dim forever As Boolean = CheckCondition(w.Condition)
            Dim f As FlowTarget = PushFlow(s, True)
            CheckStatement(w.Body)
            PopFlow()
            ' The body's reachability is not used; only an infinite condition without a reachable
            ' break makes the end unreachable.
            Return Not forever OrElse f.HasBreak
        ElseIf TypeOf s Is DoStatement Then
            Dim d As DoStatement = DirectCast(s, DoStatement)
            Dim f As FlowTarget = PushFlow(s, True)
            CheckStatement(d.Body)
            PopFlow()
            ' The do body is checked before the condition, matching execution order; "do {} while
            ' (true)" has an unreachable end unless it breaks.
            Return Not CheckCondition(d.Condition) OrElse f.HasBreak
        ElseIf TypeOf s Is ForStatement Then
            Return CheckFor(DirectCast(s, ForStatement))
        ElseIf TypeOf s Is ForeachStatement Then
            CheckForeach(DirectCast(s, ForeachStatement))
            ' A foreach end point is always treated as reachable.
            Return True
        ElseIf TypeOf s Is SwitchStatement Then
            Return CheckSwitch(DirectCast(s, SwitchStatement))
        ElseIf TypeOf s Is BreakStatement OrElse TypeOf s Is ContinueStatement Then
            For i As Integer = _flow.Count - 1 To 0 Step -1
                ' break stops at the nearest loop or switch, while continue skips switches and
                ' stops only at a loop.
                If _flow(i).IsLoop OrElse TypeOf s Is BreakStatement Then
                    ' An unreachable break does not count, so a loop's end stays unreachable.
                    If TypeOf s Is BreakStatement AndAlso Not _unreachable Then _flow(i).HasBreak = True
                    ' The resolved target is kept for code generation to find the jump
                    ' destination.
                    _info(s) = _flow(i)
                    If _finallyDepth > 0 Then ReportError(s, "Control cannot leave the body of a finally clause")
                    Return False
                End If
            Next
            ReportError(s, "No enclosing loop out of which to break or continue")
            Return False
        ElseIf TypeOf s Is GotoCaseStatement Then
            For i As Integer = _flow.Count - 1 To 0 Step -1
                ' goto case binds to the nearest switch; its label is checked in CheckSwitch once
                ' all labels are known.
                If Not _flow(i).IsLoop Then
                    _flow(i).GotoCases.Add(DirectCast(s, GotoCaseStatement))
                    Dim e As IExpression = DirectCast(s, GotoCaseStatement).Expression
                    ' A goto case expression must be constant; its type is coerced later against
                    ' the switch type.
                    If e IsNot Nothing AndAlso Check(e) AndAlso Not DirectCast(e, Expression).IsConstant Then ReportError(e, "A constant value is expected")
                    Return False
                End If
            Next
            ReportError(s, "No enclosing switch statement")
            Return False
        ElseIf TypeOf s Is ReturnStatement Then
            CheckReturn(DirectCast(s, ReturnStatement))
            Return False
        ElseIf TypeOf s Is ThrowStatement Then
            Dim e As IExpression = DirectCast(s, ThrowStatement).Expression
            If e Is Nothing Then
                ' A rethrow needs an enclosing catch clause; _catchDepth counts them.
                If _catchDepth = 0 Then ReportError(s, "A throw statement with no arguments is not allowed outside of a catch clause")
            ElseIf Check(e) Then
                Coerce(e, GetType(Exception))
            End If
            Return False
        ElseIf TypeOf s Is TryStatement Then
            Return CheckTry(DirectCast(s, TryStatement))
        ElseIf TypeOf s Is OverflowControlStatement Then
            ' Both the checked flag and the unchecked-constants flag are saved and restored, so
            ' nesting checked and unchecked works and the outer context resumes afterward.
            Dim saved As Boolean = _checked, savedConstants As Boolean = _uncheckedConstants
            _checked = DirectCast(s, OverflowControlStatement).IsChecked
            _uncheckedConstants = Not _checked
            Dim r As Boolean = CheckStatement(DirectCast(s, OverflowControlStatement).Body)
            _checked = saved
            _uncheckedConstants = savedConstants
            Return r
        ElseIf TypeOf s Is LockStatement Then
            Dim l As LockStatement = DirectCast(s, LockStatement)
            If Check(l.Expression) AndAlso Not CSharpProvider.IsReferenceType(ResultOf(l.Expression)) Then
                ReportError(l.Expression, "'" & MemberSymbol.TypeName(ResultOf(l.Expression)) & "' is not a reference type as required by the lock statement")
            End If
            ' A lock body counts as a try level, as its release runs when control leaves it.
            _tryDepth += 1
            Dim r As Boolean = CheckStatement(l.Body)
            _tryDepth -= 1
            Return r
        ElseIf TypeOf s Is UsingStatement Then
            Return CheckUsing(DirectCast(s, UsingStatement))
        ElseIf TypeOf s Is LabeledStatement OrElse TypeOf s Is GotoStatement Then
            Return CheckStatement20(s)
        ElseIf TypeOf s Is YieldReturnStatement OrElse TypeOf s Is YieldBreakStatement Then
            Return CheckYield(s)
        ElseIf TypeOf s Is FixedStatement Then
            Return CheckStatement20(s)
        ElseIf TypeOf s Is StaticInterleaveStatement OrElse TypeOf s Is DynamicInterleaveStatement Then
            Return CheckStatement20(s)
        ElseIf Not DirectCast(s, IAst).IsError Then
            NotSupported(s, "these statements")
        End If
        Return True
    End Function

    Private Sub CheckLocalDeclaration(ByVal d As LocalVariableDeclaration)
        ' When CheckVarDeclaration returns True it has handled the declaration itself.
        If CheckVarDeclaration(d) Then Return
        Dim t As Type = ResolveType(d.Type, _scope)
        For Each v As LocalVariableDeclarator In d.Declarators
            ' The initializer is checked before the name is declared, so the new local is not yet
            ' in scope within its own initializer.
            If t IsNot Nothing AndAlso v.Initializer IsNot Nothing Then CheckInitializer(v.Initializer, t)
            ' Each declarator's local is stored under the declarator node for code generation and
            ' for CheckUsing, which reads it back.
            _info(v) = DeclareLocal(v.Name.GetTextString(), If(t, GetType(Object)), v)
        Next
    End Sub

    Private Sub CheckReturn(ByVal r As ReturnStatement)
        ' Returns that CheckSpecialReturn handles end here, before the finally and method checks
        ' below.
        If CheckSpecialReturn(r) Then Return
        If _finallyDepth > 0 Then ReportError(r, "Control cannot leave the body of a finally clause")
        ' No method is set while checking initializers, constants and attributes.
        If _method Is Nothing Then
            ReportError(r, "A return statement is not allowed here")
        ElseIf _method.ReturnType Is GetType(Void) Then
            If r.Expression IsNot Nothing Then
                ReportError(r, "Since '" & _method.Signature() & "' returns void, a return keyword must not be followed by an object expression")
                ' The stray expression is still checked so its own errors are reported.
                Check(r.Expression)
            End If
        ElseIf r.Expression Is Nothing Then
            ReportError(r, "An object of a type convertible to '" & MemberSymbol.TypeName(_method.ReturnType) & "' is required")
        ElseIf Check(r.Expression) Then
            Coerce(r.Expression, _method.ReturnType)
        End If
    End Sub

    Private Function CheckFor(ByVal f As ForStatement) As Boolean
        ' One scope covers the initializer, condition, iterators and body, so a loop variable is
        ' visible in all of them and gone after the loop.
        PushScope()
        If TypeOf f.Initializer Is LocalVariableDeclaration Then
            CheckLocalDeclaration(DirectCast(f.Initializer, LocalVariableDeclaration))
        ElseIf TypeOf f.Initializer Is IList Then
            For Each e As IExpression In DirectCast(f.Initializer, IList)
                Check(e)
            Next
        End If
        ' A missing condition counts as true: "for (;;)" ends only through break.
        Dim forever As Boolean = f.Condition Is Nothing OrElse CheckCondition(f.Condition)
        If f.Iterators IsNot Nothing Then
            For Each e As IExpression In f.Iterators
                Check(e)
            Next
        End If
        Dim flow As FlowTarget = PushFlow(f, True)
        CheckStatement(f.Body)
        PopFlow()
        PopScope()
        Return Not forever OrElse flow.HasBreak
    End Function

    Private Sub CheckForeach(ByVal f As ForeachStatement)
        If Not Check(f.Collection) Then Return
        Dim ct As Type = ResultOf(f.Collection)
        Dim info As New ForeachInfo()
        ' For "var" the variable type is left Nothing and the element type is used instead.
        Dim varType As Type = If(IsVar(f.VariableType), Nothing, ResolveType(f.VariableType, _scope))
        If ct Is Nothing Then
            ReportError(f.Collection, "foreach statement cannot operate on this expression")
            Return
        End If
        If ct.IsArray Then
            info.ElementType = ct.GetElementType()
        Else
            Dim enumerable As Type = ct
            ' An instance GetEnumerator on the type itself wins. Otherwise the search falls back
            ' to an implemented IEnumerable(Of T), and then to the non-generic IEnumerable.
            Dim getEnumerator As MethodSymbol = FindParameterless(ct, "GetEnumerator")
            If getEnumerator Is Nothing OrElse getEnumerator.IsStatic Then
                enumerable = Nothing
                For Each i As Type In If(ct.IsInterface, TypeChain(ct).ToArray(), ct.GetInterfaces())
                    ' When several IEnumerable(Of T) interfaces are implemented, the last one in
                    ' the list is kept.
                    If i.IsGenericType AndAlso i.GetGenericTypeDefinition() Is GetType(IEnumerable(Of )) Then enumerable = i
                Next
                If enumerable Is Nothing AndAlso CSharpProvider.ImplicitType(ct, GetType(IEnumerable)) Then enumerable = GetType(IEnumerable)
                If enumerable IsNot Nothing Then getEnumerator = FindParameterless(enumerable, "GetEnumerator")
            End If
            Dim e As Type = If(getEnumerator Is Nothing, Nothing, getEnumerator.ReturnType)
            Dim moveNext As MethodSymbol = If(e Is Nothing, Nothing, FindParameterless(e, "MoveNext"))
            Dim current As PropertySymbol = Nothing
            If e IsNot Nothing Then
                For Each m As MemberSymbol In LookupMembers(e, "Current")
                    ' When several Current properties are found, the last one with a getter is
                    ' kept.
                    If TypeOf m Is PropertySymbol AndAlso DirectCast(m, PropertySymbol).Getter IsNot Nothing Then current = DirectCast(m, PropertySymbol)
                Next
            End If
            ' The pattern requires a parameterless MoveNext returning Boolean and a readable
            ' Current.
            If moveNext Is Nothing OrElse current Is Nothing OrElse moveNext.ReturnType IsNot GetType(Boolean) Then
                ReportError(f.Collection, "foreach statement cannot operate on variables of type '" & MemberSymbol.TypeName(ct) & "' because '" & MemberSymbol.TypeName(ct) & "' does not contain a public definition for 'GetEnumerator'")
                Return
            End If
            info.GetEnumerator = getEnumerator
            info.MoveNext = moveNext
            info.Current = current.Getter
            info.ElementType = current.PropertyType
            ' 1 when the enumerator converts to IDisposable. 0 when it is sealed or a value type
            ' that does not, since no derived type could. 2 otherwise, such as an unsealed class
            ' that might be disposable at run time.
            info.Dispose = If(CSharpProvider.ImplicitType(e, GetType(IDisposable)), 1, If(e.IsSealed OrElse e.IsValueType, 0, 2))
        End If
        ' The conversion only needs to be explicit, so "foreach (int i in objects)" is accepted
        ' with an unboxing cast per element.
        If varType IsNot Nothing AndAlso Not _provider.Explicit(info.ElementType, Nothing, varType) Then
            ReportError(f.VariableType, "Cannot convert type '" & MemberSymbol.TypeName(info.ElementType) & "' to '" & MemberSymbol.TypeName(varType) & "'")
        End If
        PushScope()
        info.Variable = DeclareLocal(f.VariableName, If(varType, info.ElementType), f)
        ' Assignments to the iteration variable are rejected through the read-only set.
        _readOnlyLocals.Add(info.Variable)
        _info(f) = info
        PushFlow(f, True)
        CheckStatement(f.Body)
        PopFlow()
        PopScope()
    End Sub

    ''' <summary>
    ''' Returns the first non-generic, zero-parameter method in LookupMembers order, or Nothing.
    ''' </summary>
    Private Function FindParameterless(ByVal t As Type, ByVal name As String) As MethodSymbol
        For Each m As MemberSymbol In LookupMembers(t, name)
            Dim ms As MethodSymbol = TryCast(m, MethodSymbol)
            If ms IsNot Nothing AndAlso ms.ParameterTypes.Length = 0 AndAlso Not ms.IsGenericDefinition Then Return ms
        Next
        Return Nothing
    End Function

    Private Function CheckSwitch(ByVal s As SwitchStatement) As Boolean
        ' When the governing expression fails to check, the end is treated as reachable to avoid
        ' further errors.
        If Not Check(s.Expression) Then Return True
        Dim t As Type = ResultOf(s.Expression)
        ' A governing type that is not integral, enum or string is tried against each listed type
        ' through a user-defined implicit conversion. Only exactly one match is applied; none or
        ' several falls through to the error below.
        If t IsNot Nothing AndAlso Not (CSharpProvider.IsIntegral(CSharpProvider.LiftedUnderlying(t)) OrElse CSharpProvider.LiftedUnderlying(t).IsEnum OrElse t Is GetType(String)) Then
            ' the one user-defined implicit conversion of the value to an integral type or string
            Dim found As New List(Of Type)
            For Each g As Type In New Type() {GetType(SByte), GetType(Byte), GetType(Short), GetType(UShort), GetType(Integer), GetType(UInteger), GetType(Long), GetType(ULong), GetType(Char), GetType(String)}
                Dim m As MethodSymbol = FindUserConversion(t, g, False)
                If m IsNot Nothing AndAlso m.ReturnType Is g Then found.Add(g)
            Next
            If found.Count = 1 AndAlso Coerce(s.Expression, found(0)) Then t = found(0)
        End If
        Dim nullable As Type = t
        t = CSharpProvider.LiftedUnderlying(t) ' a nullable value: case null, and the cases compared with its value
        If t Is Nothing OrElse Not (CSharpProvider.IsIntegral(t) OrElse t.IsEnum OrElse t Is GetType(String)) Then
            ReportError(s.Expression, "A value of an integral type expected")
            Return True
        End If
        Dim flow As FlowTarget = PushFlow(s, False)
        ' Constant values already used by case labels, for duplicate detection and goto case
        ' lookup.
        Dim seen As New List(Of Object)
        Dim hasDefault As Boolean = False
        ' One scope serves all sections, so a local declared in one section is visible in later
        ' ones and cannot be redeclared there.
        PushScope()
        For Each section As SwitchSection In s.Sections
            For Each label As IExpression In section.Labels
                ' A label of Nothing is default.
                If label Is Nothing Then
                    If hasDefault Then ReportError(section, "The label 'default:' already occurs in this switch statement")
                    hasDefault = True
                ElseIf Check(label) AndAlso Coerce(label, If(IsNullLiteral(DirectCast(label, Expression)), nullable, t)) Then
                    Dim e As Expression = DirectCast(label, Expression)
                    If Not e.IsConstant Then
                        ReportError(label, "A constant value is expected")
                    Else
                        Dim v As Object = ConstantOf(label, t)
                        ' A null value is stored as the list object itself, so "case null" gets
                        ' its own distinct entry in seen.
                        If seen.Contains(If(v, seen)) Then ReportError(label, "The label 'case " & Convert.ToString(v, Globalization.CultureInfo.InvariantCulture) & ":' already occurs in this switch statement")
                        seen.Add(If(v, seen))
                    End If
                End If
            Next
            ' Any section whose end is reachable is an error, including the last one.
            If CheckStatements(section.Statements) Then
                ReportError(section, "Control cannot fall through from one case label to another")
            End If
        Next
        PopScope()
        PopFlow()
        ' Each goto case must name a label present in this switch, or a default when it has no
        ' expression.
        For Each g As GotoCaseStatement In flow.GotoCases
            If g.Expression Is Nothing Then
                If Not hasDefault Then ReportError(g, "No such label 'default:' within the scope of the goto statement")
            ElseIf DirectCast(g.Expression, Expression).IsConstant AndAlso Coerce(g.Expression, t) Then
                Dim v As Object = ConstantOf(g.Expression, t)
                If Not seen.Contains(If(v, seen)) Then ReportError(g, "No such label 'case " & Convert.ToString(v, Globalization.CultureInfo.InvariantCulture) & ":' within the scope of the goto statement")
            End If
        Next
        ' The end is reachable when a break targets the switch, or when there is no default so the
        ' value may match no case; a default with every section returning makes it unreachable.
        Return flow.HasBreak OrElse Not hasDefault
    End Function

    Private Function CheckTry(ByVal t As TryStatement) As Boolean
        ' The try level covers the body and the catch clauses and is dropped before the finally
        ' clause.
        _tryDepth += 1
        Dim reach As Boolean = CheckStatement(t.Body)
        If t.CatchClauses IsNot Nothing Then
            Dim clauses As New List(Of CatchClause)
            If t.CatchClauses.SpecificClauses IsNot Nothing Then clauses.AddRange(t.CatchClauses.SpecificClauses)
            If t.CatchClauses.GeneralClause IsNot Nothing Then clauses.Add(t.CatchClauses.GeneralClause)
            Dim caught As New List(Of Type)
            For Each c As CatchClause In clauses
                ' A general catch clause catches Object; its type is never added to the caught
                ' list.
                Dim et As Type = GetType(Object)
                If c.ExceptionType IsNot Nothing Then
                    et = ResolveType(c.ExceptionType, _scope)
                    If et IsNot Nothing AndAlso Not CSharpProvider.DerivesFrom(et, GetType(Exception)) Then
                        ReportError(c.ExceptionType, "The type caught or thrown must be derived from System.Exception")
                        ' A type not derived from Exception becomes Nothing, which skips the
                        ' ordering test and the catch variable.
                        et = Nothing
                    End If
                    If et IsNot Nothing Then
                        For Each earlier As Type In caught
                            ' For example, catch (Exception) followed by catch (IOException)
                            ' reports on the second.
                            If CSharpProvider.DerivesFrom(et, earlier) Then ReportError(c.ExceptionType, "A previous catch clause already catches all exceptions of this or of a super type ('" & MemberSymbol.TypeName(earlier) & "')")
                        Next
                        caught.Add(et)
                    End If
                End If
                PushScope()
                If et IsNot Nothing Then _info(c) = et
                ' The catch variable is stored under the clause body for code generation to bind
                ' the caught exception.
                If c.Name.GetTextString() IsNot Nothing AndAlso et IsNot Nothing Then _info(c.Body) = DeclareLocal(c.Name.GetTextString(), et, c)
                _catchDepth += 1
                Dim r As Boolean = CheckStatement(c.Body)
                _catchDepth -= 1
                ' The statement end is reachable when the body or any catch clause can complete.
                reach = reach OrElse r
                PopScope()
            Next
        End If
        _tryDepth -= 1
        If t.FinallyClause IsNot Nothing Then
            _finallyDepth += 1
            Dim r As Boolean = CheckStatement(t.FinallyClause.Body)
            _finallyDepth -= 1
            ' A finally clause whose end is unreachable makes the whole statement's end
            ' unreachable.
            reach = reach AndAlso r
        End If
        Return reach
    End Function

    Private Function CheckUsing(ByVal u As UsingStatement) As Boolean
        PushScope()
        If TypeOf u.Resource Is LocalVariableDeclaration Then
            Dim d As LocalVariableDeclaration = DirectCast(u.Resource, LocalVariableDeclaration)
            CheckLocalDeclaration(d)
            For Each v As LocalVariableDeclarator In d.Declarators
                ' Relies on CheckLocalDeclaration having stored each declarator's LocalSymbol in
                ' _info.
                Dim l As LocalSymbol = DirectCast(_info(v), LocalSymbol)
                _readOnlyLocals.Add(l) ' a using variable is read-only
                If v.Initializer Is Nothing Then ReportError(v, "You must provide an initializer in a fixed or using statement declaration")
                If Not CSharpProvider.ImplicitType(l.Type, GetType(IDisposable)) Then ReportError(d.Type, "'" & MemberSymbol.TypeName(l.Type) & "': type used in a using statement must be implicitly convertible to 'System.IDisposable'")
            Next
        ElseIf Check(DirectCast(u.Resource, IExpression)) Then
            Dim e As IExpression = DirectCast(u.Resource, IExpression)
            If Not CSharpProvider.ImplicitType(ResultOf(e), GetType(IDisposable)) Then ReportError(e, "'" & MemberSymbol.TypeName(ResultOf(e)) & "': type used in a using statement must be implicitly convertible to 'System.IDisposable'")
        End If
        ' The using body counts as a try level, since disposal runs when control leaves it.
        _tryDepth += 1
        Dim r As Boolean = CheckStatement(u.Body)
        _tryDepth -= 1
        PopScope()
        Return r
    End Function

#Region "Constants and attributes"
    ''' <summary>Evaluates a declared constant or enum member once (on first use or in declaration order).</summary>
    Friend Sub EvaluateConstant(ByVal f As FieldSymbol)
        If f.State = 2 Then Return
        If f.State = 1 Then
            ReportError(f.Declaration, "The evaluation of the constant value for '" & f.Name & "' involves a circular definition")
            f.State = 2
            Return
        End If
        f.State = 1
        ' The whole checker state is saved because this can run in the middle of another member's
        ' check. The flow list is copied because Enter clears the list object in place.
        Dim saved As Object() = {_type, _method, _scope, _isStatic, _checked, New List(Of FlowTarget)(_flow), _tryDepth, _catchDepth, _finallyDepth, _uncheckedConstants}
        _uncheckedConstants = False
        Dim owner As SourceType = DirectCast(f.DeclaringType, SourceType)
        Dim scope As Scope = Nothing
        If Not _memberScopes.TryGetValue(f, scope) Then scope = owner.Scopes(0)
        Enter(owner, Nothing, scope, True)
        ' Enum members are evaluated in the enum's underlying type.
        Dim target As Type = If(owner.Kind = TypeKind.Enum, owner.EnumUnderlyingType, f.FieldType)
        If f.Initializer IsNot Nothing Then
            ' An enum member initialized from a value of the enum type itself, such as "B = A", is
            ' accepted without coercion.
            If Check(f.Initializer) AndAlso (If(owner.Kind = TypeKind.Enum AndAlso ResultOf(f.Initializer) Is owner, True, Coerce(f.Initializer, target))) Then
                If Not DirectCast(f.Initializer, Expression).IsConstant Then
                    ReportError(f.Initializer, "The expression being assigned to '" & f.Name & "' must be constant")
                ElseIf Not (CSharpProvider.NumericCode(target) <> TypeCode.Empty OrElse target Is GetType(Boolean) OrElse target Is GetType(String) OrElse target.IsEnum OrElse DirectCast(f.Initializer, Expression).ConstantValue Is Nothing) Then
                    ReportError(f.Declaration, "The type '" & MemberSymbol.TypeName(target) & "' cannot be declared const")
                Else
                    f.ConstantValue = ConstantOf(f.Initializer, target)
                End If
            End If
        ElseIf owner.Kind = TypeKind.Enum Then
            ' An enum member without an initializer is 0 when first, otherwise the previous member
            ' plus one, so "A = 5, B" gives B the value 6.
            Dim previous As FieldSymbol = _previousEnumMember(f)
            If previous Is Nothing Then
                f.ConstantValue = CSharpProvider.ConvertConstant(0, target, True, True)
            Else
                ' The previous member is evaluated first, so members work out correctly even when
                ' this one is reached first.
                EvaluateConstant(previous)
                Dim ok As Boolean = True
                f.ConstantValue = CSharpProvider.FoldBinary(PrimitiveOperator.Plus, previous.ConstantValue, 1, target, True, ok)
                ' For example, a member following 255 in a byte-based enum does not fit.
                If Not ok Then ReportError(f.Declaration, "The enumerator value is too large to fit in its type")
            End If
        End If
        f.State = 2
        _type = DirectCast(saved(0), SourceType) : _method = DirectCast(saved(1), MethodSymbol) : _scope = DirectCast(saved(2), Scope)
        _isStatic = CBool(saved(3)) : _checked = CBool(saved(4)) : _flow = DirectCast(saved(5), List(Of FlowTarget))
        _tryDepth = CInt(saved(6)) : _catchDepth = CInt(saved(7)) : _finallyDepth = CInt(saved(8)) : _uncheckedConstants = CBool(saved(9))
    End Sub

    ''' <summary>The value of a constant expression converted to <paramref name="t"/>.</summary>
    Private Function ConstantOf(ByVal e As IExpression, ByVal t As Type) As Object
        Dim ok As Boolean = True
        Return CSharpProvider.ConvertConstant(DirectCast(e, Expression).ConstantValue, t, False, ok)
    End Function

    ''' <summary>The arguments of an attribute in order: positional ones (no name), then "Name = value" ones.</summary>
    Friend Shared Function AttributeArguments(ByVal ea As EAttribute) As List(Of KeyValuePair(Of String, IExpression))
        Dim result As New List(Of KeyValuePair(Of String, IExpression))
        If ea.Arguments Is Nothing Then Return result
        For Each arg As AttributeArgument In ea.Arguments
            Dim a As Assignment = TryCast(arg.Value, Assignment)
            If arg.Name Is Nothing AndAlso a IsNot Nothing AndAlso a.Operator = PrimitiveOperator.None AndAlso TypeOf a.Target Is SimpleName Then
                result.Add(New KeyValuePair(Of String, IExpression)(DirectCast(a.Target, SimpleName).Name, a.Value))
            Else
                result.Add(New KeyValuePair(Of String, IExpression)(arg.Name, arg.Value))
            End If
        Next
        Return result
    End Function

    ''' <summary>Binds the attributes of a declaration: the attribute class, its constructor and constant arguments.</summary>
    ''' <summary>The attributes of each parameter of a method declaration, in order (none for other declarations).</summary>
    Friend Shared Function ParameterAttributeSections(ByVal declaration As Object) As List(Of List(Of AttributeSection))
        Dim result As New List(Of List(Of AttributeSection))
        Dim d As MethodDeclaration = TryCast(declaration, MethodDeclaration)
        If d Is Nothing OrElse d.Header.Parameters Is Nothing Then Return result
        If d.Header.Parameters.Parameters IsNot Nothing Then
            For Each p As FixedParameter In d.Header.Parameters.Parameters
                result.Add(p.Attributes)
            Next
        End If
        If d.Header.Parameters.ParameterArray IsNot Nothing Then result.Add(d.Header.Parameters.ParameterArray.Attributes)
        Return result
    End Function

    ''' <summary>
    ''' Binds each attribute, checks its positional and named arguments, and stores the constructor
    ''' with the named members for code generation.
    ''' </summary>
    Private Sub CheckAttributes(ByVal sections As List(Of AttributeSection), ByVal scope As Scope)
        If sections Is Nothing Then Return
        For Each section As AttributeSection In sections
            For Each a As AttributeBase In section.Attributes
                Dim ea As EAttribute = TryCast(a, EAttribute)
                If ea Is Nothing Then Continue For
                Dim t As Type = Nothing
                Dim se As Languages.ScopeExpression = TryCast(ea.Type, Languages.ScopeExpression)
                If se IsNot Nothing Then
                    ' Tries the name with "Attribute" appended first, then the name as written, so
                    ' [Obsolete] finds ObsoleteAttribute.
                    t = TryCast(BindScopeName(New Languages.ScopeExpression(se.Prefix, se.Name & "Attribute", se.TypeArguments), scope, False), Type)
                    If t Is Nothing Then t = TryCast(BindScopeName(se, scope, False), Type)
                End If
                If t Is Nothing OrElse Not CSharpProvider.DerivesFrom(t, GetType(Attribute)) Then
                    ReportError(ea, "The type or namespace name '" & If(se IsNot Nothing, se.Name, "?") & "' is not an attribute class or could not be found")
                    Continue For
                End If
                ' Arguments are bound in a static context of the current type, and Enter also
                ' resets the flow and depth state.
                Enter(_type, Nothing, scope, True)
                Dim positional As New List(Of IExpression)
                Dim named As New List(Of KeyValuePair(Of String, IExpression))
                For Each arg As KeyValuePair(Of String, IExpression) In AttributeArguments(ea)
                    If arg.Key Is Nothing Then positional.Add(arg.Value) Else named.Add(arg)
                Next
                Dim ctor As MethodSymbol = ResolveCall(LookupConstructors(t), Nothing, positional, ea, MemberSymbol.TypeName(t), Nothing)
                If ctor Is Nothing Then Continue For
                Dim members As New List(Of MemberSymbol)
                For Each arg As KeyValuePair(Of String, IExpression) In named
                    Dim m As MemberSymbol = Nothing
                    For Each c As MemberSymbol In LookupMembers(t, arg.Key)
                        ' The last matching member wins; only instance fields and properties with
                        ' a setter can be named.
                        If (TypeOf c Is FieldSymbol OrElse (TypeOf c Is PropertySymbol AndAlso DirectCast(c, PropertySymbol).Setter IsNot Nothing)) AndAlso Not c.IsStatic Then m = c
                    Next
                    If m Is Nothing Then
                        ReportError(arg.Value, "Invalid named attribute argument '" & arg.Key & "'")
                        Continue For
                    End If
                    members.Add(m)
                    If Check(arg.Value) Then Coerce(arg.Value, If(TypeOf m Is FieldSymbol, DirectCast(m, FieldSymbol).FieldType, DirectCast(m, PropertySymbol).PropertyType))
                Next
                For Each arg As IExpression In positional
                    ' Only positional arguments are tested for being constant or typeof; named
                    ' arguments are just coerced to the member's type.
                    If Not DirectCast(arg, Expression).IsConstant AndAlso Not TypeOf arg Is TypeofExpression Then ReportError(arg, "An attribute argument must be a constant expression, typeof expression or array creation expression")
                Next
                ' Stores the constructor and the named members, in argument order, under the
                ' attribute node.
                _info(ea) = New Object() {ctor, members}
            Next
        Next
    End Sub
#End Region
End Class

End Namespace
