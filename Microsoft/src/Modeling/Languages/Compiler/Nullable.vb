' Binds and emits the C# nullable value type features: "??" with a nullable left operand, lifted
' unary and binary operators, and conversions into, out of and between nullable types. The Bind
' functions choose result types and coerce operands. The Emit methods then generate IL that stores
' each nullable operand in a local, because HasValue, GetValueOrDefault and Value are called on
' its address (ldloca). A null operand yields default of the result type, which is null for a
' nullable result. NullableMethod and NullableConstructor give the members of Nullable(Of T) both
' for library types and for types built by this compiler.
Imports System.Reflection
Imports System.Reflection.Emit
Imports Microsoft.Modeling.Languages.Expressions
Imports Microsoft.Modeling.CSharp

Namespace Modeling.Languages

' Nullable value types: conversions, lifted operators and "??".
Partial Public Class LanguageCompiler

    Private Function MakeNullable(ByVal t As Type) As Type
        ' Wraps t as Nullable(Of t) through MakeGenericType, the same call used for other generic
        ' types.
        Return MakeGenericType(GetType(Nullable(Of )), New Type() {t})
    End Function

    ''' <summary>"a ?? b" with a nullable a: of a's underlying type when b converts to it, else of a's type.</summary>
    Private Function BindNullableCoalesce(ByVal c As CoalesceExpression) As Boolean
        Dim l As Type = ResultOf(c.Left)
        Dim u As Type = CSharpProvider.NullableUnderlying(l)
        Dim r As Expression = DirectCast(c.Right, Expression)
        ' The tests run in order. With int? a: "a ?? 0" gives int. A b that is itself int? gives
        ' int?. "a ?? 1.5" gives double. Last, an explicit coercion to a's type is tried, and
        ' False is returned when that fails too.
        If _provider.Implicit(r.ResultType, r, u) Then
            Coerce(r, u)
            c.ResultType = u
        ElseIf _provider.Implicit(r.ResultType, r, l) Then
            Coerce(r, l)
            c.ResultType = l
        ElseIf r.ResultType IsNot Nothing AndAlso CSharpProvider.ImplicitType(u, r.ResultType) Then
            c.ResultType = r.ResultType ' int? ?? double: the value converted to double
        ElseIf Coerce(r, l) Then
            c.ResultType = l
        Else
            Return False
        End If
        Return True
    End Function

    ''' <summary>-x, +x, ~x, !x on a nullable x: null when x is null.</summary>
    Private Function BindLiftedUnary(ByVal e As UnaryExpression) As Boolean
        Dim t As Type = ResultOf(e.Operand)
        If Not CSharpProvider.IsNullable(t) Then Return False
        Dim u As Type = CSharpProvider.NullableUnderlying(t)
        Dim target As Type
        If e.Operator = PrimitiveOperator.LogicNot Then
            ' ! is lifted only for bool?. Any other underlying type gives no target, and False is
            ' returned.
            target = If(u Is GetType(Boolean), u, Nothing)
        ElseIf e.Operator = PrimitiveOperator.BitNot AndAlso u.IsEnum Then
            ' ~ on an enum keeps the enum type instead of promoting it.
            target = u
        Else
            target = CSharpProvider.PromoteUnary(e.Operator, u)
        End If
        If target Is Nothing Then Return False
        e.ResultType = MakeNullable(target)
        ' The operand is coerced to the nullable result type, so a promoted operator works on a
        ' value that already has the result type.
        Coerce(e.Operand, e.ResultType)
        MarkChecked(e)
        Return True
    End Function

