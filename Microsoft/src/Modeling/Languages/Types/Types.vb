Namespace Modeling.Languages.Types

''' <summary>The access modifier suffix of a type ("T`const", "T`read", "T`write").</summary>
Public Enum AccessModifier
    [Const]
    Read
    Write
End Enum

''' <summary>
''' A class declaration. After a syntax error in its body (IsError) TypeParameters, BaseTypes,
''' Constraints and Members are Nothing.
''' </summary>
Public Class ClassDeclaration
    Inherits TypeMembers.ModifiedDeclaration
    Implements ITypeDeclaration

    Private _isPartial As Boolean
    Private _name As ParseTokenReference
    Private _typeParameters As List(Of TypeParameter)
    Private _baseTypes As List(Of IScopeExpression)
    Private _constraints As List(Of TypeParameterConstraint)
    Private _members As List(Of IMemberDeclaration)

    Public Sub New(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal isPartial As Boolean, ByVal name As ParseTokenReference, ByVal typeParameters As List(Of TypeParameter), ByVal baseTypes As List(Of IScopeExpression), ByVal constraints As List(Of TypeParameterConstraint), ByVal members As List(Of IMemberDeclaration))
        MyBase.New(attributes, modifiers)
        _isPartial = isPartial
        _name = name
        _typeParameters = typeParameters
        _baseTypes = baseTypes
        _constraints = constraints
        _members = members
    End Sub

    Public ReadOnly Property IsPartial() As Boolean
        Get
            Return _isPartial
        End Get
    End Property

    Public ReadOnly Property Name() As ParseTokenReference
        Get
            Return _name
        End Get
    End Property

    ''' <summary>Nothing when the type is not generic.</summary>
    Public ReadOnly Property TypeParameters() As List(Of TypeParameter)
        Get
            Return _typeParameters
        End Get
    End Property

    ''' <summary>The base class and interfaces as written; Nothing when there are none.</summary>
    Public ReadOnly Property BaseTypes() As List(Of IScopeExpression)
        Get
            Return _baseTypes
        End Get
    End Property

    ''' <summary>Nothing when there are none.</summary>
    Public ReadOnly Property Constraints() As List(Of TypeParameterConstraint)
        Get
            Return _constraints
        End Get
    End Property

    ''' <summary>Nothing when the body is empty.</summary>
    Public ReadOnly Property Members() As List(Of IMemberDeclaration)
        Get
            Return _members
        End Get
    End Property
End Class

''' <summary>A struct declaration.</summary>
Public Class StructDeclaration
    Inherits TypeMembers.ModifiedDeclaration
    Implements ITypeDeclaration

    Private _isPartial As Boolean
    Private _name As ParseTokenReference
    Private _typeParameters As List(Of TypeParameter)
    Private _baseTypes As List(Of IScopeExpression)
    Private _constraints As List(Of TypeParameterConstraint)
    Private _members As List(Of IMemberDeclaration)

    Public Sub New(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal isPartial As Boolean, ByVal name As ParseTokenReference, ByVal typeParameters As List(Of TypeParameter), ByVal baseTypes As List(Of IScopeExpression), ByVal constraints As List(Of TypeParameterConstraint), ByVal members As List(Of IMemberDeclaration))
        MyBase.New(attributes, modifiers)
        _isPartial = isPartial
        _name = name
        _typeParameters = typeParameters
        _baseTypes = baseTypes
        _constraints = constraints
        _members = members
    End Sub

    Public ReadOnly Property IsPartial() As Boolean
        Get
            Return _isPartial
        End Get
    End Property

    Public ReadOnly Property Name() As ParseTokenReference
        Get
            Return _name
        End Get
    End Property

    ''' <summary>Nothing when the type is not generic.</summary>
    Public ReadOnly Property TypeParameters() As List(Of TypeParameter)
        Get
            Return _typeParameters
        End Get
    End Property

    ''' <summary>The base class and interfaces as written; Nothing when there are none.</summary>
    Public ReadOnly Property BaseTypes() As List(Of IScopeExpression)
        Get
            Return _baseTypes
        End Get
    End Property

    ''' <summary>Nothing when there are none.</summary>
    Public ReadOnly Property Constraints() As List(Of TypeParameterConstraint)
        Get
            Return _constraints
        End Get
    End Property

    ''' <summary>Nothing when the body is empty.</summary>
    Public ReadOnly Property Members() As List(Of IMemberDeclaration)
        Get
            Return _members
        End Get
    End Property
