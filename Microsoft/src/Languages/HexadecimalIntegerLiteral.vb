' Defines HexadecimalIntegerLiteral as a HexPrefix, one or more HexDigit terms, and an optional
' IntegerTypeSuffix.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Authoring.Classifications.Literal(), Token(TokenModifiers.None, "HexadecimalIntegerLiteral", "")> _
Public Class [HexadecimalIntegerLiteral]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As [HexPrefix]
        ''' <summary>
        ''' At least one digit is required, so a prefix alone does not match this production.
        ''' </summary>
        <Term(1)> Friend Shared __Term1 As ICollection(Of lit1, Unbounded, [HexDigit])
        <Term(2)> Friend Shared __Term2 As ICollection(Of lit0, lit1, IntegerTypeSuffix)
    End Class
End Class
End Namespace
