Imports System.Reflection
Imports Microsoft.Modeling.CSharp

Namespace Modeling.Languages

' Accessibility: a member or nested type is used only where its access allows. The sources are one
' assembly, so internal and protected internal declared there count as public; a private one is
' accessible in the text of its type (nested types included), a protected one also in the types
' derived from it. Imported members are public or protected (Wrap leaves out the rest).
Partial Public Class LanguageCompiler
    ''' <summary>The declared type whose text the scope is in; Nothing outside every type.</summary>
    Private Shared Function TypeOfScope(ByVal scope As Scope) As SourceType
        While scope IsNot Nothing
            If scope.Type IsNot Nothing Then Return scope.Type
            scope = scope.Parent
        End While
        Return Nothing
    End Function

    Private Shared Function DefinitionOf(ByVal t As Type) As Type
        If TypeOf t Is ConstructedType AndAlso Not t.IsArray Then Return t.GetGenericTypeDefinition()
        If t IsNot Nothing AndAlso Not TypeOf t Is SourceType AndAlso t.IsGenericType AndAlso Not t.IsGenericTypeDefinition Then Return t.GetGenericTypeDefinition()
        Return t
    End Function

    ''' <summary>
    ''' Can code in the scope use what <paramref name="owner"/> declares as private (neither flag:
    ''' public) or protected?
    ''' </summary>
    Private Shared Function AccessibleIn(ByVal owner As Type, ByVal isPrivate As Boolean, ByVal isProtected As Boolean, ByVal scope As Scope) As Boolean
        If Not isPrivate AndAlso Not isProtected Then Return True
        owner = DefinitionOf(owner)
        Dim t As Type = TypeOfScope(scope)
        While t IsNot Nothing
            If t Is owner Then Return True
            If isProtected Then
                Dim b As Type = t.BaseType
                While b IsNot Nothing
                    If DefinitionOf(b) Is owner Then Return True
                    b = b.BaseType
                End While
            End If
            t = t.DeclaringType
        End While
        Return False
    End Function

    ''' <summary>Is the imported member (or accessor) public? Otherwise it is protected.</summary>
    Private Shared Function IsPublicInfo(ByVal info As MemberInfo) As Boolean
        If TypeOf info Is FieldInfo Then Return DirectCast(info, FieldInfo).IsPublic
        If TypeOf info Is MethodBase Then Return DirectCast(info, MethodBase).IsPublic
        If TypeOf info Is EventInfo Then Return DirectCast(info, EventInfo).GetAddMethod(True).IsPublic
        Dim p As PropertyInfo = DirectCast(info, PropertyInfo)
        For Each a As MethodInfo In New MethodInfo() {p.GetGetMethod(True), p.GetSetMethod(True)}
            If a IsNot Nothing AndAlso a.IsPublic Then Return True
        Next
        Return False
    End Function

    ''' <summary>Can code in the scope use the member (an accessor: by itself)?</summary>
    Private Shared Function IsAccessible(ByVal m As MemberSymbol, ByVal scope As Scope) As Boolean
        If m Is Nothing OrElse m.DeclaringType Is Nothing Then Return True
        If m.Info IsNot Nothing Then Return AccessibleIn(m.DeclaringType, False, Not IsPublicInfo(m.Info), scope)
        If m.HasModifier(MemberModifierCode.Public) OrElse m.HasModifier(MemberModifierCode.Internal) Then Return True
        Dim isProtected As Boolean = m.HasModifier(MemberModifierCode.Protected)
        Return AccessibleIn(m.DeclaringType, Not isProtected, isProtected, scope)
    End Function

    ''' <summary>Can code in the scope use the type (a nested one may be private or protected)?</summary>
    Private Shared Function IsAccessibleType(ByVal t As Type, ByVal scope As Scope) As Boolean
        Dim st As SourceType = TryCast(DefinitionOf(t), SourceType)
        If st IsNot Nothing Then
            If st.DeclaringType Is Nothing OrElse st.HasModifier(MemberModifierCode.Public) OrElse st.HasModifier(MemberModifierCode.Internal) Then Return True
            Dim isProtected As Boolean = st.HasModifier(MemberModifierCode.Protected)
            Return AccessibleIn(st.DeclaringType, Not isProtected, isProtected, scope)
        End If
        If t.IsNested AndAlso Not t.IsGenericParameter Then Return AccessibleIn(t.DeclaringType, False, Not t.IsNestedPublic, scope)
        Return True
    End Function

    ''' <summary>The error at a use of what the scope cannot access.</summary>
    Private Sub ReportInaccessible(ByVal at As IAst, ByVal what As Object)
        Dim name As String
        If TypeOf what Is Type Then
            name = N(DirectCast(what, Type))
        ElseIf TypeOf what Is MethodSymbol Then
            name = If(DirectCast(what, MethodSymbol).IsConstructor, N(DirectCast(what, MethodSymbol).DeclaringType) & ".", "") & DirectCast(what, MethodSymbol).Signature()
        Else
            Dim m As MemberSymbol = DirectCast(what, MemberSymbol)
            name = If(TypeOf m Is PropertySymbol, PropertyName(DirectCast(m, PropertySymbol)), N(m.DeclaringType) & "." & m.Name)
        End If
        ReportError(at, "'" & name & "' is inaccessible due to its protection level")
    End Sub

    ''' <summary>A property or indexer as messages name it.</summary>
    Private Function PropertyName(ByVal p As PropertySymbol) As String
        Return N(p.DeclaringType) & "." & If(p.ParameterTypes.Length > 0, "this", p.Name)
    End Function

    ''' <summary>The members the current scope can access; <paramref name="inaccessible"/> is the first left out.</summary>
    Private Function AccessibleMembers(Of T As MemberSymbol)(ByVal members As List(Of T), ByRef inaccessible As MemberSymbol) As List(Of T)
        Dim result As New List(Of T)
        For Each m As T In members
            If IsAccessible(m, _scope) Then
                result.Add(m)
            ElseIf inaccessible Is Nothing Then
                inaccessible = m
            End If
        Next
        Return result
    End Function

    ''' <summary>The constructors of <paramref name="t"/> the current scope can access; <paramref name="hidden"/>: those it cannot.</summary>
    Private Function AccessibleConstructors(ByVal t As Type, ByRef hidden As List(Of MethodSymbol)) As List(Of MethodSymbol)
        Dim result As New List(Of MethodSymbol)
        hidden = New List(Of MethodSymbol)
        For Each c As MethodSymbol In LookupConstructors(t)
            If IsAccessible(c, _scope) Then result.Add(c) Else hidden.Add(c)
        Next
        Return result
    End Function

    ''' <summary>Hook of a failed overload resolution: True (reported) when the call would be to one of the <paramref name="hidden"/> candidates.</summary>
    Private Function ReportHiddenCandidate(ByVal candidates As List(Of MethodSymbol), ByVal hidden As List(Of MethodSymbol), ByVal infos As List(Of ArgumentInfo), ByVal typeArguments As Type(), ByVal at As IAst) As Boolean
        If hidden Is Nothing OrElse hidden.Count = 0 Then Return False
        Dim all As New List(Of MethodSymbol)(candidates)
        all.AddRange(hidden)
        Dim expanded As Boolean, ambiguous As Boolean
        Dim best As MethodSymbol = _provider.ResolveOverload(all, infos, typeArguments, expanded, ambiguous)
        If best Is Nothing OrElse Not hidden.Contains(best) Then Return False
        ReportInaccessible(at, best)
        Return True
    End Function

    ''' <summary>A type found by name: reported (False) when the scope cannot access it.</summary>
    Private Function CheckTypeAccess(ByVal found As Object, ByVal at As IAst, ByVal scope As Scope) As Boolean
        If Not TypeOf found Is Type OrElse IsAccessibleType(DirectCast(found, Type), scope) Then Return True
        ReportInaccessible(at, found)
        Return False
    End Function
End Class

End Namespace
