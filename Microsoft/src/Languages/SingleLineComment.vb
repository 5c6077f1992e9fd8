' Defines SingleLineComment as __lit2 followed by zero or more InputCharacter terms, so the opener
' alone already forms a complete comment.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "SingleLineComment", "")> _
Friend Class [SingleLineComment]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As __lit2
        <Term(1)> Friend Shared __Term1 As ICollection(Of lit0, Unbounded, [InputCharacter])
    End Class
End Class
End Namespace
