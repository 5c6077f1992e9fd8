' Defines HexPair as exactly two consecutive HexDigit terms; HexadecimalEscapeSequence takes it as
' an optional extra pair after its own two digits.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "HexPair", "")> _
Friend Class [HexPair]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As [HexDigit]
        <Term(1)> Friend Shared __Term1 As [HexDigit]
    End Class
End Class
End Namespace
