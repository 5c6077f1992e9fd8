' Defines Letter as three alternatives, each a single term: __lit10, __lit11 or __lit12, given as
' separate productions.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "Letter", "")> _
Friend Class [Letter]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As __lit10
    End Class
    Public Class __Production1
        <Term(0)> Friend Shared __Term0 As __lit11
    End Class
    Public Class __Production2
        <Term(0)> Friend Shared __Term0 As __lit12
    End Class
End Class
End Namespace
