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
        ''' closer __lit4.
        ''' </summary>
        <Term(0)> Friend Shared __Term0 As __lit3
        <Term(1)> Friend Shared __Term1 As ICollection(Of lit0, Unbounded, [DelimitedCommentString])
        <Term(2)> Friend Shared __Term2 As __lit4
    End Class
End Class
End Namespace
