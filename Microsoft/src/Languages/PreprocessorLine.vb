' Defines a token of one __lit8 term, tagged and classified as unknown, with # as the Token
' attribute's second argument.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Authoring.Tag(1), Authoring.Classifications.Unknown(), Token(TokenModifiers.None, "PreprocessorLine", "#")> _
Public Class [PreprocessorLine]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As __lit8
    End Class
End Class
End Namespace
