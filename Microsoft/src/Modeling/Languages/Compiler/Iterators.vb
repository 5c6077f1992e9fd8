' Turns a method whose body contains yield statements into a generated nested class. Checking
' first records the method in _iterators with its element type and reports yields that are not
' allowed. Code generation then replaces the method's body with a stub that builds the iterator
' object. It also writes that object's MoveNext by running the ordinary statement emitter through
' an ILWriter set up by BeginIterator. Shared state ties the steps together: the State field (0
' fresh, -1 running or finished, n > 0 suspended at yield n), Current, Disposing and the writer's
' suspending field. Dispose relies on that same state.
Imports System.Reflection
Imports System.Reflection.Emit
Imports Microsoft.Modeling.Languages.Expressions
Imports Microsoft.Modeling.Languages.Statements

Namespace Modeling.Languages

''' <summary>A method whose body has yield statements: what it enumerates, and the labels of its MoveNext.</summary>
Friend Class IteratorInfo
    ''' <summary>
    ''' The element type of the iterator: T of IEnumerable(Of T) or IEnumerator(Of T), otherwise
    ''' Object.
    ''' </summary>
    Public ElementType As Type
    ''' <summary>
    ''' True for IEnumerable and IEnumerable(Of T); only then does the class get GetEnumerator
    ''' methods.
    ''' </summary>
    Public IsEnumerable As Boolean
    ''' <summary>
    ''' Current, State and Disposing are set by EmitIterator and refer to the fields on the class as
    ''' its own code sees it (instantiated for a generic iterator).
    ''' </summary>
    Public Current As FieldInfo
    Public State As FieldInfo
    Public Disposing As FieldInfo
    ''' <summary>
    ''' EndLabel and ReturnTrue are valid only while MoveNext is being written, in the ILWriter that
    ''' writes it.
    ''' </summary>
    Public EndLabel As Label
    Public ReturnTrue As Label
End Class

' Iterators: a method with yield statements returns an object of a generated class whose MoveNext
' runs the method's body (written by the ILWriter onto the object's fields); Dispose resumes it so
' that only its finally blocks run.
Partial Public Class LanguageCompiler
    ''' <summary>
    ''' Filled during checking; during emission, a method found here gets an iterator class instead
    ''' of its own body.
    ''' </summary>
    Private _iterators As New Dictionary(Of MethodSymbol, IteratorInfo)
    ''' <summary>
    ''' Every iterator class is created later by CreateIteratorTypes, in the order defined; the
    ''' count also numbers their names.
    ''' </summary>
    Private _iteratorTypes As New List(Of TypeBuilder)
    ''' <summary>
    ''' Non-Nothing only while a MoveNext body is emitted, so EmitYield can reach its labels and
    ''' fields.
    ''' </summary>
    Private _emitIterator As IteratorInfo

#Region "Checking"
    ''' <summary>Hook of CheckMethod before the body: a body with yield statements makes the method an iterator.</summary>
    Private Sub BeginIterator(ByVal m As MethodSymbol)
        ' An abstract or extern method has no body and stays an ordinary method.
        If m.Body Is Nothing Then Return
        Dim yields As New List(Of IStatement)
        FindYields(m.Body, False, yields)
        If yields.Count = 0 Then Return
        Dim info As New IteratorInfo()
        Dim r As Type = m.ReturnType
        ' The non-generic interfaces enumerate Object; for example, IEnumerable(Of String) gives
        ' String through GetGenericArguments()(0).
        If r Is GetType(IEnumerable) OrElse r Is GetType(IEnumerator) Then
            info.ElementType = GetType(Object)
        ElseIf r.IsGenericType AndAlso (r.GetGenericTypeDefinition() Is GetType(IEnumerable(Of )) OrElse r.GetGenericTypeDefinition() Is GetType(IEnumerator(Of ))) Then
            info.ElementType = r.GetGenericArguments()(0)
        Else
            ' After the error, Object is still used so checking of the body can go on.
            ReportError(If(m.Declaration, CType(m.Body, IAst)), "The body of '" & m.Signature() & "' cannot be an iterator block because '" & N(r) & "' is not an iterator interface type")
            info.ElementType = GetType(Object)
        End If
        info.IsEnumerable = r Is GetType(IEnumerable) OrElse (r.IsGenericType AndAlso r.GetGenericTypeDefinition() Is GetType(IEnumerable(Of )))
        ' Any mode other than None is ByRef or out, which cannot become a field of the iterator
        ' object.
        For Each mode As VariableProperty In m.ParameterModes
            If mode <> VariableProperty.None Then ReportError(If(m.Declaration, CType(m.Body, IAst)), "Iterators cannot have ref or out parameters")
        Next
        _iterators(m) = info
    End Sub

    ''' <summary>The yield statements of a body (not those of anonymous methods); a yield return in a try block with a catch clause is an error.</summary>
    Private Sub FindYields(ByVal node As Object, ByVal inTryWithCatch As Boolean, ByVal yields As List(Of IStatement))
        ' Yields in an anonymous method belong to it, so the walk stops there; CheckYield reports
        ' them.
        If node Is Nothing OrElse TypeOf node Is ClosureExpression Then Return
        If TypeOf node Is YieldReturnStatement OrElse TypeOf node Is YieldBreakStatement Then
            If inTryWithCatch AndAlso TypeOf node Is YieldReturnStatement Then ReportError(DirectCast(node, IAst), "Cannot yield a value in the body of a try block with a catch clause")
            yields.Add(DirectCast(node, IStatement))
        ElseIf TypeOf node Is TryStatement Then
            Dim t As TryStatement = DirectCast(node, TryStatement)
            ' Only the try body gets the flag; catch and finally clauses keep the outer flag,
            ' because yields in them are reported by CheckYield through _catchDepth and
            ' _finallyDepth.
            FindYields(t.Body, inTryWithCatch OrElse t.CatchClauses IsNot Nothing, yields)
            FindYields(t.CatchClauses, inTryWithCatch, yields)
            FindYields(t.FinallyClause, inTryWithCatch, yields)
        ElseIf TypeOf node Is IList Then
            For Each x As Object In DirectCast(node, IList)
                FindYields(x, inTryWithCatch, yields)
            Next
        ElseIf TypeOf node Is IStatement OrElse TypeOf node Is CatchClauses OrElse TypeOf node Is CatchClause OrElse TypeOf node Is FinallyClause OrElse TypeOf node Is SwitchSection Then
            ' Statements are walked generically through their public instance properties, so a new
            ' statement kind needs no change here as long as its children are statements, lists or
            ' clauses.
            For Each p As PropertyInfo In node.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                ' Properties declared on Ast itself and indexers are skipped, since they hold no
                ' child statements.
                If p.DeclaringType Is GetType(Ast) OrElse p.GetIndexParameters().Length > 0 Then Continue For
                Dim v As Object = p.GetValue(node, Nothing)
                If TypeOf v Is IStatement OrElse TypeOf v Is IList OrElse TypeOf v Is CatchClauses OrElse TypeOf v Is CatchClause OrElse TypeOf v Is FinallyClause Then FindYields(v, inTryWithCatch, yields)
            Next
        End If
    End Sub

    ''' <summary>
    ''' A Nothing method, such as outside any method, is never an iterator.
    ''' </summary>
    Private Function IsIterator(ByVal m As MethodSymbol) As Boolean
        Return m IsNot Nothing AndAlso _iterators.ContainsKey(m)
    End Function

    ''' <summary>Hook of CheckStatement: yield return converts its value to the element type; the end of yield break is unreachable.</summary>
    Private Function CheckYield(ByVal s As IStatement) As Boolean
        ' The error is reported and True returned so the statement is treated as handled.
        If _currentClosure IsNot Nothing Then
            ReportError(s, "The yield statement cannot be used inside anonymous method blocks")
            Return True
        End If
        If Not IsIterator(_method) Then Return True
        If TypeOf s Is YieldBreakStatement Then
            ' Yield break is allowed in a try or catch, but not in a finally. It returns False,
            ' and that is what marks its end as unreachable.
            If _finallyDepth > 0 Then ReportError(s, "Cannot leave the body of a finally clause")
            Return False
        End If
        If _finallyDepth > 0 Then ReportError(s, "Cannot yield in the body of a finally clause")
        If _catchDepth > 0 Then ReportError(s, "Cannot yield a value in the body of a catch clause")
        Dim e As IExpression = DirectCast(s, YieldReturnStatement).Expression
        ' The value is converted only when it checked without error, which avoids a second error
        ' on the same expression.
        If Check(e) Then Coerce(e, _iterators(_method).ElementType)
        Return True
    End Function

    ''' <summary>Hook of CheckReturn: return in an iterator or an anonymous function; True when handled here.</summary>
    Private Function CheckSpecialReturn(ByVal r As ReturnStatement) As Boolean
        If CheckClosureReturn(r) Then Return True
        ' In an anonymous function inside an iterator, return is handled by CheckClosureReturn
        ' above, so only the iterator's own body reaches this error.
        If _currentClosure Is Nothing AndAlso IsIterator(_method) Then
            ReportError(r, "Cannot return a value from an iterator. Use the yield return statement to return a value, or yield break to end the iteration")
            Return True
        End If
        Return False
    End Function
