' Defines LongSuffix as the single __lit15 term, which IntegerTypeSuffix combines with
' UnsignedSuffix in either order.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "LongSuffix", "")> _
Friend Class [LongSuffix]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As __lit15
    End Class
End Class
End Namespace
