Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
''' <summary>
''' A name: a Letter followed by any number of letters and digits. Keyword tokens win over it on the
''' same text.
''' </summary>
<Token(TokenModifiers.None, "Identifier", "")> _
Public Class Identifier
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As [Letter]
        <Term(1)> Friend Shared __Term1 As ICollection(Of lit0, Unbounded, IdentifierPart)
    End Class

    <Token(TokenModifiers.None, "IdentifierPart", "")> _
    Friend Class IdentifierPart
        Public Shared __ReturnType As ParseTokenReference
        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As [Letter]
        End Class
        Public Class __Production1
            <Term(0)> Friend Shared __Term0 As [DecimalDigit]
        End Class
    End Class
End Class
End Namespace