#Region "Code generation"
    ''' <summary>A lifted unary operator: null when the operand is null, else the operator (or the user-defined <paramref name="user"/>) on its value.</summary>
    Private Sub EmitLiftedUnary(ByVal e As UnaryExpression, Optional ByVal user As MethodSymbol = Nothing)
        Dim t As Type = e.ResultType
        Dim u As Type = CSharpProvider.NullableUnderlying(t)
        Dim ot As Type = FinalType(DirectCast(e.Operand, Expression))
        ' The operand is stored in a local so that HasValue and GetValueOrDefault can be called on
        ' its address.
        Dim tmp As LocalBuilder = _il.DeclareLocal(ClrType(ot))
        Dim none As Label = _il.DefineLabel(), done As Label = _il.DefineLabel()
        EmitExpr(e.Operand)
        _il.Emit(OpCodes.Stloc, tmp)
        EmitNullableCall(tmp, ot, "get_HasValue")
        _il.Emit(OpCodes.Brfalse, none)
        ' Checked integral negation pushes 0 before the value, so that Sub_Ovf below computes 0 -
        ' x and throws on overflow, for example for the minimum int value. Unchecked negation uses
        ' Neg on the value alone.
        If user Is Nothing AndAlso e.Operator = PrimitiveOperator.Minus AndAlso IsChecked(e) AndAlso CSharpProvider.IsIntegral(u) Then EmitConstant(0, u)
        EmitNullableCall(tmp, ot, "GetValueOrDefault")
        If user IsNot Nothing Then _il.Emit(OpCodes.Call, ClrMethod(user))
        ' With a user-defined operator the call above is the whole operation, so None selects no
        ' further opcode.
        Select Case If(user Is Nothing, e.Operator, PrimitiveOperator.None)
            Case PrimitiveOperator.Minus
                If u Is GetType(Decimal) Then
                    _il.Emit(OpCodes.Call, GetType(Decimal).GetMethod("op_UnaryNegation"))
                Else
                    _il.Emit(If(IsChecked(e) AndAlso CSharpProvider.IsIntegral(u), OpCodes.Sub_Ovf, OpCodes.Neg))
                End If
            Case PrimitiveOperator.BitNot : _il.Emit(OpCodes.[Not])
            ' ! compares the value with 0: false gives 1 and true gives 0.
            Case PrimitiveOperator.LogicNot : _il.Emit(OpCodes.Ldc_I4_0) : _il.Emit(OpCodes.Ceq)
        End Select
        _il.Emit(OpCodes.Newobj, NullableConstructor(t))
        _il.Emit(OpCodes.Br, done)
        _il.MarkLabel(none)
        ' A null operand skips the operator and yields default of the result type, which is null.
        EmitDefault(t)
        _il.MarkLabel(done)
    End Sub

    ''' <summary>The operator on the two values: predefined, or a call of the user-defined operator.</summary>
    Private Sub EmitLiftedCore(ByVal op As PrimitiveOperator, ByVal lu As Type, ByVal ru As Type, ByVal result As Type, ByVal checked As Boolean, ByVal user As MethodSymbol)
        If user IsNot Nothing Then
            _il.Emit(OpCodes.Call, ClrMethod(user))
        ElseIf (op = PrimitiveOperator.Equals OrElse op = PrimitiveOperator.NotEquals) AndAlso CSharpProvider.NumericCode(CSharpProvider.Underlying(lu)) = TypeCode.Empty AndAlso lu IsNot GetType(Boolean) AndAlso Not lu.IsEnum Then
            ' a comparison with null of a type without ==: its values are never compared
            _il.Emit(OpCodes.Pop) : _il.Emit(OpCodes.Pop) : _il.Emit(OpCodes.Ldc_I4_0)
        Else
            EmitOperator(op, lu, ru, result, checked)
        End If
    End Sub

    ''' <summary>A method of a nullable type (HasValue, GetValueOrDefault, Value) as the IL calls it.</summary>
    Private Function NullableMethod(ByVal t As Type, ByVal name As String) As MethodInfo
        ' The method is taken from the generic definition. It is mapped onto a type built by this
        ' compiler through TypeBuilder.GetMethod, because a generic type constructed over builders
        ' cannot look its members up itself.
        Dim generic As MethodInfo = GetType(Nullable(Of )).GetMethod(name, Type.EmptyTypes)
        Dim clr As Type = ClrType(t)
        If IsUserType(t) Then Return TypeBuilder.GetMethod(clr, generic)
        Return clr.GetMethod(name, Type.EmptyTypes)
    End Function

    Private Function NullableConstructor(ByVal t As Type) As ConstructorInfo
        Dim clr As Type = ClrType(t)
        ' Nullable(Of T) has a single constructor, taking the value.
        If IsUserType(t) Then Return TypeBuilder.GetConstructor(clr, GetType(Nullable(Of )).GetConstructors()(0))
        Return clr.GetConstructor(New Type() {clr.GetGenericArguments()(0)})
    End Function

    ''' <summary>Calls a method of the nullable value in the local (HasValue, GetValueOrDefault, get_Value).</summary>
    Private Sub EmitNullableCall(ByVal local As LocalBuilder, ByVal t As Type, ByVal name As String)
        _il.Emit(OpCodes.Ldloca, local)
        _il.Emit(OpCodes.Call, NullableMethod(t, name))
    End Sub

    ''' <summary>The conversions to and from nullable types; False when neither type is nullable or a box does it.</summary>
    Private Function EmitNullableConversion(ByVal from As Type, ByVal [to] As Type, ByVal checked As Boolean) As Boolean
        Dim fn As Boolean = CSharpProvider.IsNullable(from), tn As Boolean = CSharpProvider.IsNullable([to])
        ' Non-nullable value to nullable: for example int to long? converts the int to long and
        ' then wraps it.
        If tn AndAlso Not fn AndAlso from.IsValueType Then
            EmitConvert(from, CSharpProvider.NullableUnderlying([to]), checked)
            _il.Emit(OpCodes.Newobj, NullableConstructor([to]))
            Return True
        End If
        ' False is also returned when the target is a reference type, for example object, so that
        ' the caller boxes the value instead.
        If Not fn OrElse Not [to].IsValueType Then Return False
        Dim tmp As LocalBuilder = _il.DeclareLocal(ClrType(from))
        _il.Emit(OpCodes.Stloc, tmp)
        Dim fu As Type = CSharpProvider.NullableUnderlying(from)
        If Not tn Then
            ' Nullable to non-nullable goes through Value, which throws when there is no value,
            ' and then converts, for example int? to long.
            EmitNullableCall(tmp, from, "get_Value")
            EmitConvert(fu, [to], checked)
            Return True
        End If
        Dim none As Label = _il.DefineLabel(), done As Label = _il.DefineLabel()
        EmitNullableCall(tmp, from, "get_HasValue")
        _il.Emit(OpCodes.Brfalse, none)
        EmitNullableCall(tmp, from, "GetValueOrDefault")
        ' Nullable to nullable converts the value to the nullable target type, and null stays
        ' null.
        EmitConvert(fu, [to], checked)
        _il.Emit(OpCodes.Br, done)
        _il.MarkLabel(none)
        EmitDefault([to])
        _il.MarkLabel(done)
        Return True
    End Function

    ''' <summary>
    ''' A lifted operator on the two nullable operands on the stack: null when either is null
    ''' (relational: false; == and !=: equal when both are null), else the operator on their values;
    ''' bool? &amp; and | are three-valued.
    ''' </summary>
    Private Sub EmitLiftedOperator(ByVal op As PrimitiveOperator, ByVal lt As Type, ByVal rt As Type, ByVal result As Type, ByVal checked As Boolean, Optional ByVal user As MethodSymbol = Nothing)
        Dim right As LocalBuilder = _il.DeclareLocal(ClrType(rt))
        Dim left As LocalBuilder = _il.DeclareLocal(ClrType(lt))
        ' The right operand is on top of the stack, so it is stored first.
        _il.Emit(OpCodes.Stloc, right)
        _il.Emit(OpCodes.Stloc, left)
        Dim lu As Type = CSharpProvider.NullableUnderlying(lt), ru As Type = CSharpProvider.NullableUnderlying(rt)
        Dim none As Label = _il.DefineLabel(), done As Label = _il.DefineLabel()
        Dim isEquality As Boolean = op = PrimitiveOperator.Equals OrElse op = PrimitiveOperator.NotEquals
        If isEquality Then
            Dim bothNull As Label = _il.DefineLabel()
            EmitNullableCall(left, lt, "get_HasValue")
            EmitNullableCall(right, rt, "get_HasValue")
            ' Different HasValue flags mean exactly one side is null: == gives false and != gives
            ' true. Equal flags go on, and a false flag then means both are null: == gives true,
            ' for example (int?)null == null.
            _il.Emit(OpCodes.Bne_Un, none)
            EmitNullableCall(left, lt, "get_HasValue")
            _il.Emit(OpCodes.Brfalse, bothNull)
            EmitNullableCall(left, lt, "GetValueOrDefault")
            EmitNullableCall(right, rt, "GetValueOrDefault")
            EmitLiftedCore(op, lu, ru, GetType(Boolean), checked, user)
            _il.Emit(OpCodes.Br, done)
            _il.MarkLabel(bothNull)
            _il.Emit(If(op = PrimitiveOperator.Equals, OpCodes.Ldc_I4_1, OpCodes.Ldc_I4_0))
            _il.Emit(OpCodes.Br, done)
            _il.MarkLabel(none)
            _il.Emit(If(op = PrimitiveOperator.Equals, OpCodes.Ldc_I4_0, OpCodes.Ldc_I4_1))
            _il.MarkLabel(done)
            Return
        End If
        Dim dominant As Label = _il.DefineLabel()
        Dim logic As Boolean = lu Is GetType(Boolean) AndAlso (op = PrimitiveOperator.BitAnd OrElse op = PrimitiveOperator.BitOr)
        If logic Then
            ' bool? & and |: false (true for |) when either is, else null when either is null.
            For Each side As LocalBuilder In New LocalBuilder() {left, right}
                Dim skip As Label = _il.DefineLabel()
                EmitNullableCall(side, lt, "GetValueOrDefault")
                ' For |, a side whose value is true decides the result as true. For &, a false
                ' value that HasValue confirms decides the result as false. For example null &
                ' false gives false, and null & true goes on to the null check below and gives
                ' null.
                _il.Emit(OpCodes.Brtrue, If(op = PrimitiveOperator.BitOr, dominant, skip))
                If op = PrimitiveOperator.BitAnd Then
                    EmitNullableCall(side, lt, "get_HasValue")
                    _il.Emit(OpCodes.Brtrue, dominant)
                End If
                _il.MarkLabel(skip)
            Next
        End If
        EmitNullableCall(left, lt, "get_HasValue")
        EmitNullableCall(right, rt, "get_HasValue")
        ' Any remaining null side makes the result null, or false for a relational operator whose
        ' result is plain bool.
        _il.Emit(OpCodes.And)
        _il.Emit(OpCodes.Brfalse, none)
        EmitNullableCall(left, lt, "GetValueOrDefault")
        EmitNullableCall(right, rt, "GetValueOrDefault")
        If result Is GetType(Boolean) Then
            EmitLiftedCore(op, lu, ru, result, checked, user)
        Else
            Dim u As Type = CSharpProvider.NullableUnderlying(result)
            EmitLiftedCore(op, lu, ru, u, checked, user)
            ' Non-bool results are computed on the underlying types and then wrapped in the
            ' nullable result type.
            _il.Emit(OpCodes.Newobj, NullableConstructor(result))
        End If
        _il.Emit(OpCodes.Br, done)
        If logic Then
            _il.MarkLabel(dominant)
            _il.Emit(If(op = PrimitiveOperator.BitOr, OpCodes.Ldc_I4_1, OpCodes.Ldc_I4_0))
            ' The deciding value, false for & or true for |, wrapped as bool?.
            _il.Emit(OpCodes.Newobj, NullableConstructor(result))
            _il.Emit(OpCodes.Br, done)
        End If
        _il.MarkLabel(none)
        If result Is GetType(Boolean) Then _il.Emit(OpCodes.Ldc_I4_0) Else EmitDefault(result)
        _il.MarkLabel(done)
    End Sub

    ''' <summary>"a ?? b" with a nullable a.</summary>
    Private Sub EmitNullableCoalesce(ByVal c As CoalesceExpression)
        Dim l As Type = ResultOf(c.Left)
        Dim tmp As LocalBuilder = _il.DeclareLocal(ClrType(l))
        Dim useRight As Label = _il.DefineLabel(), done As Label = _il.DefineLabel()
        EmitExpr(c.Left)
        _il.Emit(OpCodes.Stloc, tmp)
        EmitNullableCall(tmp, l, "get_HasValue")
        _il.Emit(OpCodes.Brfalse, useRight)
        ' When the result is a's own nullable type, the stored value is returned unchanged.
        ' Otherwise the value is converted to the chosen result type, for example int to double.
        If c.ResultType Is l Then
            _il.Emit(OpCodes.Ldloc, tmp)
        Else
            EmitNullableCall(tmp, l, "GetValueOrDefault")
            EmitConvert(CSharpProvider.NullableUnderlying(l), c.ResultType, False)
        End If
        _il.Emit(OpCodes.Br, done)
        _il.MarkLabel(useRight)
        ' The right operand is evaluated only when the left one is null. Binding has already
        ' coerced it, or its type is already the result type.
        EmitExpr(c.Right)
        _il.MarkLabel(done)
    End Sub
#End Region
End Class

End Namespace
