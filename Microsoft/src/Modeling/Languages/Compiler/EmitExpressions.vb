' Compiles expression nodes to IL through the shared generator _il. EmitExpr is the entry point:
' it emits a value and converts it to the type the context uses. EmitValue dispatches on the node
' kind to the call, operator, array and delegate emitters. Assignable places go through an LValue.
' PrepareLValue pushes what the place needs first, and EmitLoad or EmitStore consume it in the
' same shape. A compound update stores that prefix in temporaries so PushPrefix can replay it once
' for the load and once for the store.
Imports System.Reflection
Imports System.Reflection.Emit
Imports Microsoft.Modeling.Languages.Expressions
Imports Microsoft.Modeling.CSharp

Namespace Modeling.Languages

''' <summary>
''' A place a value is stored: what it is, and the values (receiver, array, indexes) pushed before
''' it is loaded or stored; kept in temporaries when the place is used twice.
''' </summary>
Friend Class LValue
    ''' <summary>
    ''' The expression that names the place; EmitLoad and EmitStore choose the IL by its kind and
    ''' its Symbol.
    ''' </summary>
    Public Target As Expression
    Public Symbol As Object
    ''' <summary>
    ''' The CLR types of the values PrepareLValue pushed, in push order. They give the type of each
    ''' temporary when the prefix must be reloaded.
    ''' </summary>
    Public Prefix As New List(Of Type)
    ''' <summary>
    ''' Set only when the place is used twice and Prefix is not empty. The locals are kept in the
    ''' same order as Prefix, so reloading them in list order rebuilds the stack exactly.
    ''' </summary>
    Public Temps As List(Of LocalBuilder)
    Public Arguments As List(Of IExpression)
End Class

