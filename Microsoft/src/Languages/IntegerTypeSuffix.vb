' Defines IntegerTypeSuffix as four alternatives: an UnsignedSuffix alone, a LongSuffix alone, or
' both together in either order.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "IntegerTypeSuffix", "")> _
Friend Class [IntegerTypeSuffix]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As [UnsignedSuffix]
    End Class
    Public Class __Production1
        <Term(0)> Friend Shared __Term0 As [LongSuffix]
    End Class
    ''' <summary>
    ''' Both two-term orders are listed, so unsigned then long and long then unsigned are each
    ''' accepted, while two suffixes of the same kind match no alternative.
    ''' </summary>
    Public Class __Production2
        <Term(0)> Friend Shared __Term0 As [UnsignedSuffix]
        <Term(1)> Friend Shared __Term1 As [LongSuffix]
    End Class
    Public Class __Production3
        <Term(0)> Friend Shared __Term0 As [LongSuffix]
        <Term(1)> Friend Shared __Term1 As [UnsignedSuffix]
    End Class
End Class
End Namespace
