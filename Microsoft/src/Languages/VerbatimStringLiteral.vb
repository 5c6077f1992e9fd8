' Defines VerbatimStringLiteral as __lit34, an opening __lit32, zero or more
' VerbatimStringLiteralCharacter items, and a closing __lit32.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "VerbatimStringLiteral", ""), Authoring.Classifications.[String]()> _
Public Class [VerbatimStringLiteral]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As __lit34
        ''' <summary>
        ''' __lit34 comes before the delimiter, which sets this production's start apart from
        ''' RegularStringLiteral, which opens directly with __lit32.
        ''' </summary>
        <Term(1)> Friend Shared __Term1 As __lit32
        <Term(2)> Friend Shared __Term2 As ICollection(Of lit0, Unbounded, [VerbatimStringLiteralCharacter])
        <Term(3)> Friend Shared __Term3 As __lit32
    End Class
End Class
End Namespace
