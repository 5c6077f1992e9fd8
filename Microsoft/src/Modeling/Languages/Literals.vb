Imports Microsoft.Modeling.Languages.Expressions

Namespace Modeling.Languages

''' <summary>The factories of the literals whose value does not depend on the language's number and string rules.</summary>
Public NotInheritable Class Literals

    Private Sub New()
    End Sub

    ''' <summary>"true" or "false".</summary>
    Public Shared Function CreateBooleanLiteral(ByVal text As String) As ILiteral
        Return New Literal(String.Equals(text, "true", StringComparison.OrdinalIgnoreCase), text)
    End Function

    ''' <summary>"null": a literal whose value is Nothing.</summary>
    Public Shared Function CreateNullLiteral(ByVal text As String) As ILiteral
        Return New Literal(Nothing, text)
    End Function
End Class

End Namespace
