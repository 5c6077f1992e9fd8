' Defines DecimalIntegerLiteral as one DecimalLiteral followed by an optional integer suffix.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Authoring.Classifications.Literal(), Token(TokenModifiers.None, "DecimalIntegerLiteral", "")> _
Public Class [DecimalIntegerLiteral]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As [DecimalLiteral]
        ''' <summary>
        ''' The lit0, lit1 bounds allow zero or one IntegerTypeSuffix, which itself allows unsigned,
        ''' long, or both in either order.
        ''' </summary>
        <Term(1)> Friend Shared __Term1 As ICollection(Of lit0, lit1, IntegerTypeSuffix)
    End Class
End Class
End Namespace
