Namespace Modeling.Languages.Namespaces

''' <summary>A source file: its using directives and its declarations.</summary>
Public Class CompilationUnit
    Inherits Ast

    Private _usings As List(Of UsingDirective)
    Private _declarations As List(Of IDeclaration)
    Private _checkIntegerOverflow As Boolean

    Public Sub New(ByVal usings As List(Of UsingDirective), ByVal declarations As List(Of IDeclaration))
        _usings = usings
        _declarations = declarations
    End Sub

    Public ReadOnly Property Usings() As List(Of UsingDirective)
        Get
            Return _usings
        End Get
    End Property

    ''' <summary>Namespaces, types and global attribute sections, in source order.</summary>
    Public ReadOnly Property Declarations() As List(Of IDeclaration)
        Get
            Return _declarations
        End Get
    End Property

    ''' <summary>
    ''' Set by the driver (-checked): integer arithmetic outside checked/unchecked overflow-checks.
    ''' </summary>
    Public Property CheckIntegerOverflow() As Boolean
        Get
            Return _checkIntegerOverflow
        End Get
        Set(ByVal value As Boolean)
            _checkIntegerOverflow = value
        End Set
    End Property
End Class

''' <summary>The body of a namespace declaration: "{ usings declarations }".</summary>
Public Class NamespaceBody
    Inherits Ast

    Private _usings As List(Of UsingDirective)
    Private _declarations As List(Of IDeclaration)

    Public Sub New(ByVal usings As List(Of UsingDirective), ByVal declarations As List(Of IDeclaration))
        _usings = usings
        _declarations = declarations
    End Sub

    Public ReadOnly Property Usings() As List(Of UsingDirective)
        Get
            Return _usings
        End Get
    End Property

    ''' <summary>Namespaces, types and global attribute sections, in source order.</summary>
    Public ReadOnly Property Declarations() As List(Of IDeclaration)
        Get
            Return _declarations
        End Get
    End Property
End Class

''' <summary>A namespace declaration "namespace A.B { ... }".</summary>
Public Class NamespaceDeclaration
    Inherits Ast
    Implements IDeclaration

    Private _name As IScopeExpression
    Private _body As NamespaceBody

    Public Sub New(ByVal name As IScopeExpression, ByVal body As NamespaceBody)
        _name = name
        _body = body
    End Sub

    Public ReadOnly Property Name() As IScopeExpression
        Get
            Return _name
        End Get
    End Property

    Public ReadOnly Property Body() As NamespaceBody
        Get
            Return _body
        End Get
    End Property
End Class

''' <summary>A using directive: "using A.B;" or the alias form "using X = A.B;".</summary>
Public Class UsingDirective
    Inherits Ast

    Private _aliasName As Nullable(Of ParseTokenReference)
    Private _name As IScopeExpression

    Public Sub New(ByVal name As IScopeExpression)
        _name = name
    End Sub

    Public Sub New(ByVal aliasName As ParseTokenReference, ByVal name As IScopeExpression)
        _aliasName = aliasName
        _name = name
    End Sub

    ''' <summary>The alias; no value for "using A.B;".</summary>
    Public ReadOnly Property AliasName() As Nullable(Of ParseTokenReference)
        Get
            Return _aliasName
        End Get
    End Property

    ''' <summary>The namespace, or for an alias the namespace or type it stands for.</summary>
    Public ReadOnly Property Name() As IScopeExpression
        Get
            Return _name
        End Get
    End Property
End Class

End Namespace
