' Defines the non-escape alternative of RegularStringLiteralCharacter as one __lit31 term, matched
' once per character inside a regular string.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "SingleRegularStringLiteralCharacter", "")> _
Friend Class [SingleRegularStringLiteralCharacter]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As __lit31
    End Class
End Class
End Namespace
