' Defines RegularCharacter as one __lit25 term, the alternative of SingleCharacter that is not an
' escape sequence.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "RegularCharacter", "")> _
Friend Class [RegularCharacter]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As __lit25
    End Class
End Class
End Namespace
