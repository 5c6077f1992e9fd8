' Defines QuoteEscapeSequence as two __lit32 terms in a row, the same term that opens and closes
' both string literal tokens.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "QuoteEscapeSequence", "")> _
Friend Class [QuoteEscapeSequence]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As __lit32
        <Term(1)> Friend Shared __Term1 As __lit32
    End Class
End Class
End Namespace
