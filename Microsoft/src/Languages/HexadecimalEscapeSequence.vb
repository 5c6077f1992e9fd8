' Defines a hexadecimal escape as __lit29, two required HexDigit terms, then an optional HexPair.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "HexadecimalEscapeSequence", "")> _
Friend Class [HexadecimalEscapeSequence]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As __lit29
        <Term(1)> Friend Shared __Term1 As [HexDigit]
        <Term(2)> Friend Shared __Term2 As [HexDigit]
        ''' <summary>
        ''' With the pair optional, the escape holds two or four hex digits; given three, the pair
        ''' fails and the token ends after two.
        ''' </summary>
        <Term(3)> Friend Shared __Term3 As ICollection(Of lit0, lit1, HexPair)
    End Class
End Class
End Namespace
