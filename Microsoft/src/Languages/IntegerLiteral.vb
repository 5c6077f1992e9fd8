' Defines IntegerLiteral as a choice of two productions, a DecimalIntegerLiteral or a
' HexadecimalIntegerLiteral, so any change to either integer token changes what this one accepts.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "IntegerLiteral", ""), Authoring.Classifications.Literal()> _
Public Class [IntegerLiteral]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As [DecimalIntegerLiteral]
    End Class
    Public Class __Production1
        <Term(0)> Friend Shared __Term0 As [HexadecimalIntegerLiteral]
    End Class
End Class
End Namespace
