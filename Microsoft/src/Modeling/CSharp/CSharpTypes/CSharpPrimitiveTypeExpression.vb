Imports Microsoft.Modeling.Languages

Namespace Modeling.CSharp.CSharpTypes

''' <summary>A C# type keyword kept as written; the C# 3.0 parser makes "var" of it (an implicit type).</summary>
Public Class CSharpPrimitiveTypeExpression
    Inherits Ast
    Implements IScopeExpression

    Private _name As String

    Public Sub New(ByVal name As String)
        _name = name
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property
End Class

End Namespace
