Imports Microsoft.Modeling.Languages

Namespace Languages
Partial Public Class CSharpModule

    Partial Public Class Expression
        ''' <summary>
        ''' Marks an expression whose value is discarded (the expression of an expression
        ''' statement) and returns it.
        ''' </summary>
        Public Shared Function MarkValueNotUsed(ByVal expr As IExpression) As IExpression
            expr.ValueNotUsed = True
            Return expr
        End Function
    End Class

End Class
End Namespace
