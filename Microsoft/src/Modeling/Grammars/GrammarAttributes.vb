Namespace Modeling.Grammars

''' <summary>
''' How a token competes in the lexer: None is an ordinary token; Final (also written as 1) and
''' Keyword win over a non-final token that matches the same text.
''' </summary>
Public Enum TokenModifiers
    None = 0
    Final = 1
    Keyword = 2
End Enum

''' <summary>
''' Flags of a syntax rule. Start (Nested is the same value) marks the start symbol, Interleave the
''' rule whose tokens may stand between any two tokens, NoInterleave a rule that takes none.
''' </summary>
<System.Flags()> _
Public Enum SyntaxModifiers
    None = 0
    Start = 1
    Nested = 1
    [Public] = 2
    [Global] = 4
    List = 8
    Abstract = 32
    LeftAssociative = 64
    Interleave = 128
    NoInterleave = 256
End Enum

''' <summary>
''' The associativity a term gives its production: 1 left, 2 right.
''' </summary>
Public Enum TermModifier
    None = 0
    LeftAssociative = 1
    RightAssociative = 2
End Enum

''' <summary>
''' Marks a class as a token: its __ProductionN classes give the token's alternatives.
''' </summary>
<System.AttributeUsage(System.AttributeTargets.Class)> _
Public Class TokenAttribute
    Inherits System.Attribute

    Private _modifiers As TokenModifiers
    Private _name As String
    Private _text As String

    Public Sub New(ByVal modifiers As TokenModifiers, ByVal name As String, ByVal text As String)
        _modifiers = modifiers
        _name = name
        _text = text
    End Sub

    Public ReadOnly Property Modifiers() As TokenModifiers
        Get
            Return _modifiers
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    ''' <summary>The display text: the literal of a fixed token, empty for a pattern token.</summary>
    Public ReadOnly Property Text() As String
        Get
            Return _text
        End Get
    End Property
End Class

''' <summary>
''' Marks a class as a syntax rule (a nonterminal).
''' </summary>
<System.AttributeUsage(System.AttributeTargets.Class)> _
Public Class SyntaxAttribute
    Inherits System.Attribute

    Private _modifiers As SyntaxModifiers

    Public Sub New()
    End Sub

    Public Sub New(ByVal modifiers As SyntaxModifiers)
        _modifiers = modifiers
    End Sub

    Public ReadOnly Property Modifiers() As SyntaxModifiers
        Get
            Return _modifiers
        End Get
    End Property
End Class

''' <summary>
''' One term of a production: its position, the name that binds it to the action's parameter, and
''' for operators the associativity and precedence level (higher binds tighter).
''' </summary>
<System.AttributeUsage(System.AttributeTargets.Field Or System.AttributeTargets.Parameter)> _
Public Class TermAttribute
    Inherits System.Attribute

    Private _index As Integer
    Private _name As String
    Private _modifier As TermModifier
    Private _precedence As Integer

    Public Sub New(ByVal index As Integer)
        _index = index
    End Sub

    Public Sub New(ByVal index As Integer, ByVal name As String)
        _index = index
        _name = name
    End Sub

    Public Sub New(ByVal index As Integer, ByVal modifier As TermModifier, ByVal precedence As Integer)
        _index = index
        _modifier = modifier
        _precedence = precedence
    End Sub

    Public ReadOnly Property Index() As Integer
        Get
            Return _index
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    Public ReadOnly Property Modifier() As TermModifier
        Get
            Return _modifier
        End Get
    End Property

    Public ReadOnly Property Precedence() As Integer
        Get
            Return _precedence
        End Get
    End Property
End Class

''' <summary>
''' Marks a method (or a __ProductionN class) as a production of its rule; the argument is the
''' production's precedence.
''' </summary>
<System.AttributeUsage(System.AttributeTargets.Method Or System.AttributeTargets.Class)> _
Public Class ProductionAttribute
    Inherits System.Attribute

    Private _precedence As Integer

    Public Sub New()
    End Sub

    Public Sub New(ByVal precedence As Integer)
        _precedence = precedence
    End Sub

    Public ReadOnly Property Precedence() As Integer
        Get
            Return _precedence
        End Get
    End Property
End Class

''' <summary>Lower bound 0 of a collection term.</summary>
Public NotInheritable Class lit0
End Class

''' <summary>Bound 1 of a collection term.</summary>
Public NotInheritable Class lit1
End Class

''' <summary>Upper bound "any number" of a collection term.</summary>
Public NotInheritable Class Unbounded
End Class

''' <summary>The parser's error symbol: a term of this type recovers from a syntax error.</summary>
Public NotInheritable Class ErrorToken
End Class

End Namespace