#End Region

#Region "Code generation"
    ''' <summary>Hook at the start of EmitBody: an iterator method, a method of an anonymous type; True when written here.</summary>
    Private Function EmitSpecialBody(ByVal t As SourceType, ByVal m As MethodSymbol) As Boolean
        MarkExtension(t, m)
        ' Members of anonymous types and automatic accessors are written by their own hooks before
        ' iterators are considered.
        If EmitAnonymousTypeMember(t, m) OrElse EmitAutomaticAccessor(m) Then Return True
        Dim info As IteratorInfo = Nothing
        If Not _iterators.TryGetValue(m, info) Then Return False
        EmitIterator(t, m, info)
        Return True
    End Function

    ''' <summary>
    ''' Defines an interface implementation in the iterator class: private with an explicit override,
    ''' or (<paramref name="implemented"/> Nothing: the methods of IEnumerator&lt;T&gt; and
    ''' IEnumerable&lt;T&gt;, which Mono cannot name in an override) public, found by its name.
    ''' </summary>
    Private Shared Function Implement(ByVal tb As TypeBuilder, ByVal name As String, ByVal returnType As Type, ByVal implemented As MethodInfo, ByRef mb As MethodBuilder) As ILGenerator
        ' Every implementation is Virtual, Final and NewSlot. Only the Nothing case is public,
        ' because it has no explicit override to bind it.
        Dim attrs As MethodAttributes = If(implemented Is Nothing, MethodAttributes.Public, MethodAttributes.Private) Or MethodAttributes.Virtual Or MethodAttributes.Final Or MethodAttributes.HideBySig Or MethodAttributes.NewSlot
        mb = tb.DefineMethod(name, attrs, returnType, Type.EmptyTypes)
        If implemented IsNot Nothing Then tb.DefineMethodOverride(mb, implemented)
        Return mb.GetILGenerator()
    End Function

    ''' <summary>
    ''' The iterator class of a method in a generic type or a generic method has a type parameter for
    ''' each in view there; its code refers to its own fields and methods on itself instantiated with
    ''' them (<paramref name="self"/>), the iterator method on it instantiated with the method's.
    ''' </summary>
    Private Shared Function OnInstance(ByVal self As Type, ByVal member As MemberInfo) As MemberInfo
        ' For a non-generic iterator self is the TypeBuilder itself, whose members can be used as
        ' they are.
        If TypeOf self Is TypeBuilder Then Return member
        If TypeOf member Is FieldInfo Then Return TypeBuilder.GetField(self, DirectCast(member, FieldInfo))
        If TypeOf member Is ConstructorInfo Then Return TypeBuilder.GetConstructor(self, DirectCast(member, ConstructorInfo))
        Return TypeBuilder.GetMethod(self, DirectCast(member, MethodInfo))
    End Function

    Private Sub EmitIterator(ByVal t As SourceType, ByVal m As MethodSymbol, ByVal info As IteratorInfo)
        ' The number from _iteratorTypes.Count keeps the names distinct even when two methods
        ' share a name.
        Dim tb As TypeBuilder = t.Builder.DefineNestedType("<" & m.Name & ">d__" & _iteratorTypes.Count, TypeAttributes.NestedPrivate Or TypeAttributes.Sealed Or TypeAttributes.Class, GetType(Object))
        _iteratorTypes.Add(tb)
        Dim outerMap As Dictionary(Of GenericParameter, Type) = _typeMap
        Dim self As Type = tb, outer As Type = tb
        Dim ps As GenericParameter() = ContextTypeParameters(t, m)
        ' With type parameters in view, outer instantiates the class with the enclosing context's
        ' types for use by the stub. Self instantiates it with its own parameter builders for use
        ' inside the class. _typeMap maps the source parameters to those builders while the
        ' class's members are typed.
        If ps IsNot Nothing Then
            Dim outerArgs As Type() = ClrTypes(ps, Nothing)
            Dim names(ps.Length - 1) As String
            For i As Integer = 0 To ps.Length - 1
                names(i) = ps(i).Name
            Next
            Dim builders As GenericTypeParameterBuilder() = tb.DefineGenericParameters(names)
            outer = tb.MakeGenericType(outerArgs)
            _typeMap = New Dictionary(Of GenericParameter, Type)
            For i As Integer = 0 To ps.Length - 1
                _typeMap(ps(i)) = builders(i)
            Next
            SetConstraints(ps)
            self = tb.MakeGenericType(builders)
        End If
        Dim element As Type = ClrType(info.ElementType)
        Dim enumeratorT As Type = GetType(IEnumerator(Of )).MakeGenericType(element)
        Dim enumerableT As Type = GetType(IEnumerable(Of )).MakeGenericType(element)
        If info.IsEnumerable Then
            tb.AddInterfaceImplementation(enumerableT)
            tb.AddInterfaceImplementation(GetType(IEnumerable))
        End If
        tb.AddInterfaceImplementation(enumeratorT)
        tb.AddInterfaceImplementation(GetType(IEnumerator))
        tb.AddInterfaceImplementation(GetType(IDisposable))
        ' The fields are defined on the TypeBuilder but used through self, since a generic class's
        ' own code must name them on its instantiation.
        info.State = DirectCast(OnInstance(self, tb.DefineField("<>1__state", GetType(Integer), FieldAttributes.Public)), FieldInfo)
        info.Current = DirectCast(OnInstance(self, tb.DefineField("<>2__current", element, FieldAttributes.Public)), FieldInfo)
        info.Disposing = DirectCast(OnInstance(self, tb.DefineField("<>3__disposing", GetType(Boolean), FieldAttributes.Public)), FieldInfo)
        Dim suspending As FieldInfo = DirectCast(OnInstance(self, tb.DefineField("<>4__suspending", GetType(Boolean), FieldAttributes.Public)), FieldInfo)
        ' A static method has no this, so no field; for a struct the field holds a copy of the
        ' value.
        Dim thisField As FieldBuilder = If(m.IsStatic, Nothing, tb.DefineField("<>4__this", ClrType(t), FieldAttributes.Public))
        Dim argumentFields As New Dictionary(Of Integer, FieldBuilder)
        Dim arguments As New Dictionary(Of Integer, FieldInfo)
        For Each p As ParameterSymbol In m.Parameters
            ' Fields are keyed by the parameter's index, which is what the writer's argument hook
            ' receives.
            argumentFields(p.Index) = tb.DefineField("<>3__" & p.Name, ClrType(p.Type), FieldAttributes.Public)
            arguments(p.Index) = argumentFields(p.Index)
        Next
        Dim ctor As ConstructorBuilder = tb.DefineDefaultConstructor(MethodAttributes.Public)

        ' The iterator method: a new iterator object with the arguments and this.
        Dim innerMap As Dictionary(Of GenericParameter, Type) = _typeMap
        ' The stub is written in the context of the iterator method, so its types map through the
        ' enclosing map, not the iterator's parameters.
        _typeMap = outerMap
        ListMethod(m)
        Dim stub As New ILWriter(DirectCast(m.Builder, MethodBuilder).GetILGenerator(), _asm)
        ' Each dup keeps the new object on the stack while one field is stored, so the object is
        ' what the stub returns.
        stub.Emit(OpCodes.Newobj, DirectCast(OnInstance(outer, ctor), ConstructorInfo))
        If thisField IsNot Nothing Then
            stub.Emit(OpCodes.Dup)
            stub.Emit(OpCodes.Ldarg_0)
            ' For a struct, argument 0 is an address; ldobj loads the value so the field receives
            ' a copy.
            If t.IsValueType Then stub.Emit(OpCodes.Ldobj, ClrType(t))
            stub.Emit(OpCodes.Stfld, DirectCast(OnInstance(outer, thisField), FieldInfo))
        End If
        For Each p As ParameterSymbol In m.Parameters
            stub.Emit(OpCodes.Dup)
            stub.EmitArgument(OpCodes.Ldarg, p.Index)
            stub.Emit(OpCodes.Stfld, DirectCast(OnInstance(outer, argumentFields(p.Index)), FieldInfo))
        Next
        stub.Emit(OpCodes.Ret)
        ListMethodEnd()
        _typeMap = innerMap
        If _asm IsNot Nothing Then _asm.WriteLine("  .method bool " & tb.Name & ".MoveNext()" & vbLf & "  {")

        ' MoveNext: the body, resumed at the state's yield.
        Dim moveNext As MethodBuilder = tb.DefineMethod("MoveNext", MethodAttributes.Public Or MethodAttributes.Virtual Or MethodAttributes.Final Or MethodAttributes.HideBySig Or MethodAttributes.NewSlot, GetType(Boolean), Type.EmptyTypes)
        tb.DefineMethodOverride(moveNext, GetType(IEnumerator).GetMethod("MoveNext"))
        ' The emitter's per-method fields are reset here as for an ordinary body, so statements of
        ' MoveNext are written by the usual code paths.
        _il = New ILWriter(moveNext.GetILGenerator(), _asm)
        _emitMethod = m
        _type = t
        _emitTryDepth = 0
        _returnLabel = _il.DefineLabel()
        _returnLocal = Nothing
        _boxLocals = New Dictionary(Of Object, LocalBuilder)
        _emitClosure = Nothing
        _emitIterator = info
        ' With a struct's this taken by address, member calls in the body act on the copy held in
        ' the field.
        If thisField IsNot Nothing Then _il.SetThisField(DirectCast(OnInstance(self, thisField), FieldInfo), t.IsValueType)
        Dim dispatch As Label = _il.DefineLabel()
        Dim start As Label = _il.DefineLabel()
        info.EndLabel = _il.DefineLabel()
        info.ReturnTrue = _il.DefineLabel()
        ' The writer's BeginIterator branches to dispatch, which is written last by EndIterator,
        ' after every resume point is known.
        _il.BeginIterator(tb, self, arguments, info.State, suspending, dispatch)
        _il.MarkLabel(start)
        ' Start is reached only from state 0, so this setup runs once, on the first MoveNext.
        BoxParameters(m)
        EmitStatement(m.Body)
        _il.MarkLabel(info.EndLabel)
        ' Falling off the end, yield break and return all set the state to -1, so later calls to
        ' MoveNext and Dispose do nothing more.
        _il.MarkLabel(_returnLabel)
        _il.EmitSelf()
        _il.Emit(OpCodes.Ldc_I4_M1)
        _il.Emit(OpCodes.Stfld, info.State)
        _il.Emit(OpCodes.Ldc_I4_0)
        _il.Emit(OpCodes.Ret)
        ' Reached from each yield return after the state has been set to the yield's number.
        _il.MarkLabel(info.ReturnTrue)
        _il.Emit(OpCodes.Ldc_I4_1)
        _il.Emit(OpCodes.Ret)
        _il.EndIterator(dispatch, start)
        _emitIterator = Nothing
        ListMethodEnd()

        ' Current, Reset, Dispose and GetEnumerator.
        Dim mb As MethodBuilder = Nothing
        Dim il As ILGenerator = Implement(tb, "get_Current", element, Nothing, mb)
        il.Emit(OpCodes.Ldarg_0)
        il.Emit(OpCodes.Ldfld, info.Current)
        il.Emit(OpCodes.Ret)
        il = Implement(tb, "System.Collections.IEnumerator.get_Current", GetType(Object), GetType(IEnumerator).GetMethod("get_Current"), mb)
        il.Emit(OpCodes.Ldarg_0)
        il.Emit(OpCodes.Ldfld, info.Current)
        ' The element is boxed only for a value type; a reference type already fits Object.
        If info.ElementType.IsValueType Then il.Emit(OpCodes.Box, element)
        il.Emit(OpCodes.Ret)
        il = Implement(tb, "Reset", GetType(Void), GetType(IEnumerator).GetMethod("Reset"), mb)
        il.Emit(OpCodes.Newobj, GetType(NotSupportedException).GetConstructor(Type.EmptyTypes))
        il.Emit(OpCodes.Throw)
        ' Dispose: a suspended iterator is resumed to leave through its finally blocks.
        il = Implement(tb, "Dispose", GetType(Void), GetType(IDisposable).GetMethod("Dispose"), mb)
        Dim done As Label = il.DefineLabel()
        il.Emit(OpCodes.Ldarg_0)
        il.Emit(OpCodes.Ldfld, info.State)
        il.Emit(OpCodes.Ldc_I4_0)
        ' With state 0 (never started) or -1 (running or finished) there is nothing to resume. For
        ' example, after a second yield return the state is 2: Dispose resumes there, the resume
        ' point sees Disposing and jumps to EndLabel, and the finally blocks on the way run,
        ' because BeginIterator reset suspending. The return value of MoveNext is discarded.
        il.Emit(OpCodes.Ble, done)
        il.Emit(OpCodes.Ldarg_0)
        il.Emit(OpCodes.Ldc_I4_1)
        il.Emit(OpCodes.Stfld, info.Disposing)
        il.Emit(OpCodes.Ldarg_0)
        il.Emit(OpCodes.Call, DirectCast(OnInstance(self, moveNext), MethodInfo))
        il.Emit(OpCodes.Pop)
        il.MarkLabel(done)
        il.Emit(OpCodes.Ldarg_0)
        il.Emit(OpCodes.Ldc_I4_M1)
        il.Emit(OpCodes.Stfld, info.State)
        il.Emit(OpCodes.Ret)
        If info.IsEnumerable Then
            ' Each GetEnumerator: a copy of the object as the method made it.
            il = Implement(tb, "GetEnumerator", enumeratorT, Nothing, mb)
            Dim generic As MethodBuilder = mb
            il.Emit(OpCodes.Ldarg_0)
            ' MemberwiseClone copies every field, the state included, so a copy made before any
            ' MoveNext starts from state 0 with the same arguments and this.
            il.Emit(OpCodes.Call, GetType(Object).GetMethod("MemberwiseClone", BindingFlags.Instance Or BindingFlags.NonPublic))
            il.Emit(OpCodes.Castclass, self)
            il.Emit(OpCodes.Ret)
            il = Implement(tb, "System.Collections.IEnumerable.GetEnumerator", GetType(IEnumerator), GetType(IEnumerable).GetMethod("GetEnumerator"), mb)
            il.Emit(OpCodes.Ldarg_0)
            ' The non-generic GetEnumerator delegates to the generic one, named on self for a
            ' generic class.
            il.Emit(OpCodes.Call, DirectCast(OnInstance(self, generic), MethodInfo))
            il.Emit(OpCodes.Ret)
        End If
        ' Restores the map that was in place before this class, so the next member is typed in its
        ' own context.
        _typeMap = outerMap
    End Sub

    ''' <summary>Hook of EmitStatement: yield return stores the value and returns true, to resume right after; yield break ends the iteration.</summary>
    Private Sub EmitYield(ByVal s As IStatement)
        Dim info As IteratorInfo = _emitIterator
        If TypeOf s Is YieldBreakStatement Then
            ' Yield break leaves through EndLabel, which sets the state to -1 and returns false.
            Jump(info.EndLabel, 0)
            Return
        End If
        ' Self is pushed before the value so that stfld finds the object under it.
        _il.EmitSelf()
        EmitExpr(DirectCast(s, YieldReturnStatement).Expression)
        _il.Emit(OpCodes.Stfld, info.Current)
        Dim state As Integer = _il.NextState()
        _il.EmitSelf()
        _il.Emit(OpCodes.Ldc_I4, state)
        _il.Emit(OpCodes.Stfld, info.State)
        _il.EmitSelf()
        _il.Emit(OpCodes.Ldc_I4_1)
        ' While suspending is true, every finally block left on the way to ReturnTrue skips its
        ' body; the next MoveNext resets it.
        _il.Emit(OpCodes.Stfld, _il.SuspendingField)
        Jump(info.ReturnTrue, 0)
        ' The next MoveNext whose state equals this number jumps here, through the dispatches of
        ' any enclosing try blocks.
        _il.MarkResumePoint(state, _il.DefineLabel())
        Dim go As Label = _il.DefineLabel()
        _il.EmitSelf()
        _il.Emit(OpCodes.Ldfld, info.Disposing)
        ' When Dispose has resumed the iterator, it leaves at once through EndLabel instead of
        ' running more of the body.
        _il.Emit(OpCodes.Brfalse, go)
        Jump(info.EndLabel, 0)
        _il.MarkLabel(go)
    End Sub

    ''' <summary>Hook at the end of EmitAll: the generated iterator classes, once their enclosing types exist.</summary>
    Private Sub CreateIteratorTypes()
        ' The enclosing types are created first, as a nested type needs its outer type to exist
        ' before CreateType succeeds.
        For Each tb As TypeBuilder In _iteratorTypes
            tb.CreateType()
        Next
    End Sub
#End Region
End Class

End Namespace
