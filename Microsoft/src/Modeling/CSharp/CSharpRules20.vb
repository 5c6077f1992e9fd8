Imports Microsoft.Modeling.Languages
Imports Microsoft.Modeling.Languages.Expressions

Namespace Modeling.CSharp

' The rules of C# 2.0 beyond the core: type parameters, nullable types (lifted conversions and
' operators) and pointers.
Partial Public Class CSharpProvider

    ''' <summary>Is <paramref name="t"/> a nullable type (System.Nullable of a value type)?</summary>
    Public Shared Function IsNullable(ByVal t As Type) As Boolean
        Return t IsNot Nothing AndAlso t.IsGenericType AndAlso Not t.IsGenericTypeDefinition AndAlso t.GetGenericTypeDefinition() Is GetType(Nullable(Of ))
    End Function

    ''' <summary>The T of T?.</summary>
    Public Shared Function NullableUnderlying(ByVal t As Type) As Type
        Return t.GetGenericArguments()(0)
    End Function

    ''' <summary>The T of T?, or the type itself.</summary>
    Public Shared Function LiftedUnderlying(ByVal t As Type) As Type
        Return If(IsNullable(t), NullableUnderlying(t), t)
    End Function

    Private Shared Function IsPointerOrIntegral(ByVal t As Type) As Boolean
        Return t IsNot Nothing AndAlso (t.IsPointer OrElse IsIntegral(Underlying(t)))
    End Function

    ''' <summary>
    ''' The implicit conversions of C# 2.0 between types: a type parameter to its constraints and
    ''' object, T to T? and S? to T? (S to T implicit), any pointer to void*.
    ''' </summary>
    Public Shared Function ImplicitDeclared(ByVal from As Type, ByVal target As Type) As Boolean
        If from Is Nothing OrElse target Is Nothing Then Return False
        If from.IsGenericParameter AndAlso Not IsReferenceType(from) Then
            If target Is GetType(Object) OrElse (from.IsValueType AndAlso target Is GetType(ValueType)) Then Return True
            If DerivesFrom(from.BaseType, target) Then Return True
            If target.IsInterface OrElse target.IsGenericParameter Then Return HasInterface(from, target)
            Return False
        End If
        If IsNullable(target) Then
            Dim u As Type = NullableUnderlying(target)
            If IsNullable(from) Then Return ImplicitType(NullableUnderlying(from), u)
            Return from.IsValueType AndAlso ImplicitType(from, u)
        End If
        Return from.IsPointer AndAlso target.IsPointer AndAlso target.GetElementType() Is GetType(Void)
    End Function

    ''' <summary>The explicit conversions of nullable types, pointers and type parameters.</summary>
    Private Function ExplicitDeclared(ByVal from As Type, ByVal target As Type) As Boolean
        If IsNullable(from) OrElse IsNullable(target) Then
            Dim f As Type = If(IsNullable(from), NullableUnderlying(from), from)
            Dim t As Type = If(IsNullable(target), NullableUnderlying(target), target)
            If Not f.IsValueType OrElse Not t.IsValueType Then Return False
            Return Explicit(f, Nothing, t)
        End If
        If from.IsPointer OrElse target.IsPointer Then Return IsPointerOrIntegral(from) AndAlso IsPointerOrIntegral(target)
        If from.IsGenericParameter OrElse target.IsGenericParameter Then
            Dim other As Type = If(from.IsGenericParameter, target, from)
            Return other Is GetType(Object) OrElse other.IsInterface OrElse other.IsGenericParameter OrElse DerivesFrom(If(from.IsGenericParameter, from, target).BaseType, other) OrElse DerivesFrom(other, If(from.IsGenericParameter, from, target).BaseType)
        End If
        Return False
    End Function

    ''' <summary>Is there a conversion between the types that is not user-defined (standard, explicit included)?</summary>
    Public Function StandardConversion(ByVal from As Type, ByVal target As Type) As Boolean
        If ImplicitType(from, target) OrElse ExplicitDeclared(from, target) Then Return True
        Dim nf As Boolean = NumericCode(from) <> TypeCode.Empty OrElse from.IsEnum
        Dim nt As Boolean = NumericCode(target) <> TypeCode.Empty OrElse target.IsEnum
        If nf AndAlso nt Then Return True
        If IsReferenceType(from) AndAlso IsReferenceType(target) Then
            If DerivesFrom(target, from) OrElse ImplicitReference(target, from) Then Return True
            If from.IsInterface AndAlso (target.IsInterface OrElse Not target.IsSealed OrElse HasInterface(target, from)) Then Return True
            Return target.IsInterface AndAlso Not from.IsSealed
        End If
        Return Boxing(target, from)
    End Function

    ''' <summary>A copy of an operand as an operand of another type (its constant kept), for the rules of lifted operators.</summary>
    Private Shared Function Operand(ByVal e As Expression, ByVal t As Type) As Expression
        Dim x As New SimpleName("")
        x.ResultType = t
        If e.ResultType Is t Then
            x.IsConstant = e.IsConstant
            x.ConstantValue = e.ConstantValue
        End If
        Return x
    End Function

    ''' <summary>
    ''' The lifted forms of the predefined operators on nullable operands and the pointer operators
    ''' (pointer plus or minus an integer, pointer difference, comparison); Nothing for others.
    ''' </summary>
    Private Function DeclaredBinaryOperator(ByVal op As PrimitiveOperator, ByVal left As Expression, ByVal right As Expression, ByRef leftType As Type, ByRef rightType As Type) As Type
        Dim l As Type = left.ResultType
        Dim r As Type = right.ResultType
        Dim isRelational As Boolean = op >= PrimitiveOperator.LessThan AndAlso op <= PrimitiveOperator.NotEquals
        If (l IsNot Nothing AndAlso l.IsPointer) OrElse (r IsNot Nothing AndAlso r.IsPointer) Then
            If isRelational Then
                If (l Is Nothing OrElse l.IsPointer) AndAlso (r Is Nothing OrElse r.IsPointer) Then
                    leftType = If(l, r) : rightType = If(r, l)
                    Return GetType(Boolean)
                End If
                Return Nothing
            End If
            If l IsNot Nothing AndAlso r IsNot Nothing AndAlso l.IsPointer AndAlso r.IsPointer AndAlso op = PrimitiveOperator.Minus AndAlso l Is r Then
                leftType = l : rightType = r
                Return GetType(Long)
            End If
            If op <> PrimitiveOperator.Plus AndAlso op <> PrimitiveOperator.Minus Then Return Nothing
            Dim p As Type = If(l IsNot Nothing AndAlso l.IsPointer, l, r)
            Dim other As Expression = If(p Is l, right, left)
            If p Is r AndAlso op = PrimitiveOperator.Minus Then Return Nothing
            If p.GetElementType() Is GetType(Void) Then Return Nothing
            For Each t As Type In New Type() {GetType(Integer), GetType(UInteger), GetType(Long), GetType(ULong)}
                If Implicit(other.ResultType, other, t) Then
                    If p Is l Then leftType = p : rightType = t Else leftType = t : rightType = p
                    Return p
                End If
            Next
            Return Nothing
        End If
        Dim ln As Boolean = IsNullable(l), rn As Boolean = IsNullable(r)
        If Not (ln OrElse rn) OrElse op = PrimitiveOperator.LogicAnd OrElse op = PrimitiveOperator.LogicOr Then Return Nothing
        If (op = PrimitiveOperator.Equals OrElse op = PrimitiveOperator.NotEquals) AndAlso ((ln AndAlso IsNull(right)) OrElse (rn AndAlso IsNull(left))) Then
            ' any nullable compared with null (T? of a type parameter, a struct without ==)
            leftType = If(ln, l, r) : rightType = leftType
            Return GetType(Boolean)
        End If
        Dim lu As Type = If(ln, NullableUnderlying(l), l)
        Dim ru As Type = If(rn, NullableUnderlying(r), r)
        If IsNull(left) Then lu = ru
        If IsNull(right) Then ru = lu
        If lu Is Nothing OrElse ru Is Nothing OrElse Not lu.IsValueType OrElse Not ru.IsValueType Then Return Nothing
        Dim lt As Type = Nothing, rt As Type = Nothing
        Dim result As Type = BinaryOperator(op, Operand(left, lu), Operand(right, ru), lt, rt)
        If result Is Nothing OrElse lt Is Nothing OrElse Not lt.IsValueType OrElse Not rt.IsValueType Then Return Nothing
        leftType = _compiler.MakeGenericType(GetType(Nullable(Of )), New Type() {lt})
        rightType = _compiler.MakeGenericType(GetType(Nullable(Of )), New Type() {rt})
        If isRelational Then Return GetType(Boolean)
        Return _compiler.MakeGenericType(GetType(Nullable(Of )), New Type() {result})
    End Function
End Class

End Namespace
