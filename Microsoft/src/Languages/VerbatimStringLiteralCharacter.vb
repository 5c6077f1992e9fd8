' Defines one unit of a verbatim string as either a SingleVerbatimStringLiteralCharacter or a
' QuoteEscapeSequence; no other escape form appears among its alternatives.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "VerbatimStringLiteralCharacter", "")> _
Friend Class [VerbatimStringLiteralCharacter]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As [SingleVerbatimStringLiteralCharacter]
    End Class
    Public Class __Production1
        <Term(0)> Friend Shared __Term0 As [QuoteEscapeSequence]
    End Class
End Class
End Namespace
