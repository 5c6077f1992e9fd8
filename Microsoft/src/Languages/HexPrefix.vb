' Defines HexPrefix as two alternative productions, __lit16 or __lit17, one of which
' HexadecimalIntegerLiteral requires before its digits.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "HexPrefix", "")> _
Friend Class [HexPrefix]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As __lit16
    End Class
    Public Class __Production1
        <Term(0)> Friend Shared __Term0 As __lit17
    End Class
End Class
End Namespace
