' Turns statement trees into IL on the shared generator _il, with EmitStatement choosing by
' statement kind and recursing into nested statements. Each loop and switch stores three things in
' _targets, keyed by its statement node: its break target, its continue target (for a switch, its
' case-label dictionary) and the try depth at its start. Break, continue and goto case look these
' up later and choose br or leave by comparing depths. BeginTry and EndTry must bracket every
' exception block so that _emitTryDepth matches the nesting of protected regions. _currentSwitch
' names the innermost switch while its sections are emitted.
Imports System.Reflection
Imports System.Reflection.Emit
Imports Microsoft.Modeling.Languages.Statements
Imports Microsoft.Modeling.Languages.Expressions
Imports Microsoft.Modeling.CSharp

Namespace Modeling.Languages

' Code generation of statements.
Partial Public Class LanguageCompiler
    ''' <summary>
    ''' Number of exception blocks open around the IL being emitted; BeginTry raises it and EndTry
    ''' lowers it.
    ''' </summary>
    Private _emitTryDepth As Integer
    ''' <summary>Per loop or switch: its break label, continue label and try depth.</summary>
    Private _targets As New Dictionary(Of Object, Object())

    ''' <summary>
    ''' Declares the IL local for a symbol on first use and caches it in the symbol, so every later
    ''' load or store of the same variable uses the same slot.
    ''' </summary>
    Private Function LocalSlot(ByVal l As LocalSymbol) As LocalBuilder
        If l.Slot Is Nothing Then l.Slot = _il.DeclareLocal(ClrType(l.Type))
        Return DirectCast(l.Slot, LocalBuilder)
    End Function

    ''' <summary>A jump to a label outside the current try blocks (leave) or inside them (br).</summary>
    Private Sub Jump(ByVal target As Label, ByVal depth As Integer)
        ' A plain branch may not leave a protected region, so when more try blocks are open now
        ' than when the target was registered, leave is used instead. Example: a break inside one
        ' try of a loop begun at depth 0 compares 1 > 0 and emits leave.
        _il.Emit(If(_emitTryDepth > depth, OpCodes.Leave, OpCodes.Br), target)
    End Sub

    Private Sub EmitStatement(ByVal s As IStatement)
        If s Is Nothing Then Return
        If TypeOf s Is Block Then
            Dim b As Block = DirectCast(s, Block)
            If b.Statements IsNot Nothing Then
                For Each st As IStatement In b.Statements
                    EmitStatement(st)
                Next
            End If
        ElseIf TypeOf s Is LocalVariableDeclaration Then
            For Each v As LocalVariableDeclarator In DirectCast(s, LocalVariableDeclaration).Declarators
                Dim l As LocalSymbol = DirectCast(_info(v), LocalSymbol)
                ' Variables captured by an anonymous function are declared and initialized by
                ' EmitCapturedDeclarator, which returns True when it has done so; they get no
                ' ordinary slot here.
                If EmitCapturedDeclarator(l, v.Initializer) Then Continue For
                ' A declarator without an initializer still gets its slot, but nothing is stored
                ' in it.
                Dim slot As LocalBuilder = LocalSlot(l)
                If v.Initializer IsNot Nothing Then
                    EmitInitializer(v.Initializer, l.Type)
                    _il.Emit(OpCodes.Stloc, slot)
                End If
            Next
        ElseIf TypeOf s Is ExpressionStatement Then
            EmitDiscard(DirectCast(s, ExpressionStatement).Expression)
        ElseIf TypeOf s Is IfStatement Then
            Dim i As IfStatement = DirectCast(s, IfStatement)
            Dim elseLabel As Label = _il.DefineLabel()
            Dim endLabel As Label = _il.DefineLabel()
            EmitExpr(i.Condition)
            _il.Emit(OpCodes.Brfalse, elseLabel)
            EmitStatement(i.ThenStatement)
            ' With no else part no jump is needed, and elseLabel and endLabel are then marked at
            ' the same point.
            If i.ElseStatement IsNot Nothing Then _il.Emit(OpCodes.Br, endLabel)
            _il.MarkLabel(elseLabel)
            EmitStatement(i.ElseStatement)
            _il.MarkLabel(endLabel)
        ElseIf TypeOf s Is WhileStatement Then
            Dim w As WhileStatement = DirectCast(s, WhileStatement)
            EmitLoop(s, Nothing, Condition(w.Condition), Nothing, w.Body, False)
        ElseIf TypeOf s Is DoStatement Then
            Dim d As DoStatement = DirectCast(s, DoStatement)
            EmitLoop(s, Nothing, Condition(d.Condition), Nothing, d.Body, True)
        ElseIf TypeOf s Is ForStatement Then
            Dim f As ForStatement = DirectCast(s, ForStatement)
            ' The for initializer is either a declaration statement or a list of expressions whose
            ' values are discarded.
            If TypeOf f.Initializer Is IStatement Then
                EmitStatement(DirectCast(f.Initializer, IStatement))
            ElseIf TypeOf f.Initializer Is IList Then
                For Each e As IExpression In DirectCast(f.Initializer, IList)
                    EmitDiscard(e)
                Next
            End If
            ' The iterators run at EmitLoop's continue label, so a continue in the body still
            ' advances the loop.
            EmitLoop(s, Nothing, Condition(f.Condition), Sub()
                                                               If f.Iterators IsNot Nothing Then
                                                                   For Each e As IExpression In f.Iterators
                                                                       EmitDiscard(e)
                                                                   Next
                                                               End If
                                                           End Sub, f.Body, False)
        ElseIf TypeOf s Is ForeachStatement Then
            EmitForeach(DirectCast(s, ForeachStatement))
        ElseIf TypeOf s Is SwitchStatement Then
            EmitSwitch(DirectCast(s, SwitchStatement))
        ElseIf TypeOf s Is BreakStatement OrElse TypeOf s Is ContinueStatement Then
            ' _info maps the statement to its FlowTarget, whose node keys the entry stored by
            ' EmitLoop or EmitSwitch: element 0 is the break label, 1 the continue label, 2 the
            ' try depth at the loop's start.
            Dim target As Object() = _targets(DirectCast(_info(s), FlowTarget).Node)
            Jump(DirectCast(If(TypeOf s Is BreakStatement, target(0), target(1)), Label), CInt(target(2)))
        ElseIf TypeOf s Is GotoCaseStatement Then
            Dim g As GotoCaseStatement = DirectCast(s, GotoCaseStatement)
            Dim target As Object() = _targets(_currentSwitch)
            Dim labels As Dictionary(Of Object, Label) = DirectCast(target(1), Dictionary(Of Object, Label))
            ' A goto default uses the labels dictionary itself as its key, because EmitSwitch
            ' registered the default section under that key; otherwise the case constant is
            ' converted to the switch expression's type. A Nothing constant also falls back to the
            ' dictionary key, since a Dictionary cannot hold a Nothing key.
            Dim key As Object = If(g.Expression Is Nothing, labels, ConstantOf(g.Expression, ResultOf(DirectCast(_currentSwitch, SwitchStatement).Expression)))
            Jump(labels(If(key, labels)), CInt(target(2)))
        ElseIf TypeOf s Is ReturnStatement Then
            Dim r As ReturnStatement = DirectCast(s, ReturnStatement)
            If r.Expression IsNot Nothing Then EmitExpr(r.Expression)
            ' Ret cannot appear inside a protected region, so within a try the value is stored in
            ' the method's return local and control leaves to the return label.
            If _emitTryDepth > 0 Then
                If r.Expression IsNot Nothing Then _il.Emit(OpCodes.Stloc, _returnLocal)
                _il.Emit(OpCodes.Leave, _returnLabel)
            Else
                _il.Emit(OpCodes.Ret)
            End If
        ElseIf TypeOf s Is ThrowStatement Then
            Dim e As IExpression = DirectCast(s, ThrowStatement).Expression
            If e Is Nothing Then
                ' A throw with no operand rethrows the exception currently being handled.
                _il.Emit(OpCodes.Rethrow)
            Else
                EmitExpr(e)
                _il.Emit(OpCodes.Throw)
            End If
        ElseIf TypeOf s Is TryStatement Then
            EmitTry(DirectCast(s, TryStatement))
        ElseIf TypeOf s Is OverflowControlStatement Then
            ' The checked or unchecked wrapper emits nothing of its own here; only its body is
            ' emitted.
            EmitStatement(DirectCast(s, OverflowControlStatement).Body)
        ElseIf TypeOf s Is LockStatement Then
            Dim l As LockStatement = DirectCast(s, LockStatement)
            ' The locked object is kept in its own local so that Monitor.Exit in the finally block
            ' gets the same reference passed to Enter, without evaluating the expression again.
            Dim tmp As LocalBuilder = _il.DeclareLocal(GetType(Object))
            EmitExpr(l.Expression)
            _il.Emit(OpCodes.Dup)
            _il.Emit(OpCodes.Stloc, tmp)
            ' Enter is called before the try opens, so the finally block runs only after the lock
            ' has been taken.
            _il.Emit(OpCodes.Call, GetType(Threading.Monitor).GetMethod("Enter", New Type() {GetType(Object)}))
            BeginTry()
            EmitStatement(l.Body)
            _il.BeginFinallyBlock()
            _il.Emit(OpCodes.Ldloc, tmp)
            _il.Emit(OpCodes.Call, GetType(Threading.Monitor).GetMethod("Exit", New Type() {GetType(Object)}))
            EndTry()
        ElseIf TypeOf s Is UsingStatement Then
            EmitUsing(DirectCast(s, UsingStatement))
        ElseIf TypeOf s Is YieldReturnStatement OrElse TypeOf s Is YieldBreakStatement Then
            EmitYield(s)
        Else
            ' Every statement kind not handled above goes to EmitStatement20.
            EmitStatement20(s)
        End If
    End Sub

    Private Sub BeginTry()
        _il.BeginExceptionBlock()
        ' Must be paired with EndTry, because Jump and the return path compare against this count.
        _emitTryDepth += 1
    End Sub

    Private Sub EndTry()
        _il.EndExceptionBlock()
        _emitTryDepth -= 1
    End Sub

    Private Function Condition(ByVal e As IExpression) As Action
        ' Nothing means there is no test, and EmitLoop then loops unconditionally.
        If e Is Nothing Then Return Nothing
        Return Sub() EmitExpr(e)
    End Function

    ''' <summary>
    ''' A loop: <paramref name="before"/> and the body, then (the continue label) the iterators, then
    ''' the condition that jumps back (none: forever); a do-loop enters at the body, others at the test.
    ''' </summary>
    Private Sub EmitLoop(ByVal s As IStatement, ByVal before As Action, ByVal condition As Action, ByVal iterators As Action, ByVal body As IStatement, ByVal enterAtBody As Boolean)
        Dim bodyLabel As Label = _il.DefineLabel()
        Dim continueLabel As Label = _il.DefineLabel()
        Dim testLabel As Label = _il.DefineLabel()
        Dim breakLabel As Label = _il.DefineLabel()
        ' The labels are registered before the body is emitted so that a break or continue inside
        ' the body can find them.
        _targets(s) = New Object() {breakLabel, continueLabel, _emitTryDepth}
        ' While and for loops enter at the test, which sits after the body in the IL and branches
        ' back to it. Trace for a while loop: br test; body: before, body; continue: iterators;
        ' test: condition, brtrue body; break.
        If Not enterAtBody Then _il.Emit(OpCodes.Br, testLabel)
        _il.MarkLabel(bodyLabel)
        ' before runs ahead of the body on each pass, which is where foreach loads the current
        ' element.
        If before IsNot Nothing Then before()
        EmitStatement(body)
        _il.MarkLabel(continueLabel)
        If iterators IsNot Nothing Then iterators()
        _il.MarkLabel(testLabel)
        ' A missing condition, as in for (;;), jumps back unconditionally, so only a break leaves
        ' the loop.
        If condition Is Nothing Then
            _il.Emit(OpCodes.Br, bodyLabel)
        Else
            condition()
            _il.Emit(OpCodes.Brtrue, bodyLabel)
        End If
        _il.MarkLabel(breakLabel)
    End Sub

    Private Sub EmitForeach(ByVal f As ForeachStatement)
        Dim info As ForeachInfo = DirectCast(_info(f), ForeachInfo)
        DeclareCaptured(info.Variable)
        Dim ct As Type = ResultOf(f.Collection)
        ' One-dimensional arrays are walked by index rather than with an enumerator.
        If ct.IsArray AndAlso ct.GetArrayRank() = 1 Then
            Dim arr As LocalBuilder = _il.DeclareLocal(ClrType(ct))
            Dim index As LocalBuilder = _il.DeclareLocal(GetType(Integer))
            EmitExpr(f.Collection)
            _il.Emit(OpCodes.Stloc, arr)
            ' The index starts at 0 before the loop.
            _il.Emit(OpCodes.Ldc_I4_0)
            _il.Emit(OpCodes.Stloc, index)
            EmitLoop(f, Sub()
                            _il.Emit(OpCodes.Ldloc, arr)
                            _il.Emit(OpCodes.Ldloc, index)
                            _il.Emit(OpCodes.Ldelem, ClrType(info.ElementType))
                            EmitConvert(info.ElementType, info.Variable.Type, False)
                            StoreLocal(info.Variable, False)
                        End Sub, Sub()
                                     ' The test is index < length: ldlen gives a native unsigned
                                     ' size, which is converted to int before clt. With a
                                     ' 3-element array the body runs for index 0, 1 and 2, and
                                     ' index 3 ends the loop.
                                     _il.Emit(OpCodes.Ldloc, index)
                                     _il.Emit(OpCodes.Ldloc, arr)
                                     _il.Emit(OpCodes.Ldlen)
                                     _il.Emit(OpCodes.Conv_I4)
                                     _il.Emit(OpCodes.Clt)
                                 End Sub, Sub()
                                              _il.Emit(OpCodes.Ldloc, index)
                                              _il.Emit(OpCodes.Ldc_I4_1)
                                              _il.Emit(OpCodes.Add)
                                              _il.Emit(OpCodes.Stloc, index)
                                          End Sub, f.Body, False)
            Return
        End If
        Dim enumeratorType As Type
        Dim getEnumerator As MethodBase, moveNext As MethodBase, current As MethodBase
        ' Arrays of higher rank use the non-generic IEnumerable; other collections use the
        ' GetEnumerator, MoveNext and Current recorded in the ForeachInfo.
        If ct.IsArray Then
            enumeratorType = GetType(IEnumerator)
            getEnumerator = GetType(IEnumerable).GetMethod("GetEnumerator")
            moveNext = GetType(IEnumerator).GetMethod("MoveNext")
            current = GetType(IEnumerator).GetProperty("Current").GetGetMethod()
        Else
            enumeratorType = info.GetEnumerator.ReturnType
            getEnumerator = ClrMethod(info.GetEnumerator)
            moveNext = ClrMethod(info.MoveNext)
            current = ClrMethod(info.Current)
        End If
        Dim e As LocalBuilder = _il.DeclareLocal(ClrType(enumeratorType))
        EmitExpr(f.Collection)
        Dim owner As Type = If(ct.IsArray, GetType(IEnumerable), info.GetEnumerator.DeclaringType)
        ' A struct collection whose GetEnumerator is declared on another type is boxed before the
        ' virtual call. One that declares GetEnumerator itself is stored to a temporary and called
        ' directly through its address.
        If ct.IsValueType AndAlso owner IsNot ct Then
            _il.Emit(OpCodes.Box, ClrType(ct))
        ElseIf ct.IsValueType Then
            Dim tmp As LocalBuilder = _il.DeclareLocal(ClrType(ct))
            _il.Emit(OpCodes.Stloc, tmp)
            _il.Emit(OpCodes.Ldloca, tmp)
        End If
        _il.Emit(If(ct.IsValueType AndAlso owner Is ct, OpCodes.Call, OpCodes.Callvirt), getEnumerator)
        _il.Emit(OpCodes.Stloc, e)
        ' Dispose codes: 0 means no disposal and no try block; 2 means dispose only if the
        ' enumerator turns out to be IDisposable at run time, which arrays always use; any other
        ' nonzero value disposes directly.
        Dim dispose As Integer = If(ct.IsArray, 2, info.Dispose)
        If dispose <> 0 Then BeginTry()
        Dim loadEnumerator As Action = Sub()
                                           ' A struct enumerator is used through its address, so
                                           ' MoveNext advances the stored value rather than a
                                           ' copy.
                                           _il.Emit(If(enumeratorType.IsValueType, OpCodes.Ldloca, OpCodes.Ldloc), e)
                                       End Sub
        EmitLoop(f, Sub()
                        loadEnumerator()
                        _il.Emit(If(enumeratorType.IsValueType, OpCodes.Call, OpCodes.Callvirt), current)
                        ' On the array path Current returns Object, so the element is converted
                        ' from Object rather than from the element type.
                        EmitConvert(If(ct.IsArray, GetType(Object), info.ElementType), info.Variable.Type, False)
                        StoreLocal(info.Variable, False)
                    End Sub, Sub()
                                 loadEnumerator()
                                 _il.Emit(If(enumeratorType.IsValueType, OpCodes.Call, OpCodes.Callvirt), moveNext)
                             End Sub, Nothing, f.Body, False)
        ' The loop sits inside the try, so the enumerator is disposed however the loop ends.
        If dispose <> 0 Then
            _il.BeginFinallyBlock()
            EmitDispose(e, enumeratorType, dispose = 2)
            EndTry()
        End If
    End Sub

    ''' <summary>Disposes the resource in the local: skipped when null; tested for IDisposable first when <paramref name="test"/>.</summary>
    Private Sub EmitDispose(ByVal local As LocalBuilder, ByVal t As Type, ByVal test As Boolean)
        Dim disposeMethod As MethodInfo = GetType(IDisposable).GetMethod("Dispose")
        ' A value-type resource cannot be null, so it is disposed at once by a constrained call on
        ' its address, with no null test.
        If t.IsValueType Then
            _il.Emit(OpCodes.Ldloca, local)
            _il.Emit(OpCodes.Constrained, ClrType(t))
            _il.Emit(OpCodes.Callvirt, disposeMethod)
            Return
        End If
        Dim skip As Label = _il.DefineLabel()
        _il.Emit(OpCodes.Ldloc, local)
        If t.IsGenericParameter Then _il.Emit(OpCodes.Box, ClrType(t)) ' may be a value: tested boxed, disposed by a constrained call
        ' With test set, isinst yields null for a resource that is not IDisposable, so the same
        ' brfalse skips both that case and a null resource.
        If test Then _il.Emit(OpCodes.Isinst, GetType(IDisposable))
        _il.Emit(OpCodes.Brfalse, skip)
        ' Without a test, a type parameter's value is disposed through a constrained call on the
        ' local's address. Otherwise the resource is loaded again, boxed and cast as before, for
        ' the virtual call.
        If t.IsGenericParameter AndAlso Not test Then
            _il.Emit(OpCodes.Ldloca, local)
            _il.Emit(OpCodes.Constrained, ClrType(t))
        Else
            _il.Emit(OpCodes.Ldloc, local)
            If t.IsGenericParameter Then _il.Emit(OpCodes.Box, ClrType(t))
            If test Then _il.Emit(OpCodes.Isinst, GetType(IDisposable))
        End If
        _il.Emit(OpCodes.Callvirt, disposeMethod)
        _il.MarkLabel(skip)
    End Sub

    ''' <summary>
    ''' The innermost switch whose sections are being emitted; goto case statements look up its
    ''' entry in _targets.
    ''' </summary>
    Private _currentSwitch As Object

    Private Sub EmitSwitch(ByVal s As SwitchStatement)
        ' The switch value is evaluated once and kept in a local, and every case comparison
        ' reloads it.
        Dim t As Type = FinalType(DirectCast(s.Expression, Expression))
        Dim value As LocalBuilder = _il.DeclareLocal(ClrType(t))
        EmitExpr(s.Expression)
        _il.Emit(OpCodes.Stloc, value)
        Dim nullable As Type = Nothing, noValue As Label, nullLabel As Object = Nothing
        If CSharpProvider.IsNullable(t) Then
            ' without a value: to case null (or default); else the cases compare the value
            nullable = t
            t = CSharpProvider.NullableUnderlying(t)
            noValue = _il.DefineLabel()
            EmitNullableCall(value, nullable, "get_HasValue")
            _il.Emit(OpCodes.Brfalse, noValue)
            EmitNullableCall(value, nullable, "GetValueOrDefault")
            ' After the HasValue check, the cases compare the underlying value, held in a fresh
            ' local of the underlying type.
            value = _il.DeclareLocal(ClrType(t))
            _il.Emit(OpCodes.Stloc, value)
        End If
        Dim breakLabel As Label = _il.DefineLabel()
        Dim labels As New Dictionary(Of Object, Label)
        Dim sectionLabels As New List(Of Label)
        ' Without a default section, a value that matches no case jumps straight past the switch.
        Dim defaultLabel As Label = breakLabel
        For Each section As SwitchSection In s.Sections
            Dim l As Label = _il.DefineLabel()
            sectionLabels.Add(l)
            For Each label As IExpression In section.Labels
                If label Is Nothing Then
                    defaultLabel = l
                    ' The default section is keyed by the dictionary itself, which is the key goto
                    ' default looks up.
                    labels(labels) = l
                    Continue For
                End If
                Dim v As Object = ConstantOf(label, t)
                labels(If(v, labels)) = l
                ' In a nullable switch, case null is not compared here; the no-value path jumps to
                ' it instead.
                If nullable IsNot Nothing AndAlso v Is Nothing Then
                    nullLabel = l
                    Continue For
                End If
                _il.Emit(OpCodes.Ldloc, value)
                ' Strings compare by content through op_Equality, and a null string case is tested
                ' with brfalse on the value. Other types compare with beq.
                If t Is GetType(String) Then
                    If v Is Nothing Then
                        _il.Emit(OpCodes.Brfalse, l)
                        Continue For
                    End If
                    EmitConstant(v, t)
                    _il.Emit(OpCodes.Call, GetType(String).GetMethod("op_Equality", New Type() {GetType(String), GetType(String)}))
                    _il.Emit(OpCodes.Brtrue, l)
                Else
                    EmitConstant(v, t)
                    _il.Emit(OpCodes.Beq, l)
                End If
            Next
        Next
        ' Reached only when no case matched.
        _il.Emit(OpCodes.Br, defaultLabel)
        If nullable IsNot Nothing Then
            _il.MarkLabel(noValue)
            ' A nullable without a value goes to case null if there is one, and otherwise to the
            ' default (or past the switch).
            _il.Emit(OpCodes.Br, If(nullLabel Is Nothing, defaultLabel, DirectCast(nullLabel, Label)))
        End If
        ' Saved and restored so that, once a nested switch ends, goto case no longer points at it.
        Dim saved As Object = _currentSwitch
        _currentSwitch = s
        ' Element 1 holds the case labels instead of a continue label, and goto case reads it from
        ' there.
        _targets(s) = New Object() {breakLabel, labels, _emitTryDepth}
        ' Sections are emitted in source order, each at its own label; the switch's break label
        ' follows the last one.
        For i As Integer = 0 To s.Sections.Count - 1
            _il.MarkLabel(sectionLabels(i))
            For Each st As IStatement In s.Sections(i).Statements
                EmitStatement(st)
            Next
        Next
        _currentSwitch = saved
        _il.MarkLabel(breakLabel)
    End Sub

    Private Sub EmitTry(ByVal t As TryStatement)
        BeginTry()
        EmitStatement(t.Body)
        If t.CatchClauses IsNot Nothing Then
            ' Specific clauses are emitted first and the general one last, so the catch-all is the
            ' last handler tried.
            Dim clauses As New List(Of CatchClause)
            If t.CatchClauses.SpecificClauses IsNot Nothing Then clauses.AddRange(t.CatchClauses.SpecificClauses)
            If t.CatchClauses.GeneralClause IsNot Nothing Then clauses.Add(t.CatchClauses.GeneralClause)
            For Each c As CatchClause In clauses
                Dim et As Object = Nothing
                _info.TryGetValue(c, et)
                ' A clause with no recorded type catches Object, and so catches every exception.
                _il.BeginCatchBlock(ClrType(If(DirectCast(et, Type), GetType(Object))))
                Dim local As Object = Nothing
                ' The caught exception is on the stack when the handler starts. It is stored in
                ' the clause's variable when _info records one for the clause body, and popped
                ' otherwise.
                If _info.TryGetValue(c.Body, local) Then
                    StoreLocal(DirectCast(local, LocalSymbol), True)
                Else
                    _il.Emit(OpCodes.Pop)
                End If
                EmitStatement(c.Body)
            Next
        End If
        If t.FinallyClause IsNot Nothing Then
            _il.BeginFinallyBlock()
            EmitStatement(t.FinallyClause.Body)
        End If
        ' EndTry closes the whole block, so catch and finally bodies are also emitted at the
        ' raised try depth.
        EndTry()
    End Sub

    Private Sub EmitUsing(ByVal u As UsingStatement)
        Dim resources As New List(Of KeyValuePair(Of LocalBuilder, Type))
        If TypeOf u.Resource Is LocalVariableDeclaration Then
            ' The declaration itself stores each initial value; its locals are then collected for
            ' disposal.
            EmitStatement(DirectCast(u.Resource, IStatement))
            For Each v As LocalVariableDeclarator In DirectCast(u.Resource, LocalVariableDeclaration).Declarators
                Dim l As LocalSymbol = DirectCast(_info(v), LocalSymbol)
                Dim slot As LocalBuilder = LocalSlot(l)
                If IsCaptured(l) Then
                    ' a resource captured by an anonymous function lives in its box: disposed from a copy (it is read-only)
                    EmitBoxRef(l)
                    _il.Emit(OpCodes.Ldfld, ClrField(BoxValue(l)))
                    _il.Emit(OpCodes.Stloc, slot)
                End If
                resources.Add(New KeyValuePair(Of LocalBuilder, Type)(slot, l.Type))
            Next
        Else
            Dim e As IExpression = DirectCast(u.Resource, IExpression)
            ' An expression resource is held in a temporary, so the finally block disposes the
            ' value that was evaluated before the body ran.
            Dim tmp As LocalBuilder = _il.DeclareLocal(ClrType(ResultOf(e)))
            EmitExpr(e)
            _il.Emit(OpCodes.Stloc, tmp)
            resources.Add(New KeyValuePair(Of LocalBuilder, Type)(tmp, ResultOf(e)))
        End If
        BeginTry()
        EmitStatement(u.Body)
        _il.BeginFinallyBlock()
        ' Resources are disposed in reverse order of declaration, the last one acquired first;
        ' EmitDispose skips null resources.
        For i As Integer = resources.Count - 1 To 0 Step -1
            EmitDispose(resources(i).Key, resources(i).Value, False)
        Next
        EndTry()
    End Sub
End Class

End Namespace
