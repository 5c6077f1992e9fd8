' AST nodes for preprocessor directive lines, one class per directive. Each node stores only the
' single operand its directive carries, set once by the constructor and read back through a
' read-only property. #if and #elif carry a PreprocessorExpression condition, #define and #undef a
' symbol name, and #region, #warning and #error raw text. #else, #endif and #endregion carry no
' data, so the node's type alone identifies them.
Imports Microsoft.Modeling.Languages

Namespace Modeling.Preprocessor

''' <summary>#if condition</summary>
Public Class PreprocessorIfDirective
    Inherits Ast

    ''' <summary>
    ''' Kept as an expression tree rather than a Boolean, so its value depends on the symbol
    ''' collection passed to Evaluate when the condition is finally read.
    ''' </summary>
    Private _condition As PreprocessorExpression

    Public Sub New(ByVal condition As PreprocessorExpression)
        _condition = condition
    End Sub

    Public ReadOnly Property Condition() As PreprocessorExpression
        Get
            Return _condition
        End Get
    End Property
End Class

''' <summary>#elif condition</summary>
Public Class PreprocessorElifDirective
    Inherits Ast

    Private _condition As PreprocessorExpression

    ''' <summary>
    ''' Performs no validation, so a Nothing condition is stored as is and only fails when Evaluate
    ''' is called on it.
    ''' </summary>
    Public Sub New(ByVal condition As PreprocessorExpression)
        _condition = condition
    End Sub

    Public ReadOnly Property Condition() As PreprocessorExpression
        Get
            Return _condition
        End Get
    End Property
End Class

''' <summary>#else</summary>
Public Class PreprocessorElseDirective
    Inherits Ast
End Class

''' <summary>#endif</summary>
Public Class PreprocessorEndifDirective
    Inherits Ast
End Class

''' <summary>#region text</summary>
Public Class PreprocessorRegionDirective
    Inherits Ast

    Private _text As String

    Public Sub New(ByVal text As String)
        _text = text
    End Sub

    Public ReadOnly Property Text() As String
        Get
            Return _text
        End Get
    End Property
End Class

''' <summary>#endregion</summary>
Public Class PreprocessorEndRegionDirective
    Inherits Ast
End Class

''' <summary>#define symbol</summary>
Public Class PreprocessorDefineDirective
    Inherits Ast

    ''' <summary>
    ''' Stored exactly as passed, with no trimming or validation, so Nothing or an empty name is
    ''' kept as is.
    ''' </summary>
    Private _symbol As String

    Public Sub New(ByVal symbol As String)
        _symbol = symbol
    End Sub

    Public ReadOnly Property Symbol() As String
        Get
            Return _symbol
        End Get
    End Property
End Class

''' <summary>#undef symbol</summary>
Public Class PreprocessorUndefDirective
    Inherits Ast

    Private _symbol As String

    Public Sub New(ByVal symbol As String)
        _symbol = symbol
    End Sub

    Public ReadOnly Property Symbol() As String
        Get
            Return _symbol
        End Get
    End Property
End Class

''' <summary>#warning text</summary>
Public Class PreprocessorWarningDirective
    Inherits Ast

    Private _text As String

    Public Sub New(ByVal text As String)
        _text = text
    End Sub

    Public ReadOnly Property Text() As String
        Get
            Return _text
        End Get
    End Property
End Class

''' <summary>#error text</summary>
Public Class PreprocessorErrorDirective
    Inherits Ast

    Private _text As String

    Public Sub New(ByVal text As String)
        _text = text
    End Sub

    Public ReadOnly Property Text() As String
        Get
            Return _text
        End Get
    End Property
End Class

End Namespace
