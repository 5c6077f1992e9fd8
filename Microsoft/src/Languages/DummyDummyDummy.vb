' Defines a token of one __lit9 term, tagged and classified as unknown, passing __Error as the
' Token attribute's second argument where most tokens here pass an empty string.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Authoring.Tag(2), Authoring.Classifications.Unknown(), Token(TokenModifiers.None, "DummyDummyDummy", "__Error")> _
Public Class [DummyDummyDummy]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As __lit9
    End Class
End Class
End Namespace
