Namespace Modeling.CSharp

''' <summary>
''' The rules of C# the back end applies: predefined types, conversions, operators and overload
''' resolution.
''' </summary>
Public Class CSharpProvider
End Class

End Namespace
