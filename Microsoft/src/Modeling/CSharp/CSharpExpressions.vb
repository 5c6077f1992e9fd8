Imports Microsoft.Modeling.Languages
Imports Microsoft.Modeling.Languages.Expressions

Namespace Modeling.CSharp

''' <summary>The C# expression factories of the grammar's actions.</summary>
Public NotInheritable Class CSharpExpressions

    Private Sub New()
    End Sub

    ''' <summary>"target[indexes]": an array element or an indexer.</summary>
    Public Shared Function CreateElementAccess(ByVal target As IExpression, ByVal indexes As List(Of IExpression)) As IExpression
        Return New ElementAccess(target, indexes)
    End Function

    ''' <summary>"target(arguments)": a method or delegate call; arguments is Nothing for "()".</summary>
    Public Shared Function CreateInvocation(ByVal target As IExpression, ByVal arguments As List(Of IExpression)) As IExpression
        Return New InvocationExpression(target, arguments)
    End Function
End Class

End Namespace
