' Defines the term allowed after __lit27 in a SimpleEscapeSequence as the single __lit26 term.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "SimpleEscapeSequenceCharacter", "")> _
Friend Class [SimpleEscapeSequenceCharacter]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As __lit26
    End Class
End Class
End Namespace
