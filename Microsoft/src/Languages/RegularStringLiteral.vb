' Defines RegularStringLiteral as __lit32, zero or more RegularStringLiteralCharacter items, and a
' closing __lit32, so an empty body between the delimiters is allowed.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "RegularStringLiteral", ""), Authoring.Classifications.[String]()> _
Public Class [RegularStringLiteral]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As __lit32
        <Term(1)> Friend Shared __Term1 As ICollection(Of lit0, Unbounded, [RegularStringLiteralCharacter])
        <Term(2)> Friend Shared __Term2 As __lit32
    End Class
End Class
End Namespace
