' Defines the CharacterLiteral token as exactly one SingleCharacter between two __lit30 terms, so
' an empty body or a two-character body fails this production.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "CharacterLiteral", ""), Authoring.Classifications.[String]()> _
Public Class [CharacterLiteral]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As __lit30
        <Term(1)> Friend Shared __Term1 As [SingleCharacter]
        <Term(2)> Friend Shared __Term2 As __lit30
    End Class
End Class
End Namespace
