' Defines the body of a CharacterLiteral as four alternatives: a RegularCharacter, or a simple,
' Unicode or hexadecimal escape sequence. Exactly one is taken between the two __lit30 delimiters,
' so only one character or escape fits.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "SingleCharacter", "")> _
Friend Class [SingleCharacter]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As [RegularCharacter]
    End Class
    Public Class __Production1
        <Term(0)> Friend Shared __Term0 As [SimpleEscapeSequence]
    End Class
    Public Class __Production2
        <Term(0)> Friend Shared __Term0 As [UnicodeEscapeSequence]
    End Class
    Public Class __Production3
        <Term(0)> Friend Shared __Term0 As [HexadecimalEscapeSequence]
    End Class
End Class
End Namespace
