' Represents #if and #elif conditions as a tree that evaluates itself. Each node's Evaluate
' receives the collection of symbols defined at that point and combines its children's results
' recursively. Leaves are constants, which ignore the collection, and symbol lookups, which rely
' on the collection's own Contains, so name matching follows whatever equality that collection
' uses. Negation and the binary node recurse into their operands, and || and && short-circuit.
Imports System.Collections.Generic
Imports Microsoft.Modeling.Languages

Namespace Modeling.Preprocessor

''' <summary>The operators of a binary preprocessor expression.</summary>
Public Enum PreprocessorBinaryExpressionOperator
    LogicalOr
    LogicalAnd
    Equality
    Inequality
End Enum

''' <summary>
''' The condition of an #if or #elif: true, false, a symbol (true when defined), and !, ==, !=, &amp;&amp;, ||
''' over them.
''' </summary>
Public MustInherit Class PreprocessorExpression
    Inherits Ast

    ''' <summary>The value of the condition, given the symbols defined at that point.</summary>
    Public MustOverride Function Evaluate(ByVal symbols As ICollection(Of String)) As Boolean
End Class

''' <summary>`true` or `false`.</summary>
Public Class PreprocessorSimpleExpression
    Inherits PreprocessorExpression

    Private _value As Boolean

    Public Sub New(ByVal value As Boolean)
        _value = value
    End Sub

    Public ReadOnly Property Value() As Boolean
        Get
            Return _value
        End Get
    End Property

    Public Overrides Function Evaluate(ByVal symbols As ICollection(Of String)) As Boolean
        ' Ignores symbols, so a constant condition can be evaluated even when the collection is
        ' Nothing.
        Return _value
    End Function
End Class

''' <summary>A conditional symbol: true when it is defined.</summary>
Public Class PreprocessorSymbolExpression
    Inherits PreprocessorExpression

    Private _symbol As String

    Public Sub New(ByVal symbol As String)
        _symbol = symbol
    End Sub

    Public ReadOnly Property Symbol() As String
        Get
            Return _symbol
        End Get
    End Property

    Public Overrides Function Evaluate(ByVal symbols As ICollection(Of String)) As Boolean
        ' An undefined symbol is simply false, not an error. With symbols {DEBUG}, for example,
        ' DEBUG gives True and TRACE gives False. symbols must not be Nothing here, since Contains
        ' is called on it.
        Return symbols.Contains(_symbol)
    End Function
End Class

''' <summary>`!operand`.</summary>
Public Class PreprocessorNegationExpression
    Inherits PreprocessorExpression

    Private _operand As PreprocessorExpression

    Public Sub New(ByVal operand As PreprocessorExpression)
        _operand = operand
    End Sub

    Public ReadOnly Property Operand() As PreprocessorExpression
        Get
            Return _operand
        End Get
    End Property

    Public Overrides Function Evaluate(ByVal symbols As ICollection(Of String)) As Boolean
        ' Combined with the symbol rule, !TRACE is True exactly when TRACE is absent from symbols,
        ' and !(A && B) is True when either symbol is missing.
        Return Not _operand.Evaluate(symbols)
    End Function
End Class

''' <summary>`left op right` with op one of ||, &amp;&amp;, ==, !=.</summary>
Public Class PreprocessorBinaryExpression
    Inherits PreprocessorExpression

    Private _left As PreprocessorExpression
    Private _operator As PreprocessorBinaryExpressionOperator
    Private _right As PreprocessorExpression

    Public Sub New(ByVal left As PreprocessorExpression, ByVal op As PreprocessorBinaryExpressionOperator, ByVal right As PreprocessorExpression)
        _left = left
        _operator = op
        _right = right
    End Sub

    Public ReadOnly Property Left() As PreprocessorExpression
        Get
            Return _left
        End Get
    End Property

    Public ReadOnly Property [Operator]() As PreprocessorBinaryExpressionOperator
        Get
            Return _operator
        End Get
    End Property

    Public ReadOnly Property Right() As PreprocessorExpression
        Get
            Return _right
        End Get
    End Property

    Public Overrides Function Evaluate(ByVal symbols As ICollection(Of String)) As Boolean
        ' The left operand is always evaluated first; whether the right operand is evaluated
        ' depends on the operator.
        Dim l As Boolean = _left.Evaluate(symbols)
        Select Case _operator
            Case PreprocessorBinaryExpressionOperator.LogicalOr
                ' OrElse skips the right operand once the left one is True, and AndAlso skips it
                ' once the left one is False.
                Return l OrElse _right.Evaluate(symbols)
            Case PreprocessorBinaryExpressionOperator.LogicalAnd
                Return l AndAlso _right.Evaluate(symbols)
            Case PreprocessorBinaryExpressionOperator.Equality
                ' Compares two Booleans. With only DEBUG defined, DEBUG == TRACE compares True
                ' with False and gives False, while DEBUG != TRACE gives True.
                Return l = _right.Evaluate(symbols)
            ' Inequality reaches this branch, and so would any enum value not named in the cases
            ' above.
            Case Else
                Return l <> _right.Evaluate(symbols)
        End Select
    End Function
End Class

End Namespace
