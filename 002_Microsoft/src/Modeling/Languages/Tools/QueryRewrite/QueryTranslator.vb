Namespace Modeling.Languages.Tools.QueryRewrite

''' <summary>
''' A compiler extension that rewrites each query expression into the method calls C# 3.0 defines
''' before names are bound.
''' </summary>
Public Class QueryTranslator
End Class

End Namespace
