Imports System.Reflection
Imports System.Reflection.Emit
Imports System.Runtime.CompilerServices
Imports Microsoft.Modeling.Languages.Expressions
Imports Microsoft.Modeling.Languages.Statements
Imports Microsoft.Modeling.Languages.TypeMembers
Imports Microsoft.Modeling.CSharp

Namespace Modeling.Languages

''' <summary>
''' An anonymous method or lambda converted to a delegate type: the variables of enclosing methods
''' it captures, whether it uses "this", and the class generated for it (a field per captured
''' variable, holding the variable's box, and the method Invoke with the body).
''' </summary>
Friend Class ClosureInfo
    Public Expression As ClosureExpression
    Public DelegateType As Type
    Public Owner As SourceType
    Public Method As MethodSymbol
    Public Captured As New List(Of Object)
    Public UsesThis As Boolean
    ''' <summary>While the return type is inferred: the types of the values returned.</summary>
    Public ReturnTypes As List(Of Type)
    Public ClassType As SourceType
    Public Fields As New Dictionary(Of Object, FieldSymbol)
    Public ThisField As FieldSymbol
    Public Constructor As MethodSymbol
    ''' <summary>The type parameters in view (of the type and method it is in), which its class takes as its own.</summary>
    Public TypeParameters As GenericParameter()
End Class

' Anonymous methods and lambdas: binding when converted to a delegate type (trial bindings of a
' copy for overload resolution and type inference), captured variables, and the closure classes.
' A captured local or parameter lives in a StrongBox, shared by the method and its closures; a
' local declared in a loop body gets a new box each time its declaration runs.
Partial Public Class LanguageCompiler
    Private _closures As New List(Of ClosureInfo)
    Private _closureScopes As New Dictionary(Of Scope, ClosureInfo)
    Private _closureMethods As New Dictionary(Of MethodSymbol, ClosureInfo)
    Private _currentClosure As ClosureInfo
    Private _suppressErrors As Integer
    Private _suppressedErrors As Integer
    Private _captured As New HashSet(Of Object)
    Private _boxLocals As New Dictionary(Of Object, LocalBuilder)
    Private _emitClosure As ClosureInfo
    Private _generatedTypes As New List(Of SourceType)

#Region "Checking"
    ''' <summary>Hook of ReportError: True (the error counted, not reported) during a trial binding.</summary>
    Private Function Suppressed() As Boolean
        If _suppressErrors = 0 Then Return False
        _suppressedErrors += 1
        Return True
    End Function

    ''' <summary>Runs <paramref name="work"/> with errors suppressed: True when it succeeds without one (the errors of a trial inside it are not its own).</summary>
    Private Function Trial(ByVal work As Func(Of Boolean)) As Boolean
        _suppressErrors += 1
        Dim before As Integer = _suppressedErrors
        Dim ok As Boolean
        Try
            ok = work() AndAlso _suppressedErrors = before
        Finally
            _suppressErrors -= 1
            _suppressedErrors = before
        End Try
        Return ok
    End Function

    Private Shared Function What(ByVal e As ClosureExpression) As String
        Return If(e.IsLambda, "lambda expression", "anonymous method")
    End Function

    Private Shared Function IsDelegateType(ByVal t As Type) As Boolean
        Return t IsNot Nothing AndAlso t.BaseType Is GetType(MulticastDelegate)
    End Function

    Friend Shared Function IsVar(ByVal e As IScopeExpression) As Boolean
        Return TypeOf e Is CSharp.CSharpTypes.CSharpPrimitiveTypeExpression AndAlso DirectCast(e, CSharp.CSharpTypes.CSharpPrimitiveTypeExpression).Name = "var"
    End Function

    ''' <summary>An anonymous function has no type: it is bound when it is converted to a delegate type.</summary>
    Private Function BindClosure(ByVal e As ClosureExpression) As Boolean
        Return True
    End Function

    ''' <summary>Hook of Coerce: converts an anonymous function to the delegate type <paramref name="t"/>, binding its body.</summary>
    Private Function ConvertClosure(ByVal e As ClosureExpression, ByVal t As Type) As Boolean
        If Not IsDelegateType(t) Then
            ReportError(e, "Cannot convert " & What(e) & " to type '" & N(t) & "' because it is not a delegate type")
            Return False
        End If
        Dim invoke As MethodSymbol = FindInvoke(t)
        Dim types As Type() = Nothing
        If Not ClosureParameters(e, invoke, types) Then Return False
        If BindClosureBody(e, t, types, invoke.ReturnType) Is Nothing Then Return False
        e.ResultType = t
        Return True
    End Function

    ''' <summary>The parameter types of the anonymous function converted to a delegate with <paramref name="invoke"/>; False (reported) when they do not match.</summary>
    Private Function ClosureParameters(ByVal e As ClosureExpression, ByVal invoke As MethodSymbol, ByRef types As Type()) As Boolean
        types = invoke.ParameterTypes
        If e.Signature Is Nothing Then
            For Each m As VariableProperty In invoke.ParameterModes
                If m = VariableProperty.Out Then
                    ReportError(e, "Cannot convert anonymous method block without a parameter list to delegate type '" & N(invoke.DeclaringType) & "' because it has one or more out parameters")
                    Return False
                End If
            Next
            Return True
        End If
        Dim ps As List(Of FixedParameter) = If(e.Signature.Parameters, New List(Of FixedParameter))
        If ps.Count <> types.Length Then
            ReportError(e, "Delegate '" & N(invoke.DeclaringType) & "' does not take " & ps.Count & " arguments")
            Return False
        End If
        For i As Integer = 0 To ps.Count - 1
            If IsVar(ps(i).Type) Then
                If invoke.ParameterModes(i) <> VariableProperty.None Then
                    ReportError(ps(i), "Parameter " & (i + 1) & " must be declared with the '" & invoke.ParameterModes(i).ToString().ToLowerInvariant() & "' keyword")
                    Return False
                End If
            Else
                Dim pt As Type = ResolveType(ps(i).Type, _scope)
                If pt Is Nothing Then Return False
                If pt IsNot types(i) OrElse ps(i).Modifier <> invoke.ParameterModes(i) Then
                    ReportError(e, "Cannot convert " & What(e) & " to delegate type '" & N(invoke.DeclaringType) & "' because the parameter types do not match the delegate parameter types")
                    Return False
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>An expression-bodied lambda: its body is the one return statement the parser made, placed at the expression.</summary>
    Private Shared Function ExpressionBody(ByVal e As ClosureExpression) As ReturnStatement
        If Not e.IsLambda OrElse e.Body Is Nothing OrElse e.Body.Statements Is Nothing OrElse e.Body.Statements.Count <> 1 Then Return Nothing
        Dim r As ReturnStatement = TryCast(e.Body.Statements(0), ReturnStatement)
        If r Is Nothing OrElse r.Expression Is Nothing Then Return Nothing
        If e.Body.StartLine <> r.Expression.StartLine OrElse e.Body.StartColumn <> r.Expression.StartColumn Then Return Nothing
        Return r
    End Function

    ''' <summary>
    ''' Binds the body of the anonymous function with parameters of <paramref name="types"/> and the
    ''' return type <paramref name="returnType"/> (Nothing: inferred from the returns). Returns the
    ''' closure (registered unless in a trial), or Nothing after an error.
    ''' </summary>
    Private Function BindClosureBody(ByVal e As ClosureExpression, ByVal delegateType As Type, ByVal types As Type(), ByVal returnType As Type) As ClosureInfo
        Dim ci As New ClosureInfo()
        ci.Expression = e
        ci.DelegateType = delegateType
        ci.Owner = _type
        ci.TypeParameters = If(_currentClosure IsNot Nothing, _currentClosure.TypeParameters, ContextTypeParameters(_type, _method))
        Dim invoke As MethodSymbol = If(delegateType Is Nothing, Nothing, FindInvoke(delegateType))
        Dim modes(types.Length - 1) As VariableProperty
        Dim names(types.Length - 1) As String
        Dim ps As List(Of FixedParameter) = If(e.Signature Is Nothing, Nothing, e.Signature.Parameters)
        For i As Integer = 0 To types.Length - 1
            If invoke IsNot Nothing Then modes(i) = invoke.ParameterModes(i)
            names(i) = If(ps Is Nothing, "<>p" & i, ps(i).Name.GetTextString())
        Next
        If returnType Is GetType(Void) AndAlso ExpressionBody(e) IsNot Nothing Then
            ' "x => F(x)" for a void delegate: the expression is a statement.
            Dim r As ReturnStatement = ExpressionBody(e)
            Dim s As New ExpressionStatement(r.Expression)
            s.FileName = r.FileName : s.StartLine = r.StartLine : s.StartColumn = r.StartColumn : s.EndLine = r.EndLine : s.EndColumn = r.EndColumn
            e.Body.Statements(0) = s
        End If
        Dim saved As Object() = {_method, _scope, _flow, _tryDepth, _catchDepth, _finallyDepth, _currentClosure, _unreachable}
        Dim scope As New Scope(_scope)
        _closureScopes(scope) = ci
        Dim parameters As New List(Of ParameterSymbol)
        Dim ok As Boolean = True
        For i As Integer = 0 To types.Length - 1
            Dim p As New ParameterSymbol(names(i), types(i), modes(i), i + 1)
            parameters.Add(p)
            Dim s As Scope = _scope
            While s IsNot Nothing AndAlso s.Locals IsNot Nothing
                If s.Locals.ContainsKey(names(i)) Then
                    ReportError(If(ps Is Nothing, CType(e, IAst), ps(i)), "A local variable named '" & names(i) & "' cannot be declared in this scope because it would give a different meaning to '" & names(i) & "', which is used in a 'parent or current' scope to denote something else")
                    ok = False
                End If
                s = s.Parent
            End While
            scope.Locals(names(i)) = p
        Next
        ci.Method = New MethodSymbol("Invoke", Nothing, False, Nothing, Nothing, New List(Of MemberModifierCode)(New MemberModifierCode() {MemberModifierCode.Public}), If(returnType, GetType(Void)), types, modes, names, False, False)
        ci.Method.Parameters = parameters
        If returnType Is Nothing Then ci.ReturnTypes = New List(Of Type)
        _method = ci.Method
        _scope = scope
        _flow = New List(Of FlowTarget)
        _tryDepth = 0 : _catchDepth = 0 : _finallyDepth = 0 : _unreachable = False
        _currentClosure = ci
        Dim reachable As Boolean
        Try
            reachable = CheckStatement(e.Body)
        Finally
            _method = DirectCast(saved(0), MethodSymbol) : _scope = DirectCast(saved(1), Scope) : _flow = DirectCast(saved(2), List(Of FlowTarget))
            _tryDepth = CInt(saved(3)) : _catchDepth = CInt(saved(4)) : _finallyDepth = CInt(saved(5)) : _currentClosure = DirectCast(saved(6), ClosureInfo) : _unreachable = CBool(saved(7))
            If _scope.Locals IsNot Nothing Then
                _scope.NestedNames.UnionWith(scope.Locals.Keys)
                _scope.NestedNames.UnionWith(scope.NestedNames)
            End If
        End Try
        If returnType IsNot Nothing AndAlso returnType IsNot GetType(Void) AndAlso reachable Then
            ReportError(e, "Not all code paths return a value in " & What(e) & " of type '" & N(delegateType) & "'")
            ok = False
        End If
        If Not ok Then Return Nothing
        If _suppressErrors = 0 Then _closures.Add(ci)
        Return ci
    End Function

    ''' <summary>Hook of CheckReturn: a return in an anonymous function; True when handled here.</summary>
    Private Function CheckClosureReturn(ByVal r As ReturnStatement) As Boolean
        Dim ci As ClosureInfo = _currentClosure
        If ci Is Nothing Then Return False
        If ci.ReturnTypes IsNot Nothing Then
            If r.Expression Is Nothing Then
                ci.ReturnTypes.Add(GetType(Void))
            ElseIf Check(r.Expression) Then
                ci.ReturnTypes.Add(ResultOf(r.Expression))
            End If
            Return True
        End If
        If ci.Method.ReturnType Is GetType(Void) AndAlso r.Expression IsNot Nothing Then
            ReportError(r, "Anonymous function converted to a void returning delegate cannot return a value")
            Check(r.Expression)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Hook of a failed overload resolution: when one candidate alone fits every argument but the
    ''' anonymous functions, these are converted to its parameter types to report their own errors.
    ''' </summary>
    Private Function ReportClosureErrors(ByVal candidates As IList(Of MethodSymbol), ByVal infos As IList(Of ArgumentInfo), ByVal typeArguments As Type()) As Boolean
        Dim closures As New List(Of Integer)
        For i As Integer = 0 To infos.Count - 1
            If TypeOf infos(i).Expression Is ClosureExpression AndAlso infos(i).Type Is Nothing Then closures.Add(i)
        Next
        If closures.Count = 0 Then Return False
        Dim fitting As New List(Of MethodSymbol)
        For Each m As MethodSymbol In candidates
            Dim c As MethodSymbol = m
            If m.IsGenericDefinition Then
                Dim targs As Type() = If(typeArguments, _provider.InferTypeArguments(m, infos))
                If targs Is Nothing Then Continue For
                c = InstantiateMethod(m, targs)
            End If
            If c.ParameterTypes.Length <> infos.Count Then Continue For
            Dim fits As Boolean = True
            For i As Integer = 0 To infos.Count - 1
                If closures.Contains(i) AndAlso Not ArityFits(DirectCast(infos(i).Expression, ClosureExpression), c.ParameterTypes(i)) Then fits = False
                If Not closures.Contains(i) AndAlso Not (infos(i).Mode = c.ParameterModes(i) AndAlso (infos(i).Mode <> VariableProperty.None OrElse _provider.Implicit(infos(i).Type, infos(i).Expression, c.ParameterTypes(i)))) Then fits = False
            Next
            If fits Then fitting.Add(c)
        Next
        If fitting.Count <> 1 Then Return False
        Dim before As Integer = _reporter.ErrorCount
        For Each i As Integer In closures
            Coerce(infos(i).Expression, fitting(0).ParameterTypes(i))
        Next
        Return _reporter.ErrorCount > before
    End Function

    ''' <summary>Does the anonymous function have as many parameters as the delegate type <paramref name="t"/>?</summary>
    Private Function ArityFits(ByVal e As ClosureExpression, ByVal t As Type) As Boolean
        If Not IsDelegateType(t) Then Return False
        If e.Signature Is Nothing Then Return True
        Return If(e.Signature.Parameters Is Nothing, 0, e.Signature.Parameters.Count) = FindInvoke(t).ParameterTypes.Length
    End Function

    ''' <summary>Called by the provider: can the unbound anonymous function be converted to <paramref name="t"/>? (A copy is bound with errors suppressed.)</summary>
    Friend Function ClosureConvertible(ByVal e As ClosureExpression, ByVal t As Type) As Boolean
        If Not IsDelegateType(t) Then Return False
        Dim invoke As MethodSymbol = FindInvoke(t)
        Return Trial(Function()
                         Dim copy As ClosureExpression = e.CloneAst(Of ClosureExpression)()
                         Dim types As Type() = Nothing
                         Return ClosureParameters(copy, invoke, types) AndAlso BindClosureBody(copy, t, types, invoke.ReturnType) IsNot Nothing
                     End Function)
    End Function

    ''' <summary>
    ''' Called by type inference: the return type the anonymous function has with parameters of
    ''' <paramref name="types"/> (Void when it returns no value); Nothing when it has none.
    ''' </summary>
    Friend Function InferClosureReturnType(ByVal e As ClosureExpression, ByVal types As Type()) As Type
        If e.Signature IsNot Nothing Then
            Dim ps As List(Of FixedParameter) = If(e.Signature.Parameters, New List(Of FixedParameter))
            If ps.Count <> types.Length Then Return Nothing
        End If
        Dim result As Type = Nothing
        Trial(Function()
                  Dim copy As ClosureExpression = e.CloneAst(Of ClosureExpression)()
                  If copy.Signature IsNot Nothing AndAlso copy.Signature.Parameters IsNot Nothing Then
                      For i As Integer = 0 To types.Length - 1
                          If Not IsVar(copy.Signature.Parameters(i).Type) AndAlso ResolveType(copy.Signature.Parameters(i).Type, _scope) IsNot types(i) Then Return False
                      Next
                  End If
                  Dim ci As ClosureInfo = BindClosureBody(copy, Nothing, types, Nothing)
                  If ci Is Nothing Then Return False
                  result = CommonType(ci.ReturnTypes)
                  Return result IsNot Nothing
              End Function)
        Return result
    End Function

    ''' <summary>Called by type inference: the declared parameter types of an explicitly typed anonymous function; Nothing when it has none or one does not resolve.</summary>
    Friend Function ExplicitClosureParameterTypes(ByVal e As ClosureExpression) As Type()
        If e.Signature Is Nothing OrElse e.Signature.Parameters Is Nothing OrElse e.Signature.Parameters.Count = 0 OrElse IsVar(e.Signature.Parameters(0).Type) Then Return Nothing
        Dim result As New List(Of Type)
        If Not Trial(Function()
                         For Each p As FixedParameter In e.Signature.Parameters
                             result.Add(ResolveType(p.Type, _scope))
                         Next
                         Return Not result.Contains(Nothing)
                     End Function) Then Return Nothing
        Return result.ToArray()
    End Function

    ''' <summary>The type all the returned types convert to (one of them); Void for none; Nothing when there is none.</summary>
    Private Function CommonType(ByVal types As List(Of Type)) As Type
        If types.Count = 0 Then Return GetType(Void)
        For Each c As Type In types
            If c Is Nothing Then Return Nothing
        Next
        For Each c As Type In types
            Dim all As Boolean = True
            For Each t As Type In types
                If t IsNot c AndAlso Not CSharpProvider.ImplicitType(t, c) Then all = False
            Next
            If all Then Return c
        Next
        Return Nothing
    End Function

    ''' <summary>Hook of BindSimpleName: a local or parameter found in <paramref name="found"/> is captured by each anonymous function between.</summary>
    Private Sub NoteCapture(ByVal v As Object, ByVal found As Scope, ByVal at As IAst)
        Dim s As Scope = _scope
        While s IsNot Nothing AndAlso s IsNot found
            Dim ci As ClosureInfo = Nothing
            If _closureScopes.TryGetValue(s, ci) Then
                Dim p As ParameterSymbol = TryCast(v, ParameterSymbol)
                If p IsNot Nothing AndAlso p.Mode <> VariableProperty.None Then
                    ReportError(at, "Cannot use ref or out parameter '" & p.Name & "' inside an anonymous method block")
                    Return
                End If
                If Not ci.Captured.Contains(v) Then ci.Captured.Add(v)
            End If
            s = s.Parent
        End While
    End Sub

    ''' <summary>Hook of this, base and an instance member by its simple name: each enclosing anonymous function uses "this".</summary>
    Private Sub NoteThisCapture(ByVal at As IAst)
        Dim s As Scope = _scope
        Dim inClosure As Boolean = False
        While s IsNot Nothing
            Dim ci As ClosureInfo = Nothing
            If _closureScopes.TryGetValue(s, ci) Then
                ci.UsesThis = True
                inClosure = True
            End If
            s = s.Parent
        End While
        If inClosure AndAlso _type IsNot Nothing AndAlso _type.IsValueType Then
            ReportError(at, "Anonymous methods inside structs cannot access instance members of 'this'. Consider copying 'this' to a local variable outside the anonymous method and using the local instead.")
        End If
    End Sub

    ''' <summary>Hook of BindSimpleName for members found by a simple name: an instance member uses "this".</summary>
    Private Sub NoteMembersCapture(ByVal members As List(Of MemberSymbol), ByVal at As IAst)
        If _isStatic OrElse _closureScopes.Count = 0 Then Return
        For Each m As MemberSymbol In members
            If Not m.IsStatic AndAlso Not (TypeOf m Is FieldSymbol AndAlso DirectCast(m, FieldSymbol).IsConstant) Then
                NoteThisCapture(at)
                Return
            End If
        Next
    End Sub
#End Region

#Region "Code generation"
    ''' <summary>The type of the box of a captured variable of type <paramref name="t"/>.</summary>
    Private Function BoxType(ByVal t As Type) As Type
        Return MakeGenericType(GetType(StrongBox(Of )), New Type() {t})
    End Function

    Private Shared Function VariableType(ByVal v As Object) As Type
        If TypeOf v Is LocalSymbol Then Return DirectCast(v, LocalSymbol).Type
        Return DirectCast(v, ParameterSymbol).Type
    End Function

    Private Function BoxValue(ByVal v As Object) As FieldSymbol
        Return DirectCast(LookupMembers(BoxType(VariableType(v)), "Value")(0), FieldSymbol)
    End Function

    Private Function BoxConstructor(ByVal v As Object) As MethodBase
        For Each c As MethodSymbol In LookupConstructors(BoxType(VariableType(v)))
            If c.ParameterTypes.Length = 0 Then Return ClrMethod(c)
        Next
        Return Nothing
    End Function

    Private Function IsCaptured(ByVal v As Object) As Boolean
        Return v IsNot Nothing AndAlso _captured.Contains(v)
    End Function

    ''' <summary>Hook at the start of EmitAll: a class for each closure; the generated types join the declared ones.</summary>
    Private Sub AddGeneratedTypes()
        For Each ci As ClosureInfo In _closures
            If ci.ClassType IsNot Nothing Then Continue For
            For Each v As Object In ci.Captured
                _captured.Add(v)
            Next
            Dim owner As SourceType = ci.Owner
            Dim c As New SourceType("<>c__Closure" & _closureMethods.Count, owner.Namespace, owner, TypeKind.Class)
            c.SetBaseType(GetType(Object))
            c.Modifiers.Add(MemberModifierCode.Sealed)
            c.GenericParameters = ci.TypeParameters
            Dim publicModifier As New List(Of MemberModifierCode)(New MemberModifierCode() {MemberModifierCode.Public})
            For Each v As Object In ci.Captured
                Dim name As String = If(TypeOf v Is LocalSymbol, DirectCast(v, LocalSymbol).Name, DirectCast(v, ParameterSymbol).Name)
                Dim f As New FieldSymbol("<>v__" & name & c.Members.Count, c, BoxType(VariableType(v)), False, False, Nothing, Nothing, publicModifier, Nothing)
                ci.Fields(v) = f
                c.Members.Add(f)
            Next
            If ci.UsesThis Then
                ci.ThisField = New FieldSymbol("<>4__this", c, owner, False, False, Nothing, Nothing, publicModifier, Nothing)
                c.Members.Add(ci.ThisField)
            End If
            ci.Constructor = New MethodSymbol(".ctor", c, False, Nothing, Nothing, publicModifier, GetType(Void), Type.EmptyTypes, New VariableProperty() {}, New String() {}, False, True)
            _info(ci.Constructor) = LookupConstructors(GetType(Object))(0)
            c.Members.Add(ci.Constructor)
            Dim m As MethodSymbol = ci.Method
            Dim invoke As New MethodSymbol("Invoke", c, False, Nothing, Nothing, publicModifier, m.ReturnType, m.ParameterTypes, m.ParameterModes, m.ParameterNames, False, False)
            invoke.Body = ci.Expression.Body
            invoke.Parameters = m.Parameters
            ci.Method = invoke
            c.Members.Add(invoke)
            ci.ClassType = c
            _closureMethods(invoke) = ci
            _generatedTypes.Add(c)
        Next
        For Each t As SourceType In _generatedTypes
            If Not _context.Types.Contains(t) Then _context.Types.Add(t)
        Next
    End Sub

    ''' <summary>Hook of EmitBody once the writer is made: a closure's method is written for its enclosing type; captured parameters go into boxes.</summary>
    Private Sub BeginBody(ByVal m As MethodSymbol)
        _boxLocals = New Dictionary(Of Object, LocalBuilder)
        _emitClosure = Nothing
        Dim ci As ClosureInfo = Nothing
        If _closureMethods.TryGetValue(m, ci) Then
            _emitClosure = ci
            _type = ci.Owner
            If ci.ThisField IsNot Nothing Then _il.SetThisField(ClrField(ci.ThisField), False)
        End If
        BoxParameters(m)
    End Sub

    Private Sub BoxParameters(ByVal m As MethodSymbol)
        If m.Parameters Is Nothing Then Return
        For Each p As ParameterSymbol In m.Parameters
            If Not IsCaptured(p) Then Continue For
            _il.Emit(OpCodes.Newobj, BoxConstructor(p))
            _il.Emit(OpCodes.Dup)
            _il.EmitArgument(OpCodes.Ldarg, p.Index)
            _il.Emit(OpCodes.Stfld, ClrField(BoxValue(p)))
            _il.Emit(OpCodes.Stloc, BoxLocal(p))
        Next
    End Sub

    Private Function BoxLocal(ByVal v As Object) As LocalBuilder
        Dim l As LocalBuilder = Nothing
        If Not _boxLocals.TryGetValue(v, l) Then
            l = _il.DeclareLocal(ClrType(BoxType(VariableType(v))))
            _boxLocals(v) = l
        End If
        Return l
    End Function

    ''' <summary>Pushes the box of a captured variable: a field of the closure being written, or the local of the method that declares it.</summary>
    Private Sub EmitBoxRef(ByVal v As Object)
        Dim f As FieldSymbol = Nothing
        If _emitClosure IsNot Nothing AndAlso _emitClosure.Fields.TryGetValue(v, f) Then
            _il.EmitSelf()
            _il.Emit(OpCodes.Ldfld, ClrField(f))
        Else
            _il.Emit(OpCodes.Ldloc, BoxLocal(v))
        End If
    End Sub

    ''' <summary>Hook of PrepareLValue: a captured variable is the Value field of its box.</summary>
    Private Function CapturedPrefix(ByVal lv As LValue) As Boolean
        If Not IsCaptured(lv.Symbol) Then Return False
        Dim v As Object = lv.Symbol
        EmitBoxRef(v)
        lv.Prefix.Add(ClrType(BoxType(VariableType(v))))
        lv.Symbol = BoxValue(v)
        Return True
    End Function

    ''' <summary>Hook of EmitAddress: the address of a captured variable is that of its box's Value.</summary>
    Private Function CapturedAddress(ByVal x As Expression) As Boolean
        If Not IsCaptured(x.Symbol) Then Return False
        EmitBoxRef(x.Symbol)
        _il.Emit(OpCodes.Ldflda, ClrField(BoxValue(x.Symbol)))
        Return True
    End Function

    ''' <summary>Hook of a local declaration: a captured local gets a new box, its initial value stored in it.</summary>
    Private Function EmitCapturedDeclarator(ByVal l As LocalSymbol, ByVal init As IExpression) As Boolean
        If Not IsCaptured(l) Then Return False
        NewBox(l)
        If init IsNot Nothing Then
            EmitBoxRef(l)
            EmitInitializer(init, l.Type)
            _il.Emit(OpCodes.Stfld, ClrField(BoxValue(l)))
        End If
        Return True
    End Function

    Private Sub NewBox(ByVal l As Object)
        _il.Emit(OpCodes.Newobj, BoxConstructor(l))
        _il.Emit(OpCodes.Stloc, BoxLocal(l))
    End Sub

    ''' <summary>Hook before a foreach loop: its captured iteration variable gets its box (one for the loop).</summary>
    Private Sub DeclareCaptured(ByVal l As LocalSymbol)
        If IsCaptured(l) Then NewBox(l)
    End Sub

    ''' <summary>Stores the value on the stack into a local (a catch variable gets a new box when captured).</summary>
    Private Sub StoreLocal(ByVal l As LocalSymbol, ByVal newBox As Boolean)
        If Not IsCaptured(l) Then
            _il.Emit(OpCodes.Stloc, LocalSlot(l))
            Return
        End If
        Dim tmp As LocalBuilder = _il.DeclareLocal(ClrType(l.Type))
        _il.Emit(OpCodes.Stloc, tmp)
        If newBox Then Me.NewBox(l)
        EmitBoxRef(l)
        _il.Emit(OpCodes.Ldloc, tmp)
        _il.Emit(OpCodes.Stfld, ClrField(BoxValue(l)))
    End Sub

    ''' <summary>Hook of EmitValue: a new closure object holding the boxes and "this", and the delegate for its Invoke.</summary>
    Private Sub EmitClosure(ByVal e As ClosureExpression)
        Dim ci As ClosureInfo = Nothing
        For Each c As ClosureInfo In _closures
            If c.Expression Is e Then ci = c
        Next
        _il.Emit(OpCodes.Newobj, ClrMethod(ci.Constructor))
        For Each v As Object In ci.Captured
            _il.Emit(OpCodes.Dup)
            EmitBoxRef(v)
            _il.Emit(OpCodes.Stfld, ClrField(ci.Fields(v)))
        Next
        If ci.ThisField IsNot Nothing Then
            _il.Emit(OpCodes.Dup)
            _il.Emit(OpCodes.Ldarg_0)
            _il.Emit(OpCodes.Stfld, ClrField(ci.ThisField))
        End If
        _il.Emit(OpCodes.Ldftn, ClrMethod(ci.Method))
        _il.Emit(OpCodes.Newobj, ClrMethod(LookupConstructors(ci.DelegateType)(0)))
    End Sub
#End Region
End Class

End Namespace
