Imports System.Collections.Generic

Namespace Modeling.Languages

''' <summary>
''' Chooses between two parses of the same rule over the same tokens, where the grammar's
''' precedences do not decide.
''' </summary>
Public Interface IDisambiguate
    ''' <summary>Returns the derivation to keep (first or second), or Nothing when it cannot tell.</summary>
    Function Choose(ByVal first As Derivation, ByVal second As Derivation) As Derivation
End Interface

''' <summary>
''' A view of one derivation in the parse forest: the rule and production, the tokens it covers
''' and its children (for a child with several parses, the one chosen or else the first).
''' </summary>
Public NotInheritable Class Derivation
    Private _run As ParseRun
    Private _node As ForestNode
    Private _family As ForestFamily

    Friend Sub New(ByVal run As ParseRun, ByVal node As ForestNode, ByVal family As ForestFamily)
        _run = run
        _node = node
        _family = family
    End Sub

    Friend ReadOnly Property Family() As ForestFamily
        Get
            Return _family
        End Get
    End Property

    ''' <summary>The syntax class name of the rule ("" for a token or an error).</summary>
    Public ReadOnly Property RuleName() As String
        Get
            If _family Is Nothing OrElse _node.Symbol.Type Is Nothing Then Return ""
            Return _node.Symbol.Type.Name
        End Get
    End Property

    Public ReadOnly Property IsToken() As Boolean
        Get
            Return _node.Symbol.Kind = SymbolKind.Token
        End Get
    End Property

    ''' <summary>Whether the derivation covers no token.</summary>
    Public ReadOnly Property IsEmpty() As Boolean
        Get
            Return _node.Start < 0 OrElse _node.End <= _node.Start
        End Get
    End Property

    ''' <summary>The first token covered (for a token, the token itself).</summary>
    Public ReadOnly Property FirstToken() As ParseTokenReference
        Get
            If IsEmpty Then Return Nothing
            Return _run.Tokens(_node.Start)
        End Get
    End Property

    ''' <summary>The token right after the ones covered.</summary>
    Public ReadOnly Property NextToken() As ParseTokenReference
        Get
            If IsEmpty OrElse _node.End >= _run.Tokens.Count Then Return Nothing
            Return _run.Tokens(_node.End)
        End Get
    End Property

    Public ReadOnly Property Children() As Derivation()
        Get
            If _family Is Nothing Then Return New Derivation() {}
            Dim result(_family.Children.Length - 1) As Derivation
            For i As Integer = 0 To result.Length - 1
                Dim c As ForestNode = _family.Children(i)
                Dim f As ForestFamily = Nothing
                If c.Families IsNot Nothing Then f = If(c.Chosen, c.Families(0))
                result(i) = New Derivation(_run, c, f)
            Next
            Return result
        End Get
    End Property
End Class

''' <summary>
''' C#'s rules for the ambiguities its grammar leaves: a name followed by a type argument list
''' is generic when the token after the closing &gt; is one of ( ) ] : ; , . ? == !=, and a
''' less-than otherwise; (T)x is a cast unless x starts with a token that can also be a binary
''' operator (+ - * &amp;), where it is a parenthesized expression; the declaration wins over
''' the expression statement.
''' </summary>
Public Class LanguageDisambiguator
    Implements IDisambiguate

    Private Shared ReadOnly GenericFollowers As String() = {"(", ")", "]", ":", ";", ",", ".", "?", "==", "!="}
    Private Shared ReadOnly BinaryStarts As String() = {"+", "-", "*", "&"}

    Public Function Choose(ByVal first As Derivation, ByVal second As Derivation) As Derivation Implements IDisambiguate.Choose
        Dim a As Integer() = Score(first), b As Integer() = Score(second)
        For i As Integer = 0 To a.Length - 1
            If a(i) > b(i) Then Return first
            If a(i) < b(i) Then Return second
        Next
        Return Nothing
    End Function

    ''' <summary>Counts, higher is better: -wrong generics, generics, -wrong casts, casts, declarations.</summary>
    Private Shared Function Score(ByVal d As Derivation) As Integer()
        Dim counts(4) As Integer
        Dim work As New Stack(Of Derivation)
        work.Push(d)
        While work.Count > 0
            Dim x As Derivation = work.Pop()
            Dim children As Derivation() = x.Children
            Select Case x.RuleName
                Case "GenericMethodExpression", "GenericType"
                    If Array.IndexOf(GenericFollowers, x.NextToken.GetTextString()) >= 0 Then counts(1) += 1 Else counts(0) -= 1
                Case "CastExpression"
                    Dim operand As Derivation = children(children.Length - 1)
                    If Array.IndexOf(BinaryStarts, operand.FirstToken.GetTextString()) >= 0 Then counts(2) -= 1 Else counts(3) += 1
                Case "LocalVariableDeclaration", "LocalConstantDeclaration", "DeclarationStatement"
                    counts(4) += 1
            End Select
            For Each c As Derivation In children
                If Not c.IsToken AndAlso Not c.IsEmpty Then work.Push(c)
            Next
        End While
        Return counts
    End Function
End Class

End Namespace
