' Defines DecimalLiteral as a run of one or more DecimalDigit terms with no upper bound, so an
' empty run does not match.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
<Token(TokenModifiers.None, "DecimalLiteral", ""), Authoring.Classifications.Literal()> _
Public Class [DecimalLiteral]
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
        <Term(0)> Friend Shared __Term0 As ICollection(Of lit1, Unbounded, [DecimalDigit])
    End Class
End Class
End Namespace
