' Defines SimpleEscapeSequence as __lit27 followed by exactly one SimpleEscapeSequenceCharacter;
' SingleCharacter and RegularStringLiteralCharacter both accept it as an alternative.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "SimpleEscapeSequence", "")> _
Friend Class [SimpleEscapeSequence]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As __lit27
        <Term(1)> Friend Shared __Term1 As [SimpleEscapeSequenceCharacter]
    End Class
End Class
End Namespace
