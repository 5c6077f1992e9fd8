Namespace Modeling.Languages.Expressions

''' <summary>
''' "new Type(Arguments) Initializer": an object or delegate creation. Arguments is Nothing when no
''' parentheses are written (C# 3.0 "new T { ... }"), Initializer is Nothing when none is written.
''' </summary>
Public Class AllocExpression
    Inherits Expression

    Private _type As IScopeExpression
    Private _arguments As List(Of IExpression)
    Private _initializer As AllocInitializer

    Public Sub New(ByVal type As IScopeExpression, ByVal arguments As List(Of IExpression), ByVal initializer As AllocInitializer)
        _type = type
        _arguments = arguments
        _initializer = initializer
    End Sub

    Public ReadOnly Property Type() As IScopeExpression
        Get
            Return _type
        End Get
    End Property

    Public ReadOnly Property Arguments() As List(Of IExpression)
        Get
            Return _arguments
        End Get
    End Property

    Public ReadOnly Property Initializer() As AllocInitializer
        Get
            Return _initializer
        End Get
    End Property
End Class

''' <summary>
''' The initializer of an object creation: an object initializer "{ A = 1, B = { ... } }"
''' (MemberInitializers) or a collection initializer "{ 1, { 2, 3 } }" (ElementInitializers).
''' </summary>
Public Class AllocInitializer
    Inherits Ast

    Private _memberInitializers As List(Of MemberInitializer)
    Private _elementInitializers As List(Of ElementInitializer)

    Public Sub New(ByVal memberInitializers As List(Of MemberInitializer))
        _memberInitializers = memberInitializers
    End Sub

    Public Sub New(ByVal elementInitializers As List(Of ElementInitializer))
        _elementInitializers = elementInitializers
    End Sub

    Public ReadOnly Property MemberInitializers() As List(Of MemberInitializer)
        Get
            Return _memberInitializers
        End Get
    End Property

    Public ReadOnly Property ElementInitializers() As List(Of ElementInitializer)
        Get
            Return _elementInitializers
        End Get
    End Property
End Class

''' <summary>"Name = Value" or "Name = { ... }" (Initializer) in an object initializer.</summary>
Public Class MemberInitializer
    Inherits Ast

    Private _name As String
    Private _value As IExpression
    Private _initializer As AllocInitializer

    Public Sub New(ByVal name As String, ByVal value As IExpression)
        _name = name
        _value = value
    End Sub

    Public Sub New(ByVal name As String, ByVal initializer As AllocInitializer)
        _name = name
        _initializer = initializer
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    Public ReadOnly Property Value() As IExpression
        Get
            Return _value
        End Get
    End Property

    Public ReadOnly Property Initializer() As AllocInitializer
        Get
            Return _initializer
        End Get
    End Property
End Class

''' <summary>An element of a collection initializer: the arguments of one Add call ("x" or "{ k, v }").</summary>
Public Class ElementInitializer
    Inherits Ast

    Private _arguments As List(Of IExpression)

    Public Sub New(ByVal argument As IExpression)
        _arguments = New List(Of IExpression)()
        _arguments.Add(argument)
    End Sub

    Public Sub New(ByVal arguments As List(Of IExpression))
        _arguments = arguments
    End Sub

    Public ReadOnly Property Arguments() As List(Of IExpression)
        Get
            Return _arguments
        End Get
    End Property
End Class