End Class

''' <summary>An interface declaration.</summary>
Public Class InterfaceDeclaration
    Inherits TypeMembers.ModifiedDeclaration
    Implements ITypeDeclaration

    Private _isPartial As Boolean
    Private _name As ParseTokenReference
    Private _typeParameters As List(Of TypeParameter)
    Private _baseTypes As List(Of IScopeExpression)
    Private _constraints As List(Of TypeParameterConstraint)
    Private _members As List(Of TypeMembers.IInterfaceMemberDecl)

    Public Sub New(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal isPartial As Boolean, ByVal name As ParseTokenReference, ByVal typeParameters As List(Of TypeParameter), ByVal baseTypes As List(Of IScopeExpression), ByVal constraints As List(Of TypeParameterConstraint), ByVal members As List(Of TypeMembers.IInterfaceMemberDecl))
        MyBase.New(attributes, modifiers)
        _isPartial = isPartial
        _name = name
        _typeParameters = typeParameters
        _baseTypes = baseTypes
        _constraints = constraints
        _members = members
    End Sub

    Public ReadOnly Property IsPartial() As Boolean
        Get
            Return _isPartial
        End Get
    End Property

    Public ReadOnly Property Name() As ParseTokenReference
        Get
            Return _name
        End Get
    End Property

    ''' <summary>Nothing when the type is not generic.</summary>
    Public ReadOnly Property TypeParameters() As List(Of TypeParameter)
        Get
            Return _typeParameters
        End Get
    End Property

    ''' <summary>The base interfaces; Nothing when there are none.</summary>
    Public ReadOnly Property BaseTypes() As List(Of IScopeExpression)
        Get
            Return _baseTypes
        End Get
    End Property

    ''' <summary>Nothing when there are none.</summary>
    Public ReadOnly Property Constraints() As List(Of TypeParameterConstraint)
        Get
            Return _constraints
        End Get
    End Property

    ''' <summary>Nothing when the body is empty.</summary>
    Public ReadOnly Property Members() As List(Of TypeMembers.IInterfaceMemberDecl)
        Get
            Return _members
        End Get
    End Property
End Class

''' <summary>An enum declaration.</summary>
Public Class EnumDeclaration
    Inherits TypeMembers.ModifiedDeclaration
    Implements ITypeDeclaration

    Private _name As ParseTokenReference
    Private _baseType As IScopeExpression
    Private _members As List(Of TypeMembers.EnumMemberDeclaration)

    Public Sub New(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal name As ParseTokenReference, ByVal baseType As IScopeExpression, ByVal members As List(Of TypeMembers.EnumMemberDeclaration))
        MyBase.New(attributes, modifiers)
        _name = name
        _baseType = baseType
        _members = members
    End Sub

    Public ReadOnly Property Name() As ParseTokenReference
        Get
            Return _name
        End Get
    End Property

    ''' <summary>The underlying type; Nothing when none is written (int).</summary>
    Public ReadOnly Property BaseType() As IScopeExpression
        Get
            Return _baseType
        End Get
    End Property

    ''' <summary>Nothing when the body is empty.</summary>
    Public ReadOnly Property Members() As List(Of TypeMembers.EnumMemberDeclaration)
        Get
            Return _members
        End Get
    End Property
End Class

''' <summary>A delegate declaration.</summary>
Public Class DelegateDeclaration
    Inherits TypeMembers.ModifiedDeclaration
    Implements ITypeDeclaration

    Private _returnType As IScopeExpression
    Private _name As ParseTokenReference
    Private _typeParameters As List(Of TypeParameter)
    Private _parameters As TypeMembers.SignatureDeclaration
    Private _constraints As List(Of TypeParameterConstraint)

    Public Sub New(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal returnType As IScopeExpression, ByVal name As ParseTokenReference, ByVal typeParameters As List(Of TypeParameter), ByVal parameters As TypeMembers.SignatureDeclaration, ByVal constraints As List(Of TypeParameterConstraint))
        MyBase.New(attributes, modifiers)
        _returnType = returnType
        _name = name
        _typeParameters = typeParameters
        _parameters = parameters
        _constraints = constraints
    End Sub

    Public ReadOnly Property ReturnType() As IScopeExpression
        Get
            Return _returnType
        End Get
    End Property

    Public ReadOnly Property Name() As ParseTokenReference
        Get
            Return _name
        End Get
    End Property

    ''' <summary>Nothing when the type is not generic.</summary>
    Public ReadOnly Property TypeParameters() As List(Of TypeParameter)
        Get
            Return _typeParameters
        End Get
    End Property

    ''' <summary>Nothing for "()".</summary>
    Public ReadOnly Property Parameters() As TypeMembers.SignatureDeclaration
        Get
            Return _parameters
        End Get
    End Property

    ''' <summary>Nothing when there are none.</summary>
    Public ReadOnly Property Constraints() As List(Of TypeParameterConstraint)
        Get
            Return _constraints
        End Get
    End Property
