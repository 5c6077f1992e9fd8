Namespace Modeling.Languages
Partial Public Class LanguageCompiler
    Private Sub EmitAll()
    End Sub
End Class
End Namespace
