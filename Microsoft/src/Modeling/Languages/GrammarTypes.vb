Namespace Modeling.Languages

''' <summary>
''' The text of a literal class: an exact string, one character in a range, one character of a set
''' (AnyOf) or one character not in a set (NoneOf).
''' </summary>
<System.AttributeUsage(System.AttributeTargets.Class)> _
Public Class LiteralAttribute
    Inherits System.Attribute

    Private _text As String
    Private _first As Char
    Private _last As Char
    Private _anyOf As String
    Private _noneOf As String

    Public Sub New()
    End Sub

    Public Sub New(ByVal text As String)
        _text = text
    End Sub

    Public Sub New(ByVal first As Char, ByVal last As Char)
        _first = first
        _last = last
    End Sub

    ''' <summary>The exact text, or Nothing for a one-character class.</summary>
    Public ReadOnly Property Text() As String
        Get
            Return _text
        End Get
    End Property

    Public ReadOnly Property First() As Char
        Get
            Return _first
        End Get
    End Property

    Public ReadOnly Property Last() As Char
        Get
            Return _last
        End Get
    End Property

    Public Property AnyOf() As String
        Get
            Return _anyOf
        End Get
        Set(ByVal value As String)
            _anyOf = value
        End Set
    End Property

    Public Property NoneOf() As String
        Get
            Return _noneOf
        End Get
        Set(ByVal value As String)
            _noneOf = value
        End Set
    End Property

    ''' <summary>Whether the one-character class of this literal holds c.</summary>
    Public Function Matches(ByVal c As Char) As Boolean
        If _anyOf IsNot Nothing Then Return _anyOf.IndexOf(c) >= 0
        If _noneOf IsNot Nothing Then Return _noneOf.IndexOf(c) < 0
        Return c >= _first AndAlso c <= _last
    End Function
End Class

''' <summary>
''' The type of a collection term: between TMin (lit0 or lit1) and TMax (lit1 or Unbounded)
''' occurrences of TItem.
''' </summary>
Public Interface ICollection(Of TMin, TMax, TItem)
End Interface

''' <summary>
''' A token the lexer read: its tag, its text and where it stands in the source.
''' </summary>
Public Structure ParseTokenReference
    Private _tag As Integer
    Private _text As String
    Private _fileName As String
    Private _startLine As Integer
    Private _startColumn As Integer
    Private _endLine As Integer
    Private _endColumn As Integer

    Public Sub New(ByVal tag As Integer, ByVal text As String, ByVal fileName As String, ByVal startLine As Integer, ByVal startColumn As Integer, ByVal endLine As Integer, ByVal endColumn As Integer)
        _tag = tag
        _text = text
        _fileName = fileName
        _startLine = startLine
        _startColumn = startColumn
        _endLine = endLine
        _endColumn = endColumn
    End Sub

    Public ReadOnly Property Tag() As Integer
        Get
            Return _tag
        End Get
    End Property

    Public ReadOnly Property FileName() As String
        Get
            Return _fileName
        End Get
    End Property

    Public ReadOnly Property StartLine() As Integer
        Get
            Return _startLine
        End Get
    End Property

    Public ReadOnly Property StartColumn() As Integer
        Get
            Return _startColumn
        End Get
    End Property

    Public ReadOnly Property EndLine() As Integer
        Get
            Return _endLine
        End Get
    End Property

    Public ReadOnly Property EndColumn() As Integer
        Get
            Return _endColumn
        End Get
    End Property

    Public Function GetTextString() As String
        Return _text
    End Function

    Public Overrides Function ToString() As String
        Return _text
    End Function

    Public Shared Widening Operator CType(ByVal token As ParseTokenReference) As String
        Return token._text
    End Operator
End Structure

End Namespace