' Code generation of expressions.
Partial Public Class LanguageCompiler

    ''' <summary>
    ''' A node counts as checked only if it is a key of _checkedNodes. The stored value is ignored.
    ''' </summary>
    Private Function IsChecked(ByVal node As Object) As Boolean
        Return _checkedNodes.ContainsKey(node)
    End Function

    ''' <summary>
    ''' The type the value ends up as: the conversion target when the node has one, otherwise its
    ''' natural type.
    ''' </summary>
    Private Shared Function FinalType(ByVal x As Expression) As Type
        Return If(x.ConvertedType, x.ResultType)
    End Function

    ''' <summary>Pushes the value of the expression, converted to the type it is used as.</summary>
    Private Sub EmitExpr(ByVal e As IExpression)
        ' Every IExpression handled here must be an Expression; otherwise the DirectCast throws.
        Dim x As Expression = DirectCast(e, Expression)
        If x.IsConstant Then
            ' When EmitConstant20 returns True it has emitted the constant itself, and nothing
            ' more is done.
            If EmitConstant20(x) Then Return
            ' A non-null constant used as a reference type, such as 5 passed as Object, is first
            ' emitted in its own type. EmitConvert then turns it into the reference. Other
            ' constants, including null, are emitted directly at their final type.
            If x.ConstantValue IsNot Nothing AndAlso x.ConvertedType IsNot Nothing AndAlso Not x.ConvertedType.IsValueType Then
                EmitConstant(x.ConstantValue, x.ResultType)
                EmitConvert(x.ResultType, x.ConvertedType, False)
            Else
                EmitConstant(x.ConstantValue, FinalType(x))
            End If
            Return
        End If
        ' A method group with no result type is used as a delegate. The method picked for it is
        ' stored in _info under the node.
        If TypeOf x.Symbol Is MethodGroup AndAlso x.ResultType Is Nothing Then
            EmitDelegate(DirectCast(x.Symbol, MethodGroup), DirectCast(_info(x), MethodSymbol), x.ConvertedType)
            Return
        End If
        ' The node is emitted with its value kept, then converted from its natural type to the
        ' type the context needs.
        EmitValue(x, True)
        EmitConvert(x.ResultType, x.ConvertedType, False)
    End Sub

    ''' <summary>An expression statement: its value is not kept.</summary>
    Private Sub EmitDiscard(ByVal e As IExpression)
        Dim x As Expression = DirectCast(e, Expression)
        ' Assignments and unary nodes are told the value is not needed, so they skip the temporary
        ' that would save it. Every other expression is emitted whole, and its result is popped
        ' unless its type is Void.
        If TypeOf x Is Assignment OrElse TypeOf x Is UnaryExpression Then
            EmitValue(x, False)
        Else
            EmitExpr(x)
            If x.ResultType IsNot GetType(Void) Then _il.Emit(OpCodes.Pop)
        End If
    End Sub

    Private Sub EmitValue(ByVal x As Expression, ByVal needValue As Boolean)
        ' A True result from EmitValue20 means that method has emitted the node, so the dispatch
        ' below is skipped.
        If EmitValue20(x, needValue) Then Return
        If TypeOf x Is SimpleName OrElse TypeOf x Is MemberAccess OrElse TypeOf x Is ElementAccess Then
            ' A plain load does not reuse the place, so the prefix stays on the stack and EmitLoad
            ' consumes it directly.
            Dim lv As LValue = PrepareLValue(x, False)
            EmitLoad(lv)
        ElseIf TypeOf x Is ThisAccess Then
            ' In a value type, argument 0 is the address of the struct. Ldobj copies the struct
            ' value out of it.
            _il.Emit(OpCodes.Ldarg_0)
            If _type.IsValueType Then _il.Emit(OpCodes.Ldobj, ClrType(_type))
        ElseIf TypeOf x Is BaseAccess Then
            ' Only the reference is pushed here; the member reached through base chooses how it is
            ' called.
            _il.Emit(OpCodes.Ldarg_0) ' the receiver of base[i]
        ElseIf TypeOf x Is InvocationExpression AndAlso _omittedCalls.Contains(DirectCast(x, InvocationExpression)) Then
            ' a [Conditional] call left out
        ElseIf TypeOf x Is InvocationExpression Then
            Dim i As InvocationExpression = DirectCast(x, InvocationExpression)
            Dim m As MethodSymbol = DirectCast(i.Symbol, MethodSymbol)
            Dim target As Expression = DirectCast(i.Target, Expression)
            ' For a call with explicit type arguments, the inner method expression carries the
            ' method group.
            If TypeOf target Is GenericMethodExpression Then target = DirectCast(DirectCast(target, GenericMethodExpression).Method, Expression)
            Dim g As MethodGroup = TryCast(target.Symbol, MethodGroup)
            Dim extensionArguments As List(Of IExpression) = Nothing
            ' An extension call has its argument list in _extensionCalls, with the receiver
            ' already inside it, so the method is called with no instance.
            If _extensionCalls.TryGetValue(i, extensionArguments) Then
                EmitCall(m, Nothing, extensionArguments, i)
            ElseIf g Is Nothing Then
                EmitCall(m, target, i.Arguments, i)
            Else
                ' A static method called through a group ignores the group's instance, so that
                ' receiver is never evaluated.
                EmitCall(m, If(m.IsStatic, Nothing, g.Instance), i.Arguments, i)
            End If
        ElseIf TypeOf x Is UnaryExpression Then
            EmitUnary(DirectCast(x, UnaryExpression), needValue)
        ElseIf TypeOf x Is BinaryExpression Then
            EmitBinary(DirectCast(x, BinaryExpression))
        ElseIf TypeOf x Is Assignment Then
            EmitAssignment(DirectCast(x, Assignment), needValue)
        ElseIf TypeOf x Is BinaryTypeExpression Then
            Dim b As BinaryTypeExpression = DirectCast(x, BinaryTypeExpression)
            EmitExpr(b.Operand)
            Dim ot As Type = FinalType(DirectCast(b.Operand, Expression))
            ' Isinst needs an object reference, so a value-type or type-parameter operand is boxed
            ' first.
            If ot IsNot Nothing AndAlso (ot.IsValueType OrElse ot.IsGenericParameter) Then _il.Emit(OpCodes.Box, ClrType(ot))
            _il.Emit(OpCodes.Isinst, ClrType(DirectCast(b.Symbol, Type)))
            ' For "is", the result of isinst is compared unsigned with null. A non-null reference
            ' gives 1 and null gives 0.
            If b.Operator = PrimitiveOperator.Is Then
                _il.Emit(OpCodes.Ldnull)
                _il.Emit(OpCodes.Cgt_Un)
            ElseIf CSharpProvider.IsNullable(DirectCast(b.Symbol, Type)) Then
                _il.Emit(OpCodes.Unbox_Any, ClrType(DirectCast(b.Symbol, Type)))
            End If
        ElseIf TypeOf x Is ConditionalExpression Then
            Dim c As ConditionalExpression = DirectCast(x, ConditionalExpression)
            Dim elseLabel As Label = _il.DefineLabel()
            Dim endLabel As Label = _il.DefineLabel()
            EmitExpr(c.Condition)
            ' Only the chosen branch is evaluated. Both branches leave one value, so the stack has
            ' the same depth at endLabel.
            _il.Emit(OpCodes.Brfalse, elseLabel)
            EmitExpr(c.WhenTrue)
            _il.Emit(OpCodes.Br, endLabel)
            _il.MarkLabel(elseLabel)
            EmitExpr(c.WhenFalse)
            _il.MarkLabel(endLabel)
        ElseIf TypeOf x Is CoalesceExpression Then
            Dim c As CoalesceExpression = DirectCast(x, CoalesceExpression)
            Dim endLabel As Label = _il.DefineLabel()
            EmitExpr(c.Left)
            ' The left value is duplicated so the copy can be tested. A non-null left jumps to the
            ' end and stays as the result; a null left is popped and the right side is evaluated
            ' instead.
            _il.Emit(OpCodes.Dup)
            _il.Emit(OpCodes.Brtrue, endLabel)
            _il.Emit(OpCodes.Pop)
            EmitExpr(c.Right)
            _il.MarkLabel(endLabel)
        ElseIf TypeOf x Is CastExpression Then
            Dim c As CastExpression = DirectCast(x, CastExpression)
            EmitExpr(c.Operand)
            ' The operand is converted from its final type to the cast's type, using overflow
            ' checks when the cast node is marked checked.
            EmitConvert(FinalType(DirectCast(c.Operand, Expression)), c.ResultType, IsChecked(c))
        ElseIf TypeOf x Is OverflowControlExpression Then
            ' The checked or unchecked wrapper emits only its operand. Its effect reaches the
            ' inner nodes because each of them looks itself up in _checkedNodes.
            EmitExpr(DirectCast(x, OverflowControlExpression).Operand)
        ElseIf TypeOf x Is TypeofExpression Then
            _il.Emit(OpCodes.Ldtoken, ClrType(DirectCast(x.Symbol, Type)))
            ' Ldtoken pushes a runtime type handle, and Type.GetTypeFromHandle turns it into the
            ' Type object.
            _il.Emit(OpCodes.Call, GetType(Type).GetMethod("GetTypeFromHandle"))
        ElseIf TypeOf x Is DefaultValueExpression Then
            EmitDefault(x.ResultType)
        ElseIf TypeOf x Is ClosureExpression Then
            EmitClosure(DirectCast(x, ClosureExpression))
        ElseIf TypeOf x Is AnonymousObjectCreationExpression Then
            EmitAnonymousObject(DirectCast(x, AnonymousObjectCreationExpression))
        ElseIf TypeOf x Is AllocExpression AndAlso DirectCast(x, AllocExpression).Initializer IsNot Nothing Then
            EmitInitializedAlloc(DirectCast(x, AllocExpression))
        ElseIf TypeOf x Is AllocExpression Then
            Dim a As AllocExpression = DirectCast(x, AllocExpression)
            ' Creating a delegate from a single argument emits only that argument. Its conversion
            ' to the delegate type is expected to produce the delegate.
            If a.ResultType.BaseType Is GetType(MulticastDelegate) Then
                EmitExpr(a.Arguments(0))
            ElseIf a.Symbol Is Nothing Then
                ' A creation with no constructor symbol yields the type's zero-initialized
                ' default, as for a struct with no arguments.
                EmitDefault(a.ResultType)
            Else
                Dim ctor As MethodSymbol = DirectCast(a.Symbol, MethodSymbol)
                EmitArguments(ctor, a.Arguments, a)
                _il.Emit(OpCodes.Newobj, ClrMethod(ctor))
            End If
        ElseIf TypeOf x Is ArrayCreationExpression Then
            Dim a As ArrayCreationExpression = DirectCast(x, ArrayCreationExpression)
            ' The array is created from explicit sizes when there are any, otherwise from the
            ' shape of the initializer.
            EmitNewArray(a.ResultType, a.Sizes, a.Initializer)
        End If
    End Sub

    Private Sub EmitDefault(ByVal t As Type)
        ' Reference types default to null. A value type or type parameter gets a new local cleared
        ' by initobj and then loaded. Each call declares its own local.
        If Not t.IsValueType AndAlso Not t.IsGenericParameter Then
            _il.Emit(OpCodes.Ldnull)
            Return
        End If
        Dim tmp As LocalBuilder = _il.DeclareLocal(ClrType(t))
        _il.Emit(OpCodes.Ldloca, tmp)
        _il.Emit(OpCodes.Initobj, ClrType(t))
        _il.Emit(OpCodes.Ldloc, tmp)
    End Sub

    ''' <summary>A delegate for the method of the group: its target (or null) and the method's address.</summary>
    Private Sub EmitDelegate(ByVal g As MethodGroup, ByVal m As MethodSymbol, ByVal delegateType As Type)
        ' A static method's delegate normally has a null target. An extension group instead passes
        ' its receiver as the target.
        If m.IsStatic Then
            If IsExtensionGroup(g) Then EmitExpr(g.Instance) Else _il.Emit(OpCodes.Ldnull) ' an extension method's delegate is closed over the receiver
            _il.Emit(OpCodes.Ldftn, ClrMethod(m))
        Else
            ' With no explicit instance, or through base, the delegate targets this. In a struct,
            ' the value is copied from argument 0 and boxed, because a delegate target must be an
            ' object.
            If g.Instance Is Nothing OrElse TypeOf g.Instance Is BaseAccess Then
                _il.Emit(OpCodes.Ldarg_0)
                If _type.IsValueType Then
                    _il.Emit(OpCodes.Ldobj, ClrType(_type))
                    _il.Emit(OpCodes.Box, ClrType(_type))
                End If
            Else
                EmitExpr(g.Instance)
                Dim it As Type = FinalType(DirectCast(g.Instance, Expression))
                ' A value-type or type-parameter receiver is boxed so the delegate holds an object
                ' reference.
                If it.IsValueType OrElse it.IsGenericParameter Then _il.Emit(OpCodes.Box, ClrType(it))
            End If
            ' A virtual method resolves through the target object, so the target is duplicated:
            ' ldvirtftn consumes one copy and the other stays as the constructor's first argument.
            ' Through base, ldftn takes the base implementation directly so the override is
            ' bypassed.
            If m.IsVirtual AndAlso Not TypeOf g.Instance Is BaseAccess Then
                _il.Emit(OpCodes.Dup)
                _il.Emit(OpCodes.Ldvirtftn, ClrMethod(m))
            Else
                _il.Emit(OpCodes.Ldftn, ClrMethod(If(TypeOf g.Instance Is BaseAccess, BaseImplementation(m, _type.BaseType), m)))
            End If
        End If
        ' The delegate is built from the first constructor LookupConstructors returns, called with
        ' the target and the function pointer now on the stack.
        Dim ctor As MethodSymbol = LookupConstructors(delegateType)(0)
        _il.Emit(OpCodes.Newobj, ClrMethod(ctor))
    End Sub

    ''' <summary>Pushes the arguments of a call: by value, by address for ref/out, or collected into the params array.</summary>
    Private Sub EmitArguments(ByVal m As MethodSymbol, ByVal args As List(Of IExpression), ByVal callNode As Object)
        ' A missing argument list is treated as empty.
        If args Is Nothing Then args = New List(Of IExpression)
        Dim n As Integer = m.ParameterTypes.Length
        Dim expanded As Boolean = callNode IsNot Nothing AndAlso _expandedCalls.ContainsKey(callNode)
        ' In an expanded params call, the last parameter is the array, so only the first n-1
        ' arguments are passed as they are. Example: for M(Integer, params Object()) called as
        ' M(1, a, b), n = 2, so fixedCount = 1, and a and b go into a new array of length 2.
        Dim fixedCount As Integer = If(expanded, n - 1, args.Count)
        For i As Integer = 0 To fixedCount - 1
            ' A ref or out argument is passed as the address of its variable, not its value.
            If TypeOf args(i) Is VariableReference Then
                EmitAddress(DirectCast(DirectCast(args(i), VariableReference).Variable, Expression))
            Else
                EmitExpr(args(i))
            End If
        Next
        If expanded Then
            Dim elementType As Type = m.ParameterTypes(n - 1).GetElementType()
            ' The array length is the number of trailing arguments. Each element is stored with
            ' the array duplicated, so the array stays on the stack as the last argument.
            _il.Emit(OpCodes.Ldc_I4, args.Count - fixedCount)
            _il.Emit(OpCodes.Newarr, ClrType(elementType))
            For i As Integer = fixedCount To args.Count - 1
                _il.Emit(OpCodes.Dup)
                _il.Emit(OpCodes.Ldc_I4, i - fixedCount)
                EmitExpr(args(i))
                _il.Emit(OpCodes.Stelem, ClrType(elementType))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Calls the method: its receiver (this, an instance, or the address of a value type whose own
    ''' method is called; a value type calling an inherited method is boxed, or constrained when it is
    ''' virtual), the arguments, then
    ''' call or callvirt (call for static methods, base access and value types).
    ''' </summary>
    Private Sub EmitCall(ByVal m As MethodSymbol, ByVal instance As IExpression, ByVal args As List(Of IExpression), ByVal callNode As Object)
        ' Static methods are always called with call, never callvirt.
        Dim useCall As Boolean = m.IsStatic
        If Not m.IsStatic Then
            Dim receiverType As Type
            If instance Is Nothing Then
                ' With no receiver the call targets this. In a struct, an inherited method needs
                ' an object, so the struct is copied and boxed. Its own methods take the address
                ' held in argument 0.
                receiverType = _type
                _il.Emit(OpCodes.Ldarg_0)
                If _type.IsValueType AndAlso m.DeclaringType IsNot _type Then
                    _il.Emit(OpCodes.Ldobj, ClrType(_type))
                    _il.Emit(OpCodes.Box, ClrType(_type))
                End If
            ElseIf TypeOf instance Is BaseAccess Then
                receiverType = Nothing
                _il.Emit(OpCodes.Ldarg_0)
                ' A base call must not dispatch virtually. The method is replaced by the base
                ' type's implementation and called with call.
                useCall = True
                m = BaseImplementation(m, _type.BaseType)
            Else
                receiverType = FinalType(DirectCast(instance, Expression))
                ' A value type calling an inherited virtual method (n.ToString() on a null int? too) is constrained, not boxed.
                If receiverType.IsGenericParameter OrElse receiverType.IsValueType AndAlso m.IsVirtual AndAlso m.DeclaringType IsNot receiverType Then
                    EmitAddress(DirectCast(instance, Expression))
                    EmitArguments(m, args, callNode)
                    _il.Emit(OpCodes.Constrained, ClrType(receiverType))
                    _il.Emit(OpCodes.Callvirt, ClrMethod(m))
                    Return
                ElseIf receiverType.IsValueType AndAlso m.DeclaringType Is receiverType Then
                    EmitAddress(DirectCast(instance, Expression))
                Else
                    EmitExpr(instance)
                    ' Any other value-type receiver is boxed. A reference receiver is pushed as it
                    ' is.
                    If receiverType.IsValueType Then _il.Emit(OpCodes.Box, ClrType(receiverType))
                End If
            End If
            ' A struct's own methods are called with call, since the exact method is already
            ' known.
            If receiverType IsNot Nothing AndAlso receiverType.IsValueType AndAlso m.DeclaringType Is receiverType Then useCall = True
        End If
        EmitArguments(m, args, callNode)
        _il.Emit(If(useCall, OpCodes.Call, OpCodes.Callvirt), ClrMethod(m))
    End Sub

    ''' <summary>Pushes the address of a variable (a temporary holds a value that is no variable).</summary>
    Private Sub EmitAddress(ByVal x As Expression)
        ' When CapturedAddress returns True it has already pushed the address.
        If CapturedAddress(x) Then Return
        Dim s As Object = x.Symbol
        If IsPointerPlace(x) Then
            EmitPointerAddress(x)
        ElseIf TypeOf s Is LocalSymbol AndAlso Not DirectCast(s, LocalSymbol).IsConstant Then
            _il.Emit(OpCodes.Ldloca, LocalSlot(DirectCast(s, LocalSymbol)))
        ElseIf TypeOf s Is ParameterSymbol Then
            Dim p As ParameterSymbol = DirectCast(s, ParameterSymbol)
            ' A ref or out parameter already holds an address, so ldarg pushes it. A by-value
            ' parameter needs ldarga.
            _il.EmitArgument(If(p.Mode <> VariableProperty.None, OpCodes.Ldarg, OpCodes.Ldarga), p.Index)
        ElseIf TypeOf s Is FieldSymbol AndAlso Not DirectCast(s, FieldSymbol).IsConstant AndAlso Not (DirectCast(s, FieldSymbol).IsReadOnly AndAlso Not (_emitMethod IsNot Nothing AndAlso _emitMethod.IsConstructor)) Then
            Dim f As FieldSymbol = DirectCast(s, FieldSymbol)
            If f.IsStatic Then
                _il.Emit(OpCodes.Ldsflda, ClrField(f))
            Else
                EmitReceiver(x, f.DeclaringType)
                _il.Emit(OpCodes.Ldflda, ClrField(f))
            End If
        ElseIf TypeOf x Is ThisAccess AndAlso _type.IsValueType Then
            _il.Emit(OpCodes.Ldarg_0)
        ElseIf TypeOf x Is ElementAccess AndAlso s Is Nothing AndAlso ResultOf(DirectCast(x, ElementAccess).Target).GetArrayRank() = 1 Then
            Dim a As ElementAccess = DirectCast(x, ElementAccess)
            EmitExpr(a.Target)
            EmitExpr(a.Indexes(0))
            _il.Emit(OpCodes.Ldelema, ClrType(x.ResultType))
        ElseIf TypeOf x Is ElementAccess AndAlso s Is Nothing AndAlso ResultOf(DirectCast(x, ElementAccess).Target).IsArray Then
            ' an element of a multi-dimensional array: its address from the array's Address method
            Dim a As ElementAccess = DirectCast(x, ElementAccess)
            EmitExpr(a.Target)
            For Each i As IExpression In a.Indexes
                EmitExpr(i)
            Next
            _il.Emit(OpCodes.Call, ArrayMethod(ResultOf(a.Target), "Address"))
        Else
            ' Any other value, such as a call result or a constant, is stored in a new local whose
            ' address is pushed. Changes made through that address are lost once the expression
            ' ends.
            Dim t As Type = FinalType(x)
            Dim tmp As LocalBuilder = _il.DeclareLocal(ClrType(t))
            EmitExpr(x)
            _il.Emit(OpCodes.Stloc, tmp)
            _il.Emit(OpCodes.Ldloca, tmp)
        End If
    End Sub

    ''' <summary>Pushes the object (or the address of the value) whose instance member the name accesses.</summary>
    Private Sub EmitReceiver(ByVal x As Expression, ByVal owner As Type)
        Dim container As Expression = Nothing
        If TypeOf x Is MemberAccess Then container = TryCast(DirectCast(x, MemberAccess).Container, Expression)
        ' Members reached through this, through base, or with no container use argument 0. In a
        ' struct, that is already an address.
        If container Is Nothing OrElse TypeOf container Is ThisAccess OrElse TypeOf container Is BaseAccess Then
            _il.Emit(OpCodes.Ldarg_0)
        ElseIf container.ResultType.IsValueType OrElse (container.ResultType.IsGenericParameter AndAlso (TypeOf x.Symbol Is PropertySymbol OrElse TypeOf x.Symbol Is EventSymbol)) Then
            EmitAddress(container) ' a type parameter: the address, for a constrained call of the accessor
        Else
            EmitExpr(container)
        End If
    End Sub

#Region "Places"
    ''' <summary>Pushes what a load or store of the place needs first (kept in temporaries when <paramref name="twice"/>).</summary>
    Private Function PrepareLValue(ByVal x As Expression, ByVal twice As Boolean) As LValue
        Dim lv As New LValue()
        lv.Target = x
        lv.Symbol = x.Symbol
        Dim s As Object = x.Symbol
        ' When CapturedPrefix returns True it has already filled the LValue, and none of the
        ' branches below run.
        If CapturedPrefix(lv) Then
        ElseIf IsPointerPlace(x) Then
            EmitPointerAddress(x)
            ' A pointer place leaves its address as the prefix, recorded as a pointer to the
            ' element type.
            lv.Prefix.Add(ClrType(MakePointerType(x.ResultType)))
        ElseIf TypeOf s Is ParameterSymbol AndAlso DirectCast(s, ParameterSymbol).Mode <> VariableProperty.None Then
            ' A ref or out parameter's prefix is the address it holds. EmitLoad and EmitStore then
            ' use ldobj and stobj through it.
            _il.EmitArgument(OpCodes.Ldarg, DirectCast(s, ParameterSymbol).Index)
            lv.Prefix.Add(ClrType(DirectCast(s, ParameterSymbol).Type).MakeByRefType())
        ElseIf TypeOf s Is FieldSymbol AndAlso Not DirectCast(s, FieldSymbol).IsStatic Then
            EmitReceiver(x, DirectCast(s, FieldSymbol).DeclaringType)
            lv.Prefix.Add(ReceiverType(x))
        ElseIf TypeOf s Is PropertySymbol Then
            Dim p As PropertySymbol = DirectCast(s, PropertySymbol)
            If TypeOf x Is ElementAccess Then
                Dim a As ElementAccess = DirectCast(x, ElementAccess)
                Dim t As Type = ResultOf(a.Target)
                ' An indexer on a struct or a type parameter takes its target by address. Its
                ' prefix type is then a byref of that type, which matches what is on the stack.
                If t.IsValueType OrElse t.IsGenericParameter Then EmitAddress(DirectCast(a.Target, Expression)) Else EmitExpr(a.Target)
                lv.Prefix.Add(If(t.IsValueType OrElse t.IsGenericParameter, ClrType(t).MakeByRefType(), ClrType(t)))
                For Each i As IExpression In a.Indexes
                    EmitExpr(i)
                    lv.Prefix.Add(ClrType(FinalType(DirectCast(i, Expression))))
                Next
            ElseIf Not p.IsStatic Then
                EmitReceiver(x, p.DeclaringType)
                lv.Prefix.Add(ReceiverType(x))
            End If
        ElseIf TypeOf x Is ElementAccess AndAlso s Is Nothing Then
            ' An element of an array is a place with no symbol. Its prefix is the array followed
            ' by each index, in order.
            Dim a As ElementAccess = DirectCast(x, ElementAccess)
            EmitExpr(a.Target)
            lv.Prefix.Add(ClrType(ResultOf(a.Target)))
            For Each i As IExpression In a.Indexes
                EmitExpr(i)
                lv.Prefix.Add(ClrType(FinalType(DirectCast(i, Expression))))
            Next
        ElseIf TypeOf x Is ThisAccess Then
            ' In a struct, this can be stored to as a whole through the address in argument 0.
            _il.Emit(OpCodes.Ldarg_0)
            lv.Prefix.Add(ClrType(_type).MakeByRefType())
        End If
        ' Stores the prefix into temporaries, top of stack first. Starting from the last entry
        ' matches the stack order, and Insert(0) keeps Temps in push order. Example: for a(i) the
        ' stack holds a then i, so i is stored first, and Temps ends up as {a, i}. Locals and
        ' static fields push no prefix, so they get no temporaries.
        If twice AndAlso lv.Prefix.Count > 0 Then
            lv.Temps = New List(Of LocalBuilder)
            For i As Integer = lv.Prefix.Count - 1 To 0 Step -1
                Dim tmp As LocalBuilder = _il.DeclareLocal(lv.Prefix(i))
                _il.Emit(OpCodes.Stloc, tmp)
                lv.Temps.Insert(0, tmp)
            Next
        End If
        Return lv
    End Function

    Private Function ReceiverType(ByVal x As Expression) As Type
        Dim container As Expression = Nothing
        If TypeOf x Is MemberAccess Then container = TryCast(DirectCast(x, MemberAccess).Container, Expression)
        ' Gives the type of the prefix EmitReceiver pushes for a field or property. A struct, or a
        ' type parameter used with a property, is pushed by address, so its type is a byref.
        Dim t As Type = If(container Is Nothing OrElse TypeOf container Is BaseAccess, _type, container.ResultType)
        Return If(t.IsValueType OrElse (t.IsGenericParameter AndAlso TypeOf x.Symbol Is PropertySymbol), ClrType(t).MakeByRefType(), ClrType(t))
    End Function

    Private Sub PushPrefix(ByVal lv As LValue)
        ' A place whose prefix stayed on the stack, or that has no prefix, has no temporaries, and
        ' nothing is pushed.
        If lv.Temps Is Nothing Then Return
        For Each tmp As LocalBuilder In lv.Temps
            _il.Emit(OpCodes.Ldloc, tmp)
        Next
    End Sub

    ''' <summary>Loads the value of the place (its prefix pushed).</summary>
    Private Sub EmitLoad(ByVal lv As LValue)
        ' Each branch consumes exactly the prefix PrepareLValue pushed for the same kind of place.
        ' The two methods must stay in step.
        Dim s As Object = lv.Symbol
        Dim x As Expression = lv.Target
        If IsPointerPlace(x) Then
            _il.Emit(OpCodes.Ldobj, ClrType(x.ResultType))
        ElseIf TypeOf s Is LocalSymbol Then
            _il.Emit(OpCodes.Ldloc, LocalSlot(DirectCast(s, LocalSymbol)))
        ElseIf TypeOf s Is ParameterSymbol Then
            Dim p As ParameterSymbol = DirectCast(s, ParameterSymbol)
            ' A ref or out parameter is read through the address already on the stack. A by-value
            ' parameter is loaded straight from its argument slot.
            If p.Mode <> VariableProperty.None Then _il.Emit(OpCodes.Ldobj, ClrType(p.Type)) Else _il.EmitArgument(OpCodes.Ldarg, p.Index)
        ElseIf TypeOf s Is FieldSymbol Then
            Dim f As FieldSymbol = DirectCast(s, FieldSymbol)
            _il.Emit(If(f.IsStatic, OpCodes.Ldsfld, OpCodes.Ldfld), ClrField(f))
        ElseIf TypeOf s Is PropertySymbol Then
            EmitAccessor(DirectCast(s, PropertySymbol).Getter, x)
        ElseIf TypeOf x Is ThisAccess Then
            _il.Emit(OpCodes.Ldobj, ClrType(_type))
        ElseIf TypeOf x Is ElementAccess Then
            Dim arrayType As Type = ResultOf(DirectCast(x, ElementAccess).Target)
            ' Rank 1 arrays use ldelem. Other ranks call the array type's Get method with one
            ' index per dimension.
            If arrayType.GetArrayRank() = 1 Then
                _il.Emit(OpCodes.Ldelem, ClrType(x.ResultType))
            Else
                _il.Emit(OpCodes.Call, ArrayMethod(arrayType, "Get"))
            End If
        End If
    End Sub

    ''' <summary>Stores the value on the stack into the place (its prefix pushed below the value).</summary>
    Private Sub EmitStore(ByVal lv As LValue)
        ' The value to store must be on top, with the prefix below it. Each branch mirrors
        ' EmitLoad for the same kind of place.
        Dim s As Object = lv.Symbol
        Dim x As Expression = lv.Target
        If IsPointerPlace(x) Then
            _il.Emit(OpCodes.Stobj, ClrType(x.ResultType))
        ElseIf TypeOf s Is LocalSymbol Then
            _il.Emit(OpCodes.Stloc, LocalSlot(DirectCast(s, LocalSymbol)))
        ElseIf TypeOf s Is ParameterSymbol Then
            Dim p As ParameterSymbol = DirectCast(s, ParameterSymbol)
            If p.Mode <> VariableProperty.None Then _il.Emit(OpCodes.Stobj, ClrType(p.Type)) Else _il.EmitArgument(OpCodes.Starg, p.Index)
        ElseIf TypeOf s Is FieldSymbol Then
            Dim f As FieldSymbol = DirectCast(s, FieldSymbol)
            _il.Emit(If(f.IsStatic, OpCodes.Stsfld, OpCodes.Stfld), ClrField(f))
        ElseIf TypeOf s Is PropertySymbol Then
            EmitAccessor(DirectCast(s, PropertySymbol).Setter, x)
        ElseIf TypeOf x Is ThisAccess Then
            _il.Emit(OpCodes.Stobj, ClrType(_type))
        ElseIf TypeOf x Is ElementAccess Then
            Dim arrayType As Type = ResultOf(DirectCast(x, ElementAccess).Target)
            If arrayType.GetArrayRank() = 1 Then
                _il.Emit(OpCodes.Stelem, ClrType(x.ResultType))
            Else
                _il.Emit(OpCodes.Call, ArrayMethod(arrayType, "Set"))
            End If
        End If
    End Sub

    Private Sub EmitAccessor(ByVal m As MethodSymbol, ByVal x As Expression)
        Dim container As Object = Nothing
        If TypeOf x Is MemberAccess Then container = DirectCast(x, MemberAccess).Container
        If TypeOf x Is ElementAccess Then container = DirectCast(x, ElementAccess).Target
        ' Finds the receiver's type from the member access or element access. With no container
        ' expression, the current type is assumed.
        Dim receiver As Type = If(TypeOf container Is Expression, DirectCast(container, Expression).ResultType, _type)
        ' An instance accessor on a type-parameter receiver gets a constrained callvirt. Its
        ' receiver was pushed by address in PrepareLValue for this purpose.
        If Not m.IsStatic AndAlso receiver IsNot Nothing AndAlso receiver.IsGenericParameter Then
            _il.Emit(OpCodes.Constrained, ClrType(receiver))
            _il.Emit(OpCodes.Callvirt, ClrMethod(m))
            Return
        End If
        ' Static accessors, base access and struct receivers use call. Everything else uses
        ' callvirt.
        Dim useCall As Boolean = m.IsStatic OrElse TypeOf container Is BaseAccess OrElse receiver.IsValueType
        _il.Emit(If(useCall, OpCodes.Call, OpCodes.Callvirt), ClrMethod(m))
    End Sub

    ''' <summary>The Get, Set or Address method of a multi-dimensional array type.</summary>
    Private Function ArrayMethod(ByVal arrayType As Type, ByVal name As String) As MethodInfo
        ' Builds the signature of the runtime-provided array method: one Integer per dimension,
        ' plus the element for Set. Get returns the element, Set returns Void, and Address returns
        ' a byref to the element. Example: for an Integer(,) array, Set takes (Integer, Integer,
        ' Integer) and returns Void.
        Dim rank As Integer = arrayType.GetArrayRank()
        Dim ps As New List(Of Type)
        For i As Integer = 1 To rank
            ps.Add(GetType(Integer))
        Next
        Dim el As Type = ClrType(arrayType.GetElementType())
        If name = "Set" Then ps.Add(el)
        Dim ret As Type = If(name = "Get", el, If(name = "Set", GetType(Void), el.MakeByRefType()))
        Return _module.GetArrayMethod(ClrType(arrayType), name, CallingConventions.HasThis, ret, ps.ToArray())
    End Function

    ''' <summary>A new array: its sizes (or its initializer's), then each initializer element stored.</summary>
    Private Sub EmitNewArray(ByVal t As Type, ByVal sizes As List(Of IExpression), ByVal init As ArrayInitializer)
        Dim rank As Integer = t.GetArrayRank()
        Dim counts As New List(Of Integer)
        If sizes IsNot Nothing Then
            For Each s As IExpression In sizes
                EmitExpr(s)
                ' A Long size is converted with an overflow check, so a size that does not fit a
                ' native integer throws instead of wrapping.
                If FinalType(DirectCast(s, Expression)) Is GetType(Long) Then _il.Emit(OpCodes.Conv_Ovf_I)
            Next
        Else
            ' With no sizes, each dimension's length is the element count at that nesting level,
            ' read along the first element. Example: {{1, 2, 3}, {4, 5, 6}} pushes 2 and then 3.
            ' An empty level gives 0 for it and for every deeper level.
            Dim level As ArrayInitializer = init
            For d As Integer = 1 To rank
                Dim c As Integer = If(level Is Nothing OrElse level.Elements Is Nothing, 0, level.Elements.Count)
                _il.Emit(OpCodes.Ldc_I4, c)
                level = If(c > 0, TryCast(level.Elements(0), ArrayInitializer), Nothing)
            Next
        End If
        Dim el As Type = t.GetElementType()
        If rank = 1 Then
            _il.Emit(OpCodes.Newarr, ClrType(el))
        Else
            ' A multi-dimensional array is created by calling its type's constructor, which takes
            ' one Integer per dimension and uses the lengths already pushed.
            Dim ps(rank - 1) As Type
            For i As Integer = 0 To rank - 1
                ps(i) = GetType(Integer)
            Next
            _il.Emit(OpCodes.Newobj, _module.GetArrayMethod(ClrType(t), ".ctor", CallingConventions.HasThis, Nothing, ps))
        End If
        If init IsNot Nothing Then EmitArrayElements(t, init, New List(Of Integer))
    End Sub

    Private Sub EmitArrayElements(ByVal t As Type, ByVal init As ArrayInitializer, ByVal indexes As List(Of Integer))
        ' Walks the initializer recursively. indexes holds the path to the current element, and
        ' its last entry is removed after each element so the list can be reused.
        If init.Elements Is Nothing Then Return
        For i As Integer = 0 To init.Elements.Count - 1
            indexes.Add(i)
            ' Until the path has one index per dimension, each element is itself a nested
            ' initializer. Example: in {{1, 2}, {3, 4}}, the value 4 is stored at indexes {1, 1}.
            If indexes.Count < t.GetArrayRank() Then
                EmitArrayElements(t, DirectCast(init.Elements(i), ArrayInitializer), indexes)
            Else
                ' The array is duplicated so it stays on the stack for the next element and as the
                ' final result.
                _il.Emit(OpCodes.Dup)
                For Each k As Integer In indexes
                    _il.Emit(OpCodes.Ldc_I4, k)
                Next
                EmitExpr(init.Elements(i))
                If t.GetArrayRank() = 1 Then
                    _il.Emit(OpCodes.Stelem, ClrType(t.GetElementType()))
                Else
                    _il.Emit(OpCodes.Call, ArrayMethod(t, "Set"))
                End If
            End If
            indexes.RemoveAt(indexes.Count - 1)
        Next
    End Sub
#End Region

#Region "Operators"
    Private Sub EmitAssignment(ByVal a As Assignment, ByVal needValue As Boolean)
        Dim target As Expression = DirectCast(a.Target, Expression)
        If TypeOf target.Symbol Is EventSymbol Then
            Dim ev As EventSymbol = DirectCast(target.Symbol, EventSymbol)
            ' Event += and -= call the adder or the remover with the handler. Any other operator
            ' uses the remover. A generic receiver gets a constrained prefix. No value is left,
            ' whatever needValue says.
            If Not ev.IsStatic Then EmitReceiver(target, ev.DeclaringType)
            EmitExpr(a.Value)
            Dim m As MethodSymbol = If(a.Operator = PrimitiveOperator.Plus, ev.Adder, ev.Remover)
            Dim receiver As Expression = If(TypeOf target Is MemberAccess, TryCast(DirectCast(target, MemberAccess).Container, Expression), Nothing)
            If Not ev.IsStatic AndAlso receiver IsNot Nothing AndAlso receiver.ResultType IsNot Nothing AndAlso receiver.ResultType.IsGenericParameter Then _il.Emit(OpCodes.Constrained, ClrType(receiver.ResultType))
            _il.Emit(If(ev.IsStatic, OpCodes.Call, OpCodes.Callvirt), ClrMethod(m))
            Return
        End If
        Dim t As Type = target.ResultType
        ' A compound assignment reads and writes the same place, so its prefix goes into
        ' temporaries. A plain assignment leaves the prefix on the stack for the store.
        Dim lv As LValue = PrepareLValue(target, a.Operator <> PrimitiveOperator.None)
        If a.Operator = PrimitiveOperator.None Then
            EmitExpr(a.Value)
        ElseIf TypeOf _info(a) Is MethodSymbol Then
            EmitUserCompound(a, lv, t)
        Else
            ' For a predefined operator, _info holds two types: the type the operation works in
            ' and its result type. The prefix is pushed twice, once for the store and once for the
            ' load, and the current value is converted into the operation type. Example: if both
            ' types are Integer and the target is a Byte, the value is widened, combined, then
            ' narrowed back on store.
            Dim types As Type() = DirectCast(_info(a), Type())
            PushPrefix(lv)
            PushPrefix(lv)
            EmitLoad(lv)
            EmitConvert(t, types(0), False)
            EmitExpr(a.Value)
            ' A string compound, s += value, boxes a value-type right side so the Object overload
            ' of Concat can take it.
            If types(1) Is GetType(String) Then
                Dim vt As Type = FinalType(DirectCast(a.Value, Expression))
                If vt IsNot Nothing AndAlso (vt.IsValueType OrElse vt.IsGenericParameter) Then _il.Emit(OpCodes.Box, ClrType(vt))
            End If
            EmitOperator(a.Operator, types(0), FinalType(DirectCast(a.Value, Expression)), types(1), IsChecked(a))
            EmitConvert(types(1), t, IsChecked(a))
        End If
        Dim tmp As LocalBuilder = Nothing
        ' The store consumes the value, and the prefix lies beneath it, so a needed result is
        ' duplicated into a local first and reloaded after the store.
        If needValue Then
            tmp = _il.DeclareLocal(ClrType(t))
            _il.Emit(OpCodes.Dup)
            _il.Emit(OpCodes.Stloc, tmp)
        End If
        EmitStore(lv)
        If needValue Then _il.Emit(OpCodes.Ldloc, tmp)
    End Sub

    Private Sub EmitUnary(ByVal u As UnaryExpression, ByVal needValue As Boolean)
        Dim t As Type = u.ResultType
        Dim checked As Boolean = IsChecked(u)
        Select Case u.Operator
            Case PrimitiveOperator.Increment, PrimitiveOperator.Decrement
                ' Increment and decrement read and write the same place, so the prefix is kept in
                ' temporaries. It is pushed once for the store and once for the load.
                Dim lv As LValue = PrepareLValue(DirectCast(u.Operand, Expression), True)
                PushPrefix(lv)
                PushPrefix(lv)
                EmitLoad(lv)
                Dim tmp As LocalBuilder = Nothing
                If needValue Then tmp = _il.DeclareLocal(ClrType(t))
                ' A postfix operator returns the old value, so it is saved before the step. A
                ' prefix operator saves the new value after the step.
                If needValue AndAlso u.IsPostfix Then
                    _il.Emit(OpCodes.Dup)
                    _il.Emit(OpCodes.Stloc, tmp)
                End If
                Dim u8 As Type = CSharpProvider.Underlying(t)
                ' Pointers, nullable types, and nodes with an entry in _info are stepped by
                ' EmitStep20.
                If t.IsPointer OrElse CSharpProvider.IsNullable(t) OrElse _info.ContainsKey(u) Then
                    EmitStep20(u, t, checked)
                ElseIf u8 Is GetType(Decimal) Then
                    _il.Emit(OpCodes.Call, GetType(Decimal).GetMethod(If(u.Operator = PrimitiveOperator.Increment, "op_Increment", "op_Decrement")))
                Else
                    ' Types whose numeric code comes before Int32 are stepped as Integer and then
                    ' converted back, with the node's checked flag. Example: a Byte holding 255
                    ' becomes 256 as an Integer, and is then converted back to Byte.
                    Dim opType As Type = If(CSharpProvider.NumericCode(u8) < TypeCode.Int32, GetType(Integer), u8)
                    EmitConstant(1, opType)
                    EmitOperator(If(u.Operator = PrimitiveOperator.Increment, PrimitiveOperator.Plus, PrimitiveOperator.Minus), opType, opType, opType, checked)
                    EmitConvert(opType, u8, checked)
                End If
                If needValue AndAlso Not u.IsPostfix Then
                    _il.Emit(OpCodes.Dup)
                    _il.Emit(OpCodes.Stloc, tmp)
                End If
                EmitStore(lv)
                If needValue Then _il.Emit(OpCodes.Ldloc, tmp)
                Return
        End Select
        ' Checked negation of an integer is computed as 0 - x with sub.ovf, so negating the
        ' minimum value throws instead of wrapping. The 0 must be pushed before the operand.
        If u.Operator = PrimitiveOperator.Minus AndAlso checked AndAlso CSharpProvider.IsIntegral(t) Then EmitConstant(0, t)
        EmitExpr(u.Operand)
        Select Case u.Operator
            Case PrimitiveOperator.Minus
                If t Is GetType(Decimal) Then
                    _il.Emit(OpCodes.Call, GetType(Decimal).GetMethod("op_UnaryNegation"))
                ElseIf checked AndAlso CSharpProvider.IsIntegral(t) Then
                    _il.Emit(OpCodes.Sub_Ovf)
                Else
                    _il.Emit(OpCodes.Neg)
                End If
            Case PrimitiveOperator.BitNot
                _il.Emit(OpCodes.[Not])
            Case PrimitiveOperator.LogicNot
                ' Logical not compares the operand with 0, turning 0 into 1 and any non-zero value
                ' into 0.
                _il.Emit(OpCodes.Ldc_I4_0)
                _il.Emit(OpCodes.Ceq)
        End Select
        ' A value that is not wanted is dropped, keeping the stack balanced for a discarded
        ' expression.
        If Not needValue Then _il.Emit(OpCodes.Pop)
    End Sub

    Private Sub EmitBinary(ByVal b As BinaryExpression)
        Dim l As Expression = DirectCast(b.Left, Expression)
        Dim r As Expression = DirectCast(b.Right, Expression)
        If b.Operator = PrimitiveOperator.LogicAnd OrElse b.Operator = PrimitiveOperator.LogicOr Then
            Dim shortLabel As Label = _il.DefineLabel()
            Dim endLabel As Label = _il.DefineLabel()
            EmitExpr(l)
            ' Short-circuit evaluation: a false left side for && or a true left side for || skips
            ' the right side and pushes 0 or 1 instead. Example: in a && b, if a is false, b is
            ' never evaluated and the result is 0.
            _il.Emit(If(b.Operator = PrimitiveOperator.LogicAnd, OpCodes.Brfalse, OpCodes.Brtrue), shortLabel)
            EmitExpr(r)
            _il.Emit(OpCodes.Br, endLabel)
            _il.MarkLabel(shortLabel)
            _il.Emit(If(b.Operator = PrimitiveOperator.LogicAnd, OpCodes.Ldc_I4_0, OpCodes.Ldc_I4_1))
            _il.MarkLabel(endLabel)
            Return
        End If
        ' String + string boxes any value-type or type-parameter operand right after it is
        ' emitted, so Concat can take both as objects.
        Dim concat As Boolean = b.ResultType Is GetType(String) AndAlso b.Operator = PrimitiveOperator.Plus
        For Each operand As Expression In New Expression() {l, r}
            EmitExpr(operand)
            If concat AndAlso FinalType(operand) IsNot Nothing AndAlso (FinalType(operand).IsValueType OrElse FinalType(operand).IsGenericParameter) Then _il.Emit(OpCodes.Box, ClrType(FinalType(operand)))
        Next
        EmitOperator(b.Operator, FinalType(l), FinalType(r), b.ResultType, IsChecked(b))
    End Sub

    ''' <summary>The IL of a predefined binary operator on the two operands on the stack, of types <paramref name="lt"/> and <paramref name="rt"/>.</summary>
    Private Sub EmitOperator(ByVal op As PrimitiveOperator, ByVal lt As Type, ByVal rt As Type, ByVal result As Type, ByVal checked As Boolean)
        ' A True result from EmitOperator20 means the operator has been emitted already.
        If EmitOperator20(op, lt, rt, result, checked) Then Return
        If result Is GetType(String) AndAlso op = PrimitiveOperator.Plus Then
            ' Concat(String, String) is used when each side is a string or has no type, as with a
            ' null literal. Otherwise the Object overload is used.
            Dim both As Boolean = (lt Is Nothing OrElse lt Is GetType(String)) AndAlso (rt Is Nothing OrElse rt Is GetType(String))
            Dim ps As Type() = If(both, New Type() {GetType(String), GetType(String)}, New Type() {GetType(Object), GetType(Object)})
            _il.Emit(OpCodes.Call, GetType(String).GetMethod("Concat", ps))
            Return
        End If
        ' Delegate + and - call Delegate.Combine or Delegate.Remove. The Delegate result is cast
        ' back to the left operand's type.
        If lt IsNot Nothing AndAlso lt.BaseType Is GetType(MulticastDelegate) AndAlso (op = PrimitiveOperator.Plus OrElse op = PrimitiveOperator.Minus) Then
            _il.Emit(OpCodes.Call, GetType([Delegate]).GetMethod(If(op = PrimitiveOperator.Plus, "Combine", "Remove"), New Type() {GetType([Delegate]), GetType([Delegate])}))
            _il.Emit(OpCodes.Castclass, ClrType(lt))
            Return
        End If
        ' The table is indexed by the operator's numeric value, so its order must match
        ' PrimitiveOperator. Empty entries mark operators with no method here, and those fall
        ' through to the IL below.
        Dim names As String() = {"", "op_Addition", "op_Subtraction", "op_Multiply", "op_Division", "op_Modulus", "", "", "op_LessThan", "op_GreaterThan", "op_LessThanOrEqual", "op_GreaterThanOrEqual", "op_Equality", "op_Inequality"}
        ' Decimal operators, and string-string operators that have an entry in the table, call the
        ' type's own operator method with both parameters of the left type.
        If (lt Is GetType(Decimal) OrElse (lt Is GetType(String) AndAlso rt Is GetType(String))) AndAlso op < names.Length AndAlso names(op) <> "" Then
            _il.Emit(OpCodes.Call, lt.GetMethod(names(op), New Type() {lt, lt}))
            Return
        End If
        ' The IL is chosen from the underlying type of the left operand, or of the right one when
        ' the left has no type. Char counts as unsigned here.
        Dim u As Type = CSharpProvider.Underlying(If(lt, rt))
        Dim c As TypeCode = CSharpProvider.NumericCode(u)
        Dim unsigned As Boolean = c = TypeCode.UInt32 OrElse c = TypeCode.UInt64 OrElse c = TypeCode.Char OrElse c = TypeCode.Byte OrElse c = TypeCode.UInt16
        Dim isFloat As Boolean = c = TypeCode.Single OrElse c = TypeCode.Double
        ' Overflow-checked opcodes apply only to integer types in a checked context. Floats and
        ' non-numeric types use the plain forms.
        Dim ovf As Boolean = checked AndAlso Not isFloat AndAlso c <> TypeCode.Empty
        Select Case op
            Case PrimitiveOperator.Plus : _il.Emit(If(ovf, If(unsigned, OpCodes.Add_Ovf_Un, OpCodes.Add_Ovf), OpCodes.Add))
            Case PrimitiveOperator.Minus : _il.Emit(If(ovf, If(unsigned, OpCodes.Sub_Ovf_Un, OpCodes.Sub_Ovf), OpCodes.Sub))
            Case PrimitiveOperator.Multiply : _il.Emit(If(ovf, If(unsigned, OpCodes.Mul_Ovf_Un, OpCodes.Mul_Ovf), OpCodes.Mul))
            Case PrimitiveOperator.Divide : _il.Emit(If(unsigned, OpCodes.Div_Un, OpCodes.Div))
            Case PrimitiveOperator.[Mod]
                _il.Emit(If(unsigned, OpCodes.Rem_Un, OpCodes.[Rem]))
            Case PrimitiveOperator.BitAnd
                _il.Emit(OpCodes.And)
            Case PrimitiveOperator.BitOr
                _il.Emit(OpCodes.Or)
            Case PrimitiveOperator.BitXor
                _il.Emit(OpCodes.Xor)
            Case PrimitiveOperator.LeftShift, PrimitiveOperator.RightShift
                ' The shift count is masked to the operand width. Example: an Integer shifted left
                ' by 33 is shifted by 33 And 31 = 1.
                _il.Emit(OpCodes.Ldc_I4, If(c = TypeCode.Int64 OrElse c = TypeCode.UInt64, 63, 31))
                _il.Emit(OpCodes.[And])
                _il.Emit(If(op = PrimitiveOperator.LeftShift, OpCodes.Shl, If(unsigned, OpCodes.Shr_Un, OpCodes.Shr)))
            Case PrimitiveOperator.Equals : _il.Emit(OpCodes.Ceq)
            Case PrimitiveOperator.NotEquals
                ' Not-equal is computed as equal, then compared with 0 to invert it.
                _il.Emit(OpCodes.Ceq)
                _il.Emit(OpCodes.Ldc_I4_0)
                _il.Emit(OpCodes.Ceq)
            Case PrimitiveOperator.LessThan : _il.Emit(If(unsigned, OpCodes.Clt_Un, OpCodes.Clt))
            Case PrimitiveOperator.GreaterThan : _il.Emit(If(unsigned, OpCodes.Cgt_Un, OpCodes.Cgt))
            Case PrimitiveOperator.LessThanOrEquals, PrimitiveOperator.GreaterThanOrEquals
                ' a <= b is computed as not (a > b), and a >= b as not (a < b). Floats use the
                ' unordered compare, so a NaN operand makes cgt.un or clt.un give 1 and the final
                ' result false.
                Dim gt As Boolean = op = PrimitiveOperator.LessThanOrEquals
                _il.Emit(If(unsigned OrElse isFloat, If(gt, OpCodes.Cgt_Un, OpCodes.Clt_Un), If(gt, OpCodes.Cgt, OpCodes.Clt)))
                _il.Emit(OpCodes.Ldc_I4_0)
                _il.Emit(OpCodes.Ceq)
        End Select
    End Sub
#End Region
End Class

End Namespace
