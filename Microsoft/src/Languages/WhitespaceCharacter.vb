' Defines WhitespaceCharacter as one __lit1 term, of which Whitespace needs at least one to match.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "WhitespaceCharacter", "")> _
Friend Class [WhitespaceCharacter]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As __lit1
    End Class
End Class
End Namespace
