Namespace Modeling.Languages

''' <summary>
''' A name of a namespace or type, one segment of a qualified name: "Prefix.Name&lt;TypeArguments&gt;".
''' </summary>
Public Class ScopeExpression
    Inherits Ast
    Implements IScopeExpression

    Private _prefix As IScopeExpression
    Private _name As String
    Private _typeArguments As List(Of IScopeExpression)

    Public Sub New(ByVal prefix As IScopeExpression, ByVal name As String, ByVal typeArguments As List(Of IScopeExpression))
        _prefix = prefix
        _name = name
        _typeArguments = typeArguments
    End Sub

    ''' <summary>The scope the name is looked up in; Nothing for a simple name.</summary>
    Public ReadOnly Property Prefix() As IScopeExpression
        Get
            Return _prefix
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    ''' <summary>
    ''' The type arguments; Nothing for a non-generic name. An unbound generic name ("List&lt;,&gt;")
    ''' has one Nothing item per type parameter.
    ''' </summary>
    Public ReadOnly Property TypeArguments() As List(Of IScopeExpression)
        Get
            Return _typeArguments
        End Get
    End Property
End Class

''' <summary>The global namespace, as in "global::System".</summary>
Public Class GlobalScopeExpression
    Inherits Ast
    Implements IScopeExpression
End Class

''' <summary>The factories of scope expressions (names of namespaces and types).</summary>
Public NotInheritable Class Scopes

    Private Sub New()
    End Sub

    Public Shared Function CreateScopeExpression(ByVal prefix As IScopeExpression, ByVal name As String, Optional ByVal typeArguments As List(Of IScopeExpression) = Nothing) As IScopeExpression
        Return New ScopeExpression(prefix, name, typeArguments)
    End Function

    Public Shared Function CreateScopeExpression(ByVal prefix As IScopeExpression, ByVal name As ParseTokenReference, Optional ByVal typeArguments As List(Of IScopeExpression) = Nothing) As IScopeExpression
        Return New ScopeExpression(prefix, name.GetTextString(), typeArguments)
    End Function

    Public Shared Function CreateScopeExpression(ByVal name As ParseTokenReference, Optional ByVal typeArguments As List(Of IScopeExpression) = Nothing) As IScopeExpression
        Return New ScopeExpression(Nothing, name.GetTextString(), typeArguments)
    End Function

    Public Shared Function CreateSimpleScopeExpression(ByVal name As ParseTokenReference) As IScopeExpression
        Return New ScopeExpression(Nothing, name.GetTextString(), Nothing)
    End Function

    Public Shared Function CreateNestedScopeExpression(ByVal prefix As IScopeExpression, ByVal name As ParseTokenReference) As IScopeExpression
        Return New ScopeExpression(prefix, name.GetTextString(), Nothing)
    End Function

    ''' <summary>The same name as <paramref name="scope"/> (a ScopeExpression) with the type arguments given.</summary>
    Public Shared Function CreateGenericScopeExpression(ByVal scope As IScopeExpression, ByVal typeArguments As List(Of IScopeExpression)) As IScopeExpression
        Dim s As ScopeExpression = TryCast(scope, ScopeExpression)
        If s Is Nothing Then Throw New ArgumentException("a generic scope needs a named scope", "scope")
        Return New ScopeExpression(s.Prefix, s.Name, typeArguments)
    End Function

    Public Shared Function CreateGlobalScopeExpression() As IScopeExpression
        Return New GlobalScopeExpression()
    End Function

    ''' <summary>A dotted name such as "System.Int32" as nested scope expressions, the last segment outermost.</summary>
    Public Shared Function ParseScopeExpression(ByVal dottedName As String) As IScopeExpression
        Dim result As IScopeExpression = Nothing
        For Each segment As String In dottedName.Split("."c)
            result = New ScopeExpression(result, segment, Nothing)
        Next
        Return result
    End Function
End Class

End Namespace
