' Defines InputCharacter as one __lit0 term, which SingleLineComment repeats zero or more times
' after its opener.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "InputCharacter", "")> _
Friend Class [InputCharacter]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As __lit0
    End Class
End Class
End Namespace
