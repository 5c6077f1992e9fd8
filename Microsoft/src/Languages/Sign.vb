' Defines Sign as either __lit21 or __lit22; ExponentPart and every RealLiteral alternative accept
' at most one of them.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "Sign", "")> _
Friend Class [Sign]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As __lit21
    End Class
    Public Class __Production1
        <Term(0)> Friend Shared __Term0 As __lit22
    End Class
End Class
End Namespace
