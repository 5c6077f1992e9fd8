Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "DelimitedComment", "")> _
Friend Class [DelimitedComment]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        ''' <summary>
        ''' Terms match in Term order: opener __lit3, repeated DelimitedCommentString pieces, then
        ''' the closer: one or more __lit6 ("*") and __lit140 ("/"), as in "**/".
        ''' </summary>
        <Term(0)> Friend Shared __Term0 As __lit3
        <Term(1)> Friend Shared __Term1 As ICollection(Of lit0, Unbounded, [DelimitedCommentString])
        <Term(2)> Friend Shared __Term2 As ICollection(Of lit1, Unbounded, __lit6)
        <Term(3)> Friend Shared __Term3 As __lit140
    End Class
End Class
End Namespace
