Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "DelimitedCommentString", "")> _
Friend Class [DelimitedCommentString]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As __lit5
    End Class
    ''' <summary>
    ''' Second alternative: one or more __lit6 ("*"), then __lit7 (neither "*" nor "/"), so that no
    ''' "*/" stands inside a comment.
    ''' </summary>
    Public Class __Production1
        <Term(0)> Friend Shared __Term0 As ICollection(Of lit1, Unbounded, __lit6)
        <Term(1)> Friend Shared __Term1 As __lit7
    End Class
End Class
End Namespace
