' Defines RealTypeSuffix as the single __lit23 term; every RealLiteral alternative may end with
' it, and the last one requires it.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "RealTypeSuffix", "")> _
Friend Class [RealTypeSuffix]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As __lit23
    End Class
End Class
End Namespace
