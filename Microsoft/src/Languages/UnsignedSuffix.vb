' Defines UnsignedSuffix as the single __lit14 term, used alone or beside LongSuffix by
' IntegerTypeSuffix.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "UnsignedSuffix", "")> _
Friend Class [UnsignedSuffix]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As __lit14
    End Class
End Class
End Namespace
