' Defines DecimalDigit as one __lit13 term; DecimalLiteral and HexDigit both build on it, so a
' change here alters both.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Authoring.Classifications.Literal(), Token(TokenModifiers.None, "DecimalDigit", "")> _
Public Class [DecimalDigit]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As __lit13
    End Class
End Class
End Namespace
