' Defines the Comment token as a choice between two productions, a SingleLineComment or a
' DelimitedComment, each holding a single term and classified as a comment.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "Comment", ""), Authoring.Tag(3), Authoring.Classifications.Comment()> _
Public Class [Comment]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As [SingleLineComment]
    End Class
    Public Class __Production1
        <Term(0)> Friend Shared __Term0 As [DelimitedComment]
    End Class
End Class
End Namespace
