' Defines one __lit33 term as a verbatim string character, which VerbatimStringLiteralCharacter
' offers beside QuoteEscapeSequence, the doubled __lit32.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "SingleVerbatimStringLiteralCharacter", "")> _
Friend Class [SingleVerbatimStringLiteralCharacter]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As __lit33
    End Class
End Class
End Namespace
