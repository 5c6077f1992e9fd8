Namespace Modeling.Languages

''' <summary>An attribute section "[target: A, B(x)]": its target and its attributes.</summary>
Public Class AttributeSection
    Inherits Ast
    Implements ILanguageDeclaration

    Private _target As EAttributeTargets
    Private _attributes As List(Of AttributeBase)

    Public Sub New(ByVal target As EAttributeTargets, ByVal attributes As List(Of AttributeBase))
        _target = target
        _attributes = attributes
    End Sub

    ''' <summary>The target written before the colon; Default when none is written.</summary>
    Public ReadOnly Property Target() As EAttributeTargets
        Get
            Return _target
        End Get
    End Property

    Public ReadOnly Property Attributes() As List(Of AttributeBase)
        Get
            Return _attributes
        End Get
    End Property
End Class

''' <summary>An attribute of an attribute section.</summary>
Public MustInherit Class AttributeBase
    Inherits Ast
End Class

''' <summary>An attribute "A(x, Name = y)": its type and its arguments (Nothing when no parentheses are written).</summary>
Public Class EAttribute
    Inherits AttributeBase

    Private _type As IScopeExpression
    Private _arguments As List(Of AttributeArgument)

    Public Sub New(ByVal type As IScopeExpression, ByVal arguments As List(Of AttributeArgument))
        _type = type
        _arguments = arguments
    End Sub

    Public ReadOnly Property Type() As IScopeExpression
        Get
            Return _type
        End Get
    End Property

    ''' <summary>The positional arguments first, then the named ones, as written.</summary>
    Public ReadOnly Property Arguments() As List(Of AttributeArgument)
        Get
            Return _arguments
        End Get
    End Property
End Class

''' <summary>An attribute argument: positional (Name is Nothing) or named ("Name = value").</summary>
Public Class AttributeArgument
    Inherits Ast

    Private _name As String
    Private _value As IExpression

    Public Sub New(ByVal value As IExpression)
        _value = value
    End Sub

    Public Sub New(ByVal name As ParseTokenReference, ByVal value As IExpression)
        _name = name.GetTextString()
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
