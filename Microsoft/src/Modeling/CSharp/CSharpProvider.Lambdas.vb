Imports Microsoft.Modeling.Languages
Imports Microsoft.Modeling.Languages.Expressions

Namespace Modeling.CSharp

' The rules for anonymous functions: their conversion to delegate types and the second phase of
' type inference, where a lambda's return type fixes type parameters once its parameters' are.
Partial Public Class CSharpProvider

    ''' <summary>Hook of Implicit: an unbound anonymous function converts to a delegate type its body binds with.</summary>
    Private Function ImplicitClosure(ByVal source As Expression, ByVal target As Type, ByRef result As Boolean) As Boolean
        Dim e As ClosureExpression = TryCast(source, ClosureExpression)
        If e Is Nothing OrElse e.ResultType IsNot Nothing Then Return False
        result = _compiler.ClosureConvertible(e, target)
        Return True
    End Function

    ''' <summary>
    ''' Hook of Better: an anonymous function converts better to the one of two delegate types with the
    ''' same parameter types whose return type its own (inferred) return type converts to better.
    ''' </summary>
    Private Function BetterClosureConversion(ByVal source As Expression, ByVal t1 As Type, ByVal t2 As Type) As Integer
        Dim e As ClosureExpression = TryCast(source, ClosureExpression)
        If e Is Nothing OrElse e.ResultType IsNot Nothing OrElse Not IsDelegate(t1) OrElse Not IsDelegate(t2) Then Return 0
        Dim i1 As MethodSymbol = _compiler.FindInvoke(t1)
        Dim i2 As MethodSymbol = _compiler.FindInvoke(t2)
        If i1 Is Nothing OrElse i2 Is Nothing OrElse i1.ParameterTypes.Length <> i2.ParameterTypes.Length Then Return 0
        For k As Integer = 0 To i1.ParameterTypes.Length - 1
            If i1.ParameterTypes(k) IsNot i2.ParameterTypes(k) Then Return 0
        Next
        Dim x As Type = _compiler.InferClosureReturnType(e, i1.ParameterTypes)
        If x Is Nothing OrElse x Is GetType(Void) Then Return 0
        If i1.ReturnType Is GetType(Void) OrElse i2.ReturnType Is GetType(Void) Then Return If(i1.ReturnType Is i2.ReturnType, 0, If(i1.ReturnType Is GetType(Void), 2, 1))
        Return BetterConversion(x, i1.ReturnType, i2.ReturnType)
    End Function

    ''' <summary>The return type of the method of the group that arguments of <paramref name="types"/> call; Nothing when none.</summary>
    Private Function MethodGroupReturnType(ByVal g As MethodGroup, ByVal types As Type(), ByVal modes As VariableProperty()) As Type
        Dim args As List(Of ArgumentInfo) = _compiler.GroupArguments(g, types, modes)
        Dim expanded As Boolean, ambiguous As Boolean
        Dim m As MethodSymbol = ResolveOverload(g.Methods, args, g.TypeArguments, expanded, ambiguous)
        Return If(m Is Nothing, Nothing, m.ReturnType)
    End Function

    ''' <summary>Does <paramref name="t"/> mention a type parameter of <paramref name="gps"/> not yet inferred?</summary>
    Private Shared Function Unfixed(ByVal t As Type, ByVal gps As Type(), ByVal result As Type()) As Boolean
        If t.IsGenericParameter Then
            Dim i As Integer = Array.IndexOf(gps, t)
            Return i >= 0 AndAlso result(i) Is Nothing
        End If
        If t.HasElementType Then Return Unfixed(t.GetElementType(), gps, result)
        If t.IsGenericType Then
            For Each a As Type In t.GetGenericArguments()
                If Unfixed(a, gps, result) Then Return True
            Next
        End If
        Return False
    End Function

    ''' <summary>
    ''' Hook of InferTypeArguments: for each anonymous function or method group argument whose delegate
    ''' parameter type has its parameter types inferred, the return type of the function (bound with them,
    ''' or of the method the group's overload resolution picks with them) infers
    ''' the delegate's return type; repeated while something new is inferred. False on a conflict.
    ''' </summary>
    Private Function InferFromClosures(ByVal m As MethodSymbol, ByVal args As IList(Of ArgumentInfo), ByVal gps As Type(), ByVal result As Type()) As Boolean
        ' The declared parameter types of an explicitly typed anonymous function infer its delegate's first.
        For i As Integer = 0 To Math.Min(args.Count, m.ParameterTypes.Length) - 1
            Dim e As ClosureExpression = TryCast(args(i).Expression, ClosureExpression)
            If e Is Nothing OrElse e.ResultType IsNot Nothing OrElse Not IsDelegate(m.ParameterTypes(i)) Then Continue For
            Dim declared As Type() = _compiler.ExplicitClosureParameterTypes(e)
            Dim invoke As MethodSymbol = _compiler.FindInvoke(m.ParameterTypes(i))
            If declared Is Nothing OrElse invoke Is Nothing OrElse declared.Length <> invoke.ParameterTypes.Length Then Continue For
            For k As Integer = 0 To declared.Length - 1
                If Not Infer(declared(k), invoke.ParameterTypes(k), gps, result) Then Return False
            Next
        Next
        Dim done As New List(Of Integer)
        Dim progress As Boolean = True
        While progress
            progress = False
            For i As Integer = 0 To Math.Min(args.Count, m.ParameterTypes.Length) - 1
                Dim e As ClosureExpression = TryCast(args(i).Expression, ClosureExpression)
                Dim g As MethodGroup = If(args(i).Type Is Nothing AndAlso args(i).Expression IsNot Nothing, TryCast(args(i).Expression.Symbol, MethodGroup), Nothing)
                If (e Is Nothing OrElse e.ResultType IsNot Nothing) AndAlso g Is Nothing OrElse done.Contains(i) Then Continue For
                Dim p As Type = m.ParameterTypes(i)
                If Not IsDelegate(p) Then Continue For
                Dim invoke As MethodSymbol = _compiler.FindInvoke(p)
                If invoke Is Nothing Then Continue For
                Dim ready As Boolean = True
                For Each pt As Type In invoke.ParameterTypes
                    If Unfixed(pt, gps, result) Then ready = False
                Next
                If Not ready Then Continue For
                done.Add(i)
                If Not Unfixed(invoke.ReturnType, gps, result) Then Continue For
                Dim types(invoke.ParameterTypes.Length - 1) As Type
                For k As Integer = 0 To types.Length - 1
                    types(k) = _compiler.Substitute(invoke.ParameterTypes(k), Nothing, result)
                Next
                Dim returned As Type = If(g Is Nothing, _compiler.InferClosureReturnType(e, types), MethodGroupReturnType(g, types, invoke.ParameterModes))
                If returned Is Nothing OrElse returned Is GetType(Void) Then Return False
                If Not Infer(returned, invoke.ReturnType, gps, result) Then Return False
                progress = True
            Next
        End While
        Return True
    End Function
End Class

End Namespace
