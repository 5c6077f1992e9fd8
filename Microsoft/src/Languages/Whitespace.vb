' Defines the Whitespace token as one or more WhitespaceCharacter terms in a row, with no upper
' bound, classified as whitespace.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Authoring.Classifications.Whitespace(), Authoring.Tag(0), Token(TokenModifiers.None, "Whitespace", "")> _
Public Class [Whitespace]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As ICollection(Of lit1, Unbounded, [WhitespaceCharacter])
    End Class
End Class
End Namespace