End Class

''' <summary>A type parameter of a generic type or method.</summary>
Public Class TypeParameter
    Inherits Ast

    Private _attributes As List(Of AttributeSection)
    Private _name As ParseTokenReference

    Public Sub New(ByVal attributes As List(Of AttributeSection), ByVal name As ParseTokenReference)
        _attributes = attributes
        _name = name
    End Sub

    Public ReadOnly Property Attributes() As List(Of AttributeSection)
        Get
            Return _attributes
        End Get
    End Property

    Public ReadOnly Property Name() As ParseTokenReference
        Get
            Return _name
        End Get
    End Property
End Class

''' <summary>The constraints clause "where T : constraints" of one type parameter.</summary>
Public Class TypeParameterConstraint
    Inherits Ast

    Private _name As ParseTokenReference
    Private _constraints As List(Of IScopeExpression)

    Public Sub New(ByVal name As ParseTokenReference, ByVal constraints As List(Of IScopeExpression))
        _name = name
        _constraints = constraints
    End Sub

    Public ReadOnly Property Name() As ParseTokenReference
        Get
            Return _name
        End Get
    End Property

    ''' <summary>
    ''' Types, and TypeConstraint / TypeAccessConstraint for "new()", "class", "struct" and access
    ''' constraints.
    ''' </summary>
    Public ReadOnly Property Constraints() As List(Of IScopeExpression)
        Get
            Return _constraints
        End Get
    End Property
End Class

''' <summary>A type with an access modifier suffix: "T`const", "T`read", "T`write".</summary>
Public Class AccessModifiedTypeExpression
    Inherits Ast
    Implements IScopeExpression

    Private _type As IScopeExpression
    Private _modifier As AccessModifier
    Private _isExplicit As Boolean

    Public Sub New(ByVal [type] As IScopeExpression, ByVal modifier As AccessModifier, ByVal isExplicit As Boolean)
        _type = [type]
        _modifier = modifier
        _isExplicit = isExplicit
    End Sub

    Public ReadOnly Property [Type]() As IScopeExpression
        Get
            Return _type
        End Get
    End Property

    Public ReadOnly Property Modifier() As AccessModifier
        Get
            Return _modifier
        End Get
    End Property

    ''' <summary>
    ''' True when the modifier is written in the source (so at every parser call site).
    ''' </summary>
    Public ReadOnly Property IsExplicit() As Boolean
        Get
            Return _isExplicit
        End Get
    End Property
End Class

''' <summary>
''' An array type of one rank. "T[][,]" is an array of rank 1 whose ElementType is the array type
''' "T[,]" (rank 2), as in C#.
''' </summary>
Public Class ArrayTypeExpression
    Inherits Ast
    Implements IScopeExpression

    Private _elementType As IScopeExpression
    Private _rank As Integer

    Public Sub New(ByVal elementType As IScopeExpression, ByVal rank As Integer)
        _elementType = elementType
        _rank = rank
    End Sub

    Public ReadOnly Property ElementType() As IScopeExpression
        Get
            Return _elementType
        End Get
    End Property

    Public ReadOnly Property Rank() As Integer
        Get
            Return _rank
        End Get
    End Property
End Class


''' <summary>A pointer type "T*"; "void*" has the element type System.Void.</summary>
Public Class UnmanagedPointerTypeExpression
    Inherits Ast
    Implements IScopeExpression

    Private _elementType As IScopeExpression

    Public Sub New(ByVal elementType As IScopeExpression)
        _elementType = elementType
    End Sub

    ''' <summary>A new "void*" (a new node each time, since the parser sets its position).</summary>
    Public Shared ReadOnly Property VoidPointer() As UnmanagedPointerTypeExpression
        Get
            Return New UnmanagedPointerTypeExpression(Scopes.ParseScopeExpression("System.Void"))
        End Get
    End Property

    Public ReadOnly Property ElementType() As IScopeExpression
        Get
            Return _elementType
        End Get
    End Property
End Class

End Namespace
