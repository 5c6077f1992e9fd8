' Defines HexDigit as three alternatives: __lit18, __lit19 or a DecimalDigit. HexPair, both escape
' sequences and HexadecimalIntegerLiteral consume it, so edits here reach each of them.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "HexDigit", "")> _
Friend Class [HexDigit]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As __lit18
    End Class
    Public Class __Production1
        <Term(0)> Friend Shared __Term0 As __lit19
    End Class
    Public Class __Production2
        <Term(0)> Friend Shared __Term0 As [DecimalDigit]
    End Class
End Class
End Namespace
