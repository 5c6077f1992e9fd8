' Defines ExponentPart as __lit20, an optional Sign, then a DecimalLiteral, which RealLiteral
' appends after its digits.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "ExponentPart", "")> _
Friend Class [ExponentPart]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As __lit20
        ''' <summary>
        ''' Zero or one Sign, so the exponent may also be unsigned.
        ''' </summary>
        <Term(1)> Friend Shared __Term1 As ICollection(Of lit0, lit1, Sign)
        <Term(2)> Friend Shared __Term2 As [DecimalLiteral]
    End Class
End Class
End Namespace
