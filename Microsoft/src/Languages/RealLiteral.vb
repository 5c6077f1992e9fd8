' Defines RealLiteral as four alternatives, each starting with an optional Sign: digits, __lit24
' and digits; __lit24 and digits with no leading part; digits with a required ExponentPart; or
' digits with a required RealTypeSuffix.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "RealLiteral", ""), Authoring.Classifications.Literal()> _
Public Class [RealLiteral]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        ''' <summary>
        ''' The first two alternatives differ only in whether a DecimalLiteral precedes __lit24, so
        ''' a body with digits on both sides fits the first and one starting at __lit24 fits the
        ''' second.
        ''' </summary>
        <Term(0)> Friend Shared __Term0 As ICollection(Of lit0, lit1, Sign)
        <Term(1)> Friend Shared __Term1 As [DecimalLiteral]
        <Term(2)> Friend Shared __Term2 As __lit24
        <Term(3)> Friend Shared __Term3 As [DecimalLiteral]
        <Term(4)> Friend Shared __Term4 As ICollection(Of lit0, lit1, ExponentPart)
        <Term(5)> Friend Shared __Term5 As ICollection(Of lit0, lit1, RealTypeSuffix)
    End Class
    Public Class __Production1
        <Term(0)> Friend Shared __Term0 As ICollection(Of lit0, lit1, Sign)
        <Term(1)> Friend Shared __Term1 As __lit24
        <Term(2)> Friend Shared __Term2 As [DecimalLiteral]
        <Term(3)> Friend Shared __Term3 As ICollection(Of lit0, lit1, ExponentPart)
        <Term(4)> Friend Shared __Term4 As ICollection(Of lit0, lit1, RealTypeSuffix)
    End Class
    Public Class __Production2
        <Term(0)> Friend Shared __Term0 As ICollection(Of lit0, lit1, Sign)
        <Term(1)> Friend Shared __Term1 As [DecimalLiteral]
        ''' <summary>
        ''' Without __lit24 the exponent is required here, and the last alternative requires the
        ''' suffix, so digits alone match none of the four alternatives.
        ''' </summary>
        <Term(2)> Friend Shared __Term2 As [ExponentPart]
        <Term(3)> Friend Shared __Term3 As ICollection(Of lit0, lit1, RealTypeSuffix)
    End Class
    Public Class __Production3
        <Term(0)> Friend Shared __Term0 As ICollection(Of lit0, lit1, Sign)
        <Term(1)> Friend Shared __Term1 As [DecimalLiteral]
        <Term(2)> Friend Shared __Term2 As [RealTypeSuffix]
    End Class
End Class
End Namespace
