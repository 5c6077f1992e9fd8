' Defines one unit inside a regular string as four alternatives: a
' SingleRegularStringLiteralCharacter, or a simple, hexadecimal or Unicode escape sequence.
' SingleCharacter offers the same three escapes, pairing them with RegularCharacter instead.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "RegularStringLiteralCharacter", "")> _
Friend Class [RegularStringLiteralCharacter]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As [SingleRegularStringLiteralCharacter]
    End Class
    Public Class __Production1
        <Term(0)> Friend Shared __Term0 As [SimpleEscapeSequence]
    End Class
    Public Class __Production2
        <Term(0)> Friend Shared __Term0 As [HexadecimalEscapeSequence]
    End Class
    Public Class __Production3
        <Term(0)> Friend Shared __Term0 As [UnicodeEscapeSequence]
    End Class
End Class
End Namespace
