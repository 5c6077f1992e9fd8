' Emits values, steps, constants, conversions and operators for nullable types, type parameters,
' pointers and user-defined operators. Each function either emits IL and returns True, or emits
' nothing and returns False so the caller falls back to its own rules. The order of the tests
' inside each function decides which rule wins when several could apply. Lifted operators found in
' _liftedOperators and calls to operator methods go through EmitLiftedOperator and EmitCall.
Imports System.Reflection.Emit
Imports Microsoft.Modeling.Languages.Expressions
Imports Microsoft.Modeling.CSharp

Namespace Modeling.Languages

' Code generation of the expressions of C# 2.0 beyond the core: where the core emitter meets a
' type parameter, a nullable type, a pointer or a user-defined operator, it asks here first.
Partial Public Class LanguageCompiler

    ''' <summary>"new T()" for a type parameter T (it must have the new() constraint).</summary>
    Private Function BindNewTypeParameter(ByVal e As AllocExpression, ByVal t As Type, ByVal args As List(Of IExpression)) As Boolean
        Dim p As GenericParameter = TryCast(t, GenericParameter)
        ' The value constraint is accepted as well, since a value type always has a parameterless
        ' constructor.
        If p Is Nothing OrElse Not (p.ConstructorConstraint OrElse p.ValueConstraint) Then
            ReportError(e, "Cannot create an instance of the variable type '" & N(t) & "' because it does not have the new() constraint")
            Return False
        End If
        ' new T() takes no arguments.
        If args.Count > 0 Then
            ReportError(e, "'" & N(t) & "': cannot provide arguments when creating an instance of a variable type")
            Return False
        End If
        Return True
    End Function

    ''' <summary>The value of an expression the core does not know: user-defined operators, nullable ??, new T(), sizeof, pointers. False for others.</summary>
    Private Function EmitValue20(ByVal x As Expression, ByVal needValue As Boolean) As Boolean
        ' For a lifted user-defined operator, the operands are pushed as they are.
        ' EmitLiftedOperator then gets the lifted symbol's parameter types together with the
        ' underlying method stored for it.
        If TypeOf x.Symbol Is MethodSymbol AndAlso _liftedOperators.ContainsKey(DirectCast(x.Symbol, MethodSymbol)) Then
            Dim lifted As MethodSymbol = DirectCast(x.Symbol, MethodSymbol)
            If TypeOf x Is UnaryExpression Then
                EmitLiftedUnary(DirectCast(x, UnaryExpression), _liftedOperators(lifted))
            Else
                EmitExpr(DirectCast(x, BinaryExpression).Left)
                EmitExpr(DirectCast(x, BinaryExpression).Right)
                EmitLiftedOperator(DirectCast(x, BinaryExpression).Operator, lifted.ParameterTypes(0), lifted.ParameterTypes(1), x.ResultType, False, _liftedOperators(lifted))
            End If
            ' The value is popped when the caller wants only its side effects.
            If Not needValue Then _il.Emit(OpCodes.Pop)
        ElseIf (TypeOf x Is BinaryExpression OrElse TypeOf x Is UnaryExpression) AndAlso TypeOf x.Symbol Is MethodSymbol Then
            Dim operands As New List(Of IExpression)
            If TypeOf x Is BinaryExpression Then
                operands.Add(DirectCast(x, BinaryExpression).Left)
                operands.Add(DirectCast(x, BinaryExpression).Right)
            Else
                operands.Add(DirectCast(x, UnaryExpression).Operand)
            End If
            EmitCall(DirectCast(x.Symbol, MethodSymbol), Nothing, operands, Nothing)
            If Not needValue AndAlso x.ResultType IsNot GetType(Void) Then _il.Emit(OpCodes.Pop)
        ElseIf TypeOf x Is UnaryExpression AndAlso CSharpProvider.IsNullable(x.ResultType) AndAlso CSharpProvider.IsNullable(ResultOf(DirectCast(x, UnaryExpression).Operand)) AndAlso _
                DirectCast(x, UnaryExpression).Operator <> PrimitiveOperator.Increment AndAlso DirectCast(x, UnaryExpression).Operator <> PrimitiveOperator.Decrement Then
            ' Handles lifted unary operators on nullable operands, except ++ and --, which are
            ' left to EmitStep20.
            EmitLiftedUnary(DirectCast(x, UnaryExpression))
            If Not needValue Then _il.Emit(OpCodes.Pop)
        ElseIf TypeOf x Is CoalesceExpression AndAlso CSharpProvider.IsNullable(ResultOf(DirectCast(x, CoalesceExpression).Left)) Then
            ' Handles ?? only when the left operand is nullable; other left operands fall through.
            EmitNullableCoalesce(DirectCast(x, CoalesceExpression))
        ElseIf TypeOf x Is AllocExpression AndAlso x.ResultType IsNot Nothing AndAlso x.ResultType.IsGenericParameter AndAlso Not x.ResultType.IsValueType AndAlso DirectCast(x, AllocExpression).Initializer Is Nothing Then
            ' new T() for a type parameter not known to be a value type becomes a call to
            ' Activator.CreateInstance.
            EmitNewTypeParameter(x.ResultType)
        ElseIf TypeOf x Is SizeofExpression Then
            EmitSizeOf(DirectCast(x.Symbol, Type))
        ElseIf IsPointerPlace(x) Then
            ' A pointer place is read through its address with ldobj of the result type.
            EmitPointerAddress(x)
            _il.Emit(OpCodes.Ldobj, ClrType(x.ResultType))
        ElseIf TypeOf x Is AddressOfExpression Then
            EmitAddress(DirectCast(DirectCast(x, AddressOfExpression).Variable, Expression))
            ' The address is converted to a native unsigned int so it can serve as a pointer
            ' value.
            _il.Emit(OpCodes.Conv_U)
        Else
            Return False
        End If
        Return True
    End Function

    ''' <summary>++ or -- on a pointer (by the element size) or a nullable value (lifted) on the stack.</summary>
    Private Sub EmitStep20(ByVal u As UnaryExpression, ByVal t As Type, ByVal checked As Boolean)
        ' ++ and -- are carried out as + and - of one.
        Dim op As PrimitiveOperator = If(u.Operator = PrimitiveOperator.Increment, PrimitiveOperator.Plus, PrimitiveOperator.Minus)
        ' An _info entry marks a user-defined ++ or --: the value is converted to the operator's
        ' parameter type, the method is called, and the result is converted back.
        If _info.ContainsKey(u) Then
            Dim m As MethodSymbol = DirectCast(_info(u), MethodSymbol)
            EmitConvert(t, m.ParameterTypes(0), False)
            _il.Emit(OpCodes.Call, ClrMethod(m))
            EmitConvert(m.ReturnType, t, False)
        ElseIf t.IsPointer Then
            _il.Emit(OpCodes.Ldc_I4_1)
            EmitPointerOperator(op, t, GetType(Integer))
        Else
            ' For a nullable, 1 is emitted in the underlying type and converted to the nullable,
            ' so the lifted + or - receives two nullables. Example: for int? x, 1 is emitted as
            ' int, converted to int?, and then Plus(int?, int?) is applied.
            EmitConstant(1, CSharpProvider.NullableUnderlying(t))
            EmitConvert(CSharpProvider.NullableUnderlying(t), t, False)
            EmitOperator(op, t, t, t, checked)
        End If
    End Sub

    ''' <summary>A constant converted to a nullable, pointer or struct type: null as its default, else the value converted at run time.</summary>
    Private Function EmitConstant20(ByVal x As Expression) As Boolean
        Dim t As Type = FinalType(x)
        If t Is Nothing Then Return False
        ' For a null constant, a pointer gets 0 as a native unsigned int and a value type or type
        ' parameter gets its default; a reference type returns False and is left to the core.
        If x.ConstantValue Is Nothing Then
            If t.IsPointer Then
                _il.Emit(OpCodes.Ldc_I4_0)
                _il.Emit(OpCodes.Conv_U)
            ElseIf t.IsValueType OrElse t.IsGenericParameter Then
                EmitDefault(t)
            Else
                Return False
            End If
            Return True
        End If
        ' Non-null constants are left to the core unless the target is a struct other than an
        ' enum, bool or numeric type and differs from the constant's type. In that case the value
        ' is emitted in its own type and converted at run time, as when 5 is converted to int?.
        If Not t.IsValueType OrElse t.IsEnum OrElse t Is GetType(Boolean) OrElse CSharpProvider.NumericCode(t) <> TypeCode.Empty OrElse x.ResultType Is t Then Return False
        EmitConstant(x.ConstantValue, x.ResultType)
        EmitConvert(x.ResultType, t, False)
        Return True
    End Function

    ''' <summary>The conversions of type parameters, pointers, nullable types and the user-defined ones; False for the core's.</summary>
    Private Function EmitDeclaredConversion(ByVal from As Type, ByVal [to] As Type, ByVal checked As Boolean) As Boolean
        ' Conversions involving a type parameter go through Object: the value is boxed, then
        ' unbox.any takes it to the target, which also acts as a cast when the target is a
        ' reference type.
        If from.IsGenericParameter OrElse [to].IsGenericParameter Then
            If from.IsGenericParameter Then
                _il.Emit(OpCodes.Box, ClrType(from))
                If [to].IsGenericParameter Then
                    _il.Emit(OpCodes.Unbox_Any, ClrType([to]))
                ElseIf [to] IsNot GetType(Object) Then
                    EmitConvert(GetType(Object), [to], checked)
                End If
            Else
                If from.IsValueType Then _il.Emit(OpCodes.Box, ClrType(from))
                _il.Emit(OpCodes.Unbox_Any, ClrType([to]))
            End If
            Return True
        End If
        ' Pointer, nullable and user-defined conversions are tried in that order, and the first
        ' that applies emits the code.
        If EmitPointerConversion(from, [to]) Then Return True
        If EmitNullableConversion(from, [to], checked) Then Return True
        Return EmitUserConversion(from, [to], checked)
    End Function

    ''' <summary>Pointer arithmetic and the lifted operators of nullable operands; False for the core's operators.</summary>
    Private Function EmitOperator20(ByVal op As PrimitiveOperator, ByVal lt As Type, ByVal rt As Type, ByVal result As Type, ByVal checked As Boolean) As Boolean
        ' If either operand is a pointer, the operator is pointer arithmetic.
        If (lt IsNot Nothing AndAlso lt.IsPointer) OrElse (rt IsNot Nothing AndAlso rt.IsPointer) Then
            EmitPointerOperator(op, lt, rt)
            Return True
        End If
        ' The operator is lifted only when both operands are nullable; a mix of nullable and
        ' non-nullable returns False to the core.
        If CSharpProvider.IsNullable(lt) AndAlso CSharpProvider.IsNullable(rt) Then
            EmitLiftedOperator(op, lt, rt, result, checked)
            Return True
        End If
        Return False
    End Function
End Class

End Namespace