''' <summary>
''' An array creation. "new T[Sizes]RankSpecifiers Initializer": Type is the element type T;
''' "new T[,][] { ... }": Type is the array type itself and Sizes and RankSpecifiers are Nothing;
''' "new[] { ... }" (C# 3.0): Type is "var" and RankSpecifiers holds the one rank. A rank
''' specifier holds one "," per dimension beyond the first.
''' </summary>
Public Class ArrayCreationExpression
    Inherits Expression

    Private _type As IScopeExpression
    Private _sizes As List(Of IExpression)
    Private _rankSpecifiers As List(Of List(Of String))
    Private _initializer As ArrayInitializer

    Public Sub New(ByVal type As IScopeExpression, ByVal sizes As List(Of IExpression), ByVal rankSpecifiers As List(Of List(Of String)), ByVal initializer As ArrayInitializer)
        _type = type
        _sizes = sizes
        _rankSpecifiers = rankSpecifiers
        _initializer = initializer
    End Sub

    Public ReadOnly Property Type() As IScopeExpression
        Get
            Return _type
        End Get
    End Property

    Public ReadOnly Property Sizes() As List(Of IExpression)
        Get
            Return _sizes
        End Get
    End Property

    Public ReadOnly Property RankSpecifiers() As List(Of List(Of String))
        Get
            Return _rankSpecifiers
        End Get
    End Property

    Public ReadOnly Property Initializer() As ArrayInitializer
        Get
            Return _initializer
        End Get
    End Property
End Class

''' <summary>"{ Elements }" of an array; an element may itself be an ArrayInitializer.</summary>
Public Class ArrayInitializer
    Inherits Expression

    Private _elements As List(Of IExpression)
    Private _trailingComma As Boolean

    Public Sub New(ByVal elements As List(Of IExpression), ByVal trailingComma As Boolean)
        _elements = elements
        _trailingComma = trailingComma
    End Sub

    ''' <summary>Nothing for "{ }".</summary>
    Public ReadOnly Property Elements() As List(Of IExpression)
        Get
            Return _elements
        End Get
    End Property

    Public ReadOnly Property TrailingComma() As Boolean
        Get
            Return _trailingComma
        End Get
    End Property
End Class

''' <summary>
''' An anonymous method "delegate (Signature) Body" or, with IsLambda, a lambda (an expression
''' body is a Body holding one return statement). Signature is Nothing for "delegate { }".
''' </summary>
Public Class ClosureExpression
    Inherits Expression

    Private _signature As TypeMembers.SignatureDeclaration
    Private _body As Statements.Block
    Private _isLambda As Boolean
    Private _implicitlyTyped As Boolean

    Public Sub New(ByVal signature As TypeMembers.SignatureDeclaration, ByVal body As Statements.Block, ByVal isLambda As Boolean, ByVal implicitlyTyped As Boolean)
        _signature = signature
        _body = body
        _isLambda = isLambda
        _implicitlyTyped = implicitlyTyped
    End Sub

    Public ReadOnly Property Signature() As TypeMembers.SignatureDeclaration
        Get
            Return _signature
        End Get
    End Property

    Public ReadOnly Property Body() As Statements.Block
        Get
            Return _body
        End Get
    End Property

    Public ReadOnly Property IsLambda() As Boolean
        Get
            Return _isLambda
        End Get
    End Property

    ''' <summary>A lambda whose parameters have no written types ("x =&gt; ..."); their type is "var".</summary>
    Public ReadOnly Property ImplicitlyTyped() As Boolean
        Get
            Return _implicitlyTyped
        End Get
    End Property
End Class

''' <summary>"new { Members }": an anonymous type's instance. Members is Nothing for "new { }".</summary>
Public Class AnonymousObjectCreationExpression
    Inherits Expression

    Private _members As List(Of MemberDeclarator)

    Public Sub New(ByVal members As List(Of MemberDeclarator))
        _members = members
    End Sub

    Public ReadOnly Property Members() As List(Of MemberDeclarator)
        Get
            Return _members
        End Get
    End Property
End Class

''' <summary>A member of an anonymous type: "Name = Value", or "x" / "a.x" which names it after x.</summary>
Public Class MemberDeclarator
    Inherits Ast

    Private _name As String
    Private _value As IExpression

    Public Sub New(ByVal name As String, ByVal value As IExpression)
        _name = name
        _value = value
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    Public ReadOnly Property Value() As IExpression
        Get
            Return _value
        End Get
    End Property
End Class

End Namespace
