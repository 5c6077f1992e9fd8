' Defines the syntax-tree nodes for the members a class, struct, enum or interface body can hold:
' methods and operators, constants, fields, properties, events, indexers, constructors, enum
' members and the interface forms of these. Each node takes its parts in its constructor and
' exposes them through read-only properties. The one mutation is
' ModifiedDeclaration.SetAttributesAndModifiers, which MethodDeclaration.DefineOperator calls on a
' clone of a header built by MethodHeader's operator factories. Parameter lists, member names and
' variable declarators are shared across several kinds. Class members implement IMemberDeclaration
' and interface members IInterfaceMemberDecl.
Namespace Modeling.Languages.TypeMembers

''' <summary>A member of an interface: method, property, event or indexer.</summary>
Public Interface IInterfaceMemberDecl
    Inherits IAst
End Interface

''' <summary>
''' The base of the declarations that carry attribute sections and modifiers (members and types).
''' </summary>
Public MustInherit Class ModifiedDeclaration
    Inherits Ast

    ''' <summary>
    ''' Both lists are kept by reference exactly as passed in, so a caller that later changes a list
    ''' it passed also changes what this node reports.
    ''' </summary>
    Private _attributes As List(Of AttributeSection)
    Private _modifiers As List(Of MemberModifierCode)

    ''' <summary>
    ''' Protected, so only derived declarations construct it; each forwards its attributes and
    ''' modifiers here unchanged, and either may be Nothing.
    ''' </summary>
    Protected Sub New(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode))
        _attributes = attributes
        _modifiers = modifiers
    End Sub

    ''' <summary>Nothing when there are none.</summary>
    Public ReadOnly Property Attributes() As List(Of AttributeSection)
        Get
            Return _attributes
        End Get
    End Property

    ''' <summary>The modifiers in source order; Nothing when there are none.</summary>
    Public ReadOnly Property Modifiers() As List(Of MemberModifierCode)
        Get
            Return _modifiers
        End Get
    End Property

    ''' <summary>
    ''' For an operator, whose attributes and modifiers come after its declarator.
    ''' </summary>
    Friend Sub SetAttributesAndModifiers(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode))
        ' Replaces both lists outright rather than merging them with any already present. Friend
        ' limits callers to this assembly; DefineOperator uses it on a cloned header, because the
        ' operator factories build headers whose attributes and modifiers are Nothing.
        _attributes = attributes
        _modifiers = modifiers
    End Sub
End Class

''' <summary>
''' The name of a member: "Name", or "Prefix.Name" for an explicit interface member implementation.
''' </summary>
Public Class MemberName
    Inherits Ast

    ''' <summary>
    ''' Stays Nothing when the one-argument constructor is used; that is the only thing telling a
    ''' plain name from a "Prefix.Name" explicit implementation.
    ''' </summary>
    Private _prefix As IScopeExpression
    Private _name As String

    ''' <summary>
    ''' A plain member name; Prefix is left Nothing.
    ''' </summary>
    Public Sub New(ByVal name As String)
        _name = name
    End Sub

    ''' <summary>
    ''' The explicit-implementation form: prefix is the interface expression written before the dot,
    ''' and name is the part after it.
    ''' </summary>
    Public Sub New(ByVal prefix As IScopeExpression, ByVal name As String)
        _prefix = prefix
        _name = name
    End Sub

    ''' <summary>The interface of an explicit implementation; Nothing otherwise.</summary>
    Public ReadOnly Property Prefix() As IScopeExpression
        Get
            Return _prefix
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property
End Class

''' <summary>
''' The head of a method, a destructor (a method Finalize) or an operator: everything but the body.
''' For an operator, Operator tells which one (with one parameter a unary, with two a binary
''' operator; Implicit and Explicit for conversions) and Name is Nothing; for a method Operator is None.
''' </summary>
Public Class MethodHeader
    Inherits ModifiedDeclaration

    ''' <summary>
    ''' For a conversion operator this holds the target type, since ConversionOperatorDeclarator
    ''' passes targetType as the return type.
    ''' </summary>
    Private _returnType As IScopeExpression
    ''' <summary>
    ''' Nothing for every header built by the operator factories, so code reading Name should first
    ''' check whether Operator is None.
    ''' </summary>
    Private _name As MemberName
    Private _typeParameters As List(Of Types.TypeParameter)
    Private _parameters As SignatureDeclaration
    Private _constraints As List(Of Types.TypeParameterConstraint)
    ''' <summary>
    ''' Set through the constructor's optional argument, which defaults to PrimitiveOperator.None;
    ''' the operator factories are the only code shown here that pass another value.
    ''' </summary>
    Private _operator As PrimitiveOperator

    ''' <summary>
    ''' Parameter order differs from InterfaceMethodDeclaration's constructor: here it is
    ''' typeParameters, parameters, constraints, while that one takes constraints before parameters.
    ''' Positional calls must follow each order.
    ''' </summary>
    Public Sub New(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal returnType As IScopeExpression, ByVal name As MemberName, ByVal typeParameters As List(Of Types.TypeParameter), ByVal parameters As SignatureDeclaration, ByVal constraints As List(Of Types.TypeParameterConstraint), Optional ByVal [operator] As PrimitiveOperator = PrimitiveOperator.None)
        MyBase.New(attributes, modifiers)
        _returnType = returnType
        _name = name
        _typeParameters = typeParameters
        _parameters = parameters
        _constraints = constraints
        _operator = [operator]
    End Sub

    ''' <summary>"op T(T1 x)": a unary operator.</summary>
    Public Shared Function UnaryOperatorDeclarator(ByVal [operator] As PrimitiveOperator, ByVal returnType As IScopeExpression, ByVal parameterType As IScopeExpression, ByVal parameterName As ParseTokenReference) As MethodHeader
        ' The single operand becomes a FixedParameter with no attributes and
        ' VariableProperty.None. For example, a unary minus on "T x" yields a header whose
        ' Parameters.Parameters holds exactly one entry.
        Return OperatorHeader([operator], returnType, New FixedParameter(Nothing, VariableProperty.None, parameterType, parameterName))
    End Function

    ''' <summary>"op T(T1 x, T2 y)": a binary operator.</summary>
    Public Shared Function BinaryOperatorDeclarator(ByVal [operator] As PrimitiveOperator, ByVal returnType As IScopeExpression, ByVal leftType As IScopeExpression, ByVal leftName As ParseTokenReference, ByVal rightType As IScopeExpression, ByVal rightName As ParseTokenReference) As MethodHeader
        ' The left operand is added before the right, so Parameters.Parameters(0) is always the
        ' left one and Parameters.Parameters(1) the right.
        Return OperatorHeader([operator], returnType, New FixedParameter(Nothing, VariableProperty.None, leftType, leftName), New FixedParameter(Nothing, VariableProperty.None, rightType, rightName))
    End Function

    ''' <summary>"implicit|explicit operator T(T1 x)": a conversion to targetType.</summary>
    Public Shared Function ConversionOperatorDeclarator(ByVal [operator] As PrimitiveOperator, ByVal targetType As IScopeExpression, ByVal parameterType As IScopeExpression, ByVal parameterName As ParseTokenReference) As MethodHeader
        ' Builds the same shape as a unary operator. Only the operator value, Implicit or
        ' Explicit, tells the two apart; targetType becomes ReturnType.
        Return OperatorHeader([operator], targetType, New FixedParameter(Nothing, VariableProperty.None, parameterType, parameterName))
    End Function

    ''' <summary>
    ''' Shared by the three factories. Attributes, modifiers, name, type parameters and constraints
    ''' are all Nothing, and the ParamArray is copied into a new List. Unlike a header parsed from
    ''' "()", Parameters is therefore never Nothing here, while its ParameterArray is always left
    ''' Nothing.
    ''' </summary>
    Private Shared Function OperatorHeader(ByVal [operator] As PrimitiveOperator, ByVal returnType As IScopeExpression, ByVal ParamArray parameters As FixedParameter()) As MethodHeader
        Return New MethodHeader(Nothing, Nothing, returnType, Nothing, Nothing, New SignatureDeclaration(New List(Of FixedParameter)(parameters)), Nothing, [operator])
    End Function

    ''' <summary>"System.Void" for a method without value.</summary>
    Public ReadOnly Property ReturnType() As IScopeExpression
        Get
            Return _returnType
        End Get
    End Property

    Public ReadOnly Property Name() As MemberName
        Get
            Return _name
        End Get
    End Property

    ''' <summary>Nothing when the method is not generic.</summary>
    Public ReadOnly Property TypeParameters() As List(Of Types.TypeParameter)
        Get
            Return _typeParameters
        End Get
    End Property

    ''' <summary>Nothing for "()" (and after a syntax error in the parameters).</summary>
    Public ReadOnly Property Parameters() As SignatureDeclaration
        Get
            Return _parameters
        End Get
    End Property

    ''' <summary>Nothing when there are none.</summary>
    Public ReadOnly Property Constraints() As List(Of Types.TypeParameterConstraint)
        Get
            Return _constraints
        End Get
    End Property

    ''' <summary>
    ''' None for a method or destructor. For a header from the factories, any other value comes with
    ''' Name = Nothing and one or two fixed parameters: one for a unary or conversion operator, two
    ''' for a binary one.
    ''' </summary>
    Public ReadOnly Property [Operator]() As PrimitiveOperator
        Get
            Return _operator
        End Get
    End Property
End Class

''' <summary>A method, destructor or operator: its head and its body.</summary>
Public Class MethodDeclaration
    Inherits Ast
    Implements IMemberDeclaration

    ''' <summary>
    ''' Held by reference. DefineOperator passes a clone here, so the header handed to
    ''' DefineOperator is not the one this declaration stores.
    ''' </summary>
    Private _header As MethodHeader
    Private _body As Statements.Block

    ''' <summary>
    ''' Used directly for methods and destructors, whose headers already carry their attributes and
    ''' modifiers; operator declarations go through DefineOperator instead.
    ''' </summary>
    Public Sub New(ByVal header As MethodHeader, ByVal body As Statements.Block)
        _header = header
        _body = body
    End Sub

    ''' <summary>
    ''' An operator declaration: the attributes and modifiers go to a copy of its header (another
    ''' parse may still hold the header itself).
    ''' </summary>
    Public Shared Function DefineOperator(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal header As MethodHeader, ByVal body As Statements.Block) As MethodDeclaration
        ' Cloning before mutating leaves the caller's header without attributes and modifiers.
        ' Setting them on the original would also change it for any other holder.
        Dim copy As MethodHeader = header.CloneAst(Of MethodHeader)()
        ' Overwrites the clone's Nothing attributes and modifiers with the ones parsed ahead of
        ' the operator declarator.
        copy.SetAttributesAndModifiers(attributes, modifiers)
        ' The body is stored as given; it may be Nothing, as for any body-less method.
        Return New MethodDeclaration(copy, body)
    End Function

    Public ReadOnly Property Header() As MethodHeader
        Get
            Return _header
        End Get
    End Property

    ''' <summary>Nothing for a method without body ("abstract void F();", extern).</summary>
    Public ReadOnly Property Body() As Statements.Block
        Get
            Return _body
        End Get
    End Property
End Class

''' <summary>A constant field declaration: "const T a = 1, b = 2;".</summary>
Public Class ConstantDeclaration
    Inherits ModifiedDeclaration
    Implements IMemberDeclaration

    ''' <summary>
    ''' One type shared by every declarator. For example, "const int a = 1, b = 2;" yields one Type
    ''' and a Declarators list of two ConstantDeclarators.
    ''' </summary>
    Private _type As IScopeExpression
    ''' <summary>
    ''' One entry per declared constant, each with its own name and value expression.
    ''' </summary>
    Private _declarators As List(Of ConstantDeclarator)

    Public Sub New(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal [type] As IScopeExpression, ByVal declarators As List(Of ConstantDeclarator))
        MyBase.New(attributes, modifiers)
        _type = [type]
        _declarators = declarators
    End Sub

    Public ReadOnly Property [Type]() As IScopeExpression
        Get
            Return _type
        End Get
    End Property

    Public ReadOnly Property Declarators() As List(Of ConstantDeclarator)
        Get
            Return _declarators
        End Get
    End Property
End Class

''' <summary>One constant of a constant declaration: "a = 1".</summary>
Public Class ConstantDeclarator
    Inherits Ast

    Private _name As ParseTokenReference
    ''' <summary>
    ''' The expression written after "="; the constructor stores it as given, and a
    ''' ConstantDeclarator always takes a value argument.
    ''' </summary>
    Private _value As IExpression

    Public Sub New(ByVal name As ParseTokenReference, ByVal value As IExpression)
        _name = name
        _value = value
    End Sub

    Public ReadOnly Property Name() As ParseTokenReference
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

''' <summary>
''' A field declaration: "T a, b = 1;". After a syntax error (IsError) all its parts are Nothing.
''' </summary>
Public Class FieldDeclaration
    Inherits ModifiedDeclaration
    Implements IMemberDeclaration

    ''' <summary>
    ''' Shared by all declarators of the field. For "int a, b = 1;" there is one Type and two
    ''' VariableDeclarators.
    ''' </summary>
    Private _type As IScopeExpression
    Private _declarators As List(Of VariableDeclarator)

    ''' <summary>
    ''' Stores whatever is passed. The error form described above is produced by passing Nothing for
    ''' these parts.
    ''' </summary>
    Public Sub New(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal [type] As IScopeExpression, ByVal declarators As List(Of VariableDeclarator))
        MyBase.New(attributes, modifiers)
        _type = [type]
        _declarators = declarators
    End Sub

    Public ReadOnly Property [Type]() As IScopeExpression
        Get
            Return _type
        End Get
    End Property

    Public ReadOnly Property Declarators() As List(Of VariableDeclarator)
        Get
            Return _declarators
        End Get
    End Property
End Class

''' <summary>
''' One variable of a field or event declaration, with its initializer if it has one.
''' </summary>
Public Class VariableDeclarator
    Inherits Ast

    ''' <summary>
    ''' The declared variable's name token.
    ''' </summary>
    Private _name As ParseTokenReference
    Private _initializer As IExpression

    ''' <summary>
    ''' The initializer defaults to Nothing. In "T a, b = 1;", the declarator for a has Initializer
    ''' Nothing and the one for b holds the expression 1.
    ''' </summary>
    Public Sub New(ByVal name As ParseTokenReference, Optional ByVal initializer As IExpression = Nothing)
        _name = name
        _initializer = initializer
    End Sub

    Public ReadOnly Property Name() As ParseTokenReference
        Get
            Return _name
        End Get
    End Property

    ''' <summary>
    ''' An expression or an Expressions.ArrayInitializer; Nothing when there is none.
    ''' </summary>
    Public ReadOnly Property Initializer() As IExpression
        Get
            Return _initializer
        End Get
    End Property
End Class

''' <summary>A formal parameter list: the fixed parameters, then the params array.</summary>
Public Class SignatureDeclaration
    Inherits Ast

    ''' <summary>
    ''' The fixed parameters in the order they were added; the params array is not part of this
    ''' list.
    ''' </summary>
    Private _parameters As List(Of FixedParameter)
    ''' <summary>
    ''' Kept apart from the fixed parameters because it has its own node type and always comes last
    ''' in the written list.
    ''' </summary>
    Private _parameterArray As ParameterArray

    ''' <summary>
    ''' The params array is optional and defaults to Nothing. For example, "(int a, params object[]
    ''' b)" gives one FixedParameter plus a ParameterArray.
    ''' </summary>
    Public Sub New(ByVal parameters As List(Of FixedParameter), Optional ByVal parameterArray As ParameterArray = Nothing)
        _parameters = parameters
        _parameterArray = parameterArray
    End Sub

    ''' <summary>Nothing when there are none.</summary>
    Public ReadOnly Property Parameters() As List(Of FixedParameter)
        Get
            Return _parameters
        End Get
    End Property

    ''' <summary>Nothing when there is none.</summary>
    Public ReadOnly Property ParameterArray() As ParameterArray
        Get
            Return _parameterArray
        End Get
    End Property
End Class

''' <summary>A parameter "[attributes] [ref|out|this] T name".</summary>
Public Class FixedParameter
    Inherits Ast

    Private _attributes As List(Of AttributeSection)
    ''' <summary>
    ''' Holds ref, out or this; VariableProperty.None for a plain parameter, which is what the
    ''' operator factories always use.
    ''' </summary>
    Private _modifier As VariableProperty
    Private _type As IScopeExpression
    ''' <summary>
    ''' The parameter's name token; for operator parameters it is the token passed to the factory.
    ''' </summary>
    Private _name As ParseTokenReference

    Public Sub New(ByVal attributes As List(Of AttributeSection), ByVal modifier As VariableProperty, ByVal [type] As IScopeExpression, ByVal name As ParseTokenReference)
        _attributes = attributes
        _modifier = modifier
        _type = [type]
        _name = name
    End Sub

    Public ReadOnly Property Attributes() As List(Of AttributeSection)
        Get
            Return _attributes
        End Get
    End Property

    Public ReadOnly Property Modifier() As VariableProperty
        Get
            Return _modifier
        End Get
    End Property

    Public ReadOnly Property [Type]() As IScopeExpression
        Get
            Return _type
        End Get
    End Property

    Public ReadOnly Property Name() As ParseTokenReference
        Get
            Return _name
        End Get
    End Property
End Class

''' <summary>A params array parameter "params T[] name".</summary>
Public Class ParameterArray
    Inherits Ast

    Private _attributes As List(Of AttributeSection)
    ''' <summary>
    ''' Typed as Types.ArrayTypeExpression rather than IScopeExpression, so the tree cannot record a
    ''' params parameter whose type is not an array type.
    ''' </summary>
    Private _type As Types.ArrayTypeExpression
    Private _name As ParseTokenReference

    Public Sub New(ByVal attributes As List(Of AttributeSection), ByVal [type] As Types.ArrayTypeExpression, ByVal name As ParseTokenReference)
        _attributes = attributes
        _type = [type]
        _name = name
    End Sub

    Public ReadOnly Property Attributes() As List(Of AttributeSection)
        Get
            Return _attributes
        End Get
    End Property

    Public ReadOnly Property [Type]() As Types.ArrayTypeExpression
        Get
            Return _type
        End Get
    End Property

    Public ReadOnly Property Name() As ParseTokenReference
        Get
            Return _name
        End Get
    End Property
End Class

''' <summary>A property declaration.</summary>
Public Class PropertyDeclaration
    Inherits ModifiedDeclaration
    Implements IMemberDeclaration

    ''' <summary>
    ''' The property's declared type.
    ''' </summary>
    Private _type As IScopeExpression
    ''' <summary>
    ''' A MemberName, so an explicit implementation "T I.P { ... }" keeps its interface in
    ''' Name.Prefix; a plain property has Prefix Nothing.
    ''' </summary>
    Private _name As MemberName
    ''' <summary>
    ''' Held as passed in; the order noted on Accessors depends on the list the caller builds.
    ''' </summary>
    Private _accessors As List(Of AccessorDeclaration)

    Public Sub New(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal [type] As IScopeExpression, ByVal name As MemberName, ByVal accessors As List(Of AccessorDeclaration))
        MyBase.New(attributes, modifiers)
        _type = [type]
        _name = name
        _accessors = accessors
    End Sub

    Public ReadOnly Property [Type]() As IScopeExpression
        Get
            Return _type
        End Get
    End Property

    Public ReadOnly Property Name() As MemberName
        Get
            Return _name
        End Get
    End Property

    ''' <summary>Get first, then set.</summary>
    Public ReadOnly Property Accessors() As List(Of AccessorDeclaration)
        Get
            Return _accessors
        End Get
    End Property
End Class

''' <summary>A get or set accessor of a property or indexer.</summary>
Public Class AccessorDeclaration
    Inherits ModifiedDeclaration

    ''' <summary>
    ''' Tells a get accessor from a set accessor.
    ''' </summary>
    Private _kind As AccessorType
    ''' <summary>
    ''' Stays Nothing for an accessor without a body.
    ''' </summary>
    Private _body As Statements.Block

    ''' <summary>
    ''' Unlike the other ModifiedDeclaration constructors, kind comes first and attributes second.
    ''' The modifiers here belong to the accessor alone, not to the enclosing property.
    ''' </summary>
    Public Sub New(ByVal kind As AccessorType, ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal body As Statements.Block)
        MyBase.New(attributes, modifiers)
        _kind = kind
        _body = body
    End Sub

    Public ReadOnly Property Kind() As AccessorType
        Get
            Return _kind
        End Get
    End Property

    ''' <summary>Nothing for an accessor without body ("get;").</summary>
    Public ReadOnly Property Body() As Statements.Block
        Get
            Return _body
        End Get
    End Property
End Class

''' <summary>
''' An event declaration: the field-like form "event T a, b;" (Declarators) or the form with
''' accessors "event T Name { add { } remove { } }" (Name, Accessors).
''' </summary>
Public Class EventDeclaration
    Inherits ModifiedDeclaration
    Implements IMemberDeclaration

    ''' <summary>
    ''' The one part both event forms set.
    ''' </summary>
    Private _type As IScopeExpression
    ''' <summary>
    ''' Set only by the field-like constructor; it stays Nothing for the accessor form.
    ''' </summary>
    Private _declarators As List(Of VariableDeclarator)
    ''' <summary>
    ''' Name and Accessors are set only by the accessor-form constructor; both stay Nothing for the
    ''' field-like form.
    ''' </summary>
    Private _name As MemberName
    Private _accessors As List(Of EventAccessorDeclaration)

    ''' <summary>
    ''' The field-like form. Checking whether Declarators is Nothing is how a reader tells which
    ''' form it has.
    ''' </summary>
    Public Sub New(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal [type] As IScopeExpression, ByVal declarators As List(Of VariableDeclarator))
        MyBase.New(attributes, modifiers)
        _type = [type]
        _declarators = declarators
    End Sub

    ''' <summary>
    ''' The accessor form; Declarators is left Nothing here.
    ''' </summary>
    Public Sub New(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal [type] As IScopeExpression, ByVal name As MemberName, ByVal accessors As List(Of EventAccessorDeclaration))
        MyBase.New(attributes, modifiers)
        _type = [type]
        _name = name
        _accessors = accessors
    End Sub

    Public ReadOnly Property [Type]() As IScopeExpression
        Get
            Return _type
        End Get
    End Property

    Public ReadOnly Property Declarators() As List(Of VariableDeclarator)
        Get
            Return _declarators
        End Get
    End Property

    Public ReadOnly Property Name() As MemberName
        Get
            Return _name
        End Get
    End Property

    ''' <summary>Add first, then remove.</summary>
    Public ReadOnly Property Accessors() As List(Of EventAccessorDeclaration)
        Get
            Return _accessors
        End Get
    End Property
End Class

''' <summary>An add or remove accessor of an event.</summary>
Public Class EventAccessorDeclaration
    Inherits Ast

    ''' <summary>
    ''' Inherits Ast rather than ModifiedDeclaration, so an event accessor carries attributes but
    ''' has no modifiers list at all.
    ''' </summary>
    Private _kind As EventAccessorType
    Private _attributes As List(Of AttributeSection)
    ''' <summary>
    ''' The block run by add or remove; stored as given.
    ''' </summary>
    Private _body As Statements.Block

    Public Sub New(ByVal kind As EventAccessorType, ByVal attributes As List(Of AttributeSection), ByVal body As Statements.Block)
        _kind = kind
        _attributes = attributes
        _body = body
    End Sub

    Public ReadOnly Property Kind() As EventAccessorType
        Get
            Return _kind
        End Get
    End Property

    Public ReadOnly Property Attributes() As List(Of AttributeSection)
        Get
            Return _attributes
        End Get
    End Property

    Public ReadOnly Property Body() As Statements.Block
        Get
            Return _body
        End Get
    End Property
End Class

''' <summary>An indexer declaration "T this[parameters] { accessors }".</summary>
Public Class IndexerDeclaration
    Inherits ModifiedDeclaration
    Implements IMemberDeclaration

    ''' <summary>
    ''' The indexer has no name field of its own: its type, explicit interface and parameters are
    ''' reached through this declarator, for example Declarator.Type.
    ''' </summary>
    Private _declarator As IndexerDeclarator
    Private _accessors As List(Of AccessorDeclaration)

    ''' <summary>
    ''' Attributes and modifiers go to the base class; everything that identifies the indexer is in
    ''' the declarator.
    ''' </summary>
    Public Sub New(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal declarator As IndexerDeclarator, ByVal accessors As List(Of AccessorDeclaration))
        MyBase.New(attributes, modifiers)
        _declarator = declarator
        _accessors = accessors
    End Sub

    Public ReadOnly Property Declarator() As IndexerDeclarator
        Get
            Return _declarator
        End Get
    End Property

    ''' <summary>Get first, then set.</summary>
    Public ReadOnly Property Accessors() As List(Of AccessorDeclaration)
        Get
            Return _accessors
        End Get
    End Property
End Class

''' <summary>
''' The head of an indexer: its type, the interface of an explicit implementation ("T I.this[...]"),
''' its parameters.
''' </summary>
Public Class IndexerDeclarator
    Inherits Ast

    Private _type As IScopeExpression
    ''' <summary>
    ''' A separate IScopeExpression rather than a MemberName, because an indexer has no name to
    ''' prefix.
    ''' </summary>
    Private _interfaceType As IScopeExpression
    Private _parameters As SignatureDeclaration

    ''' <summary>
    ''' Pass Nothing for interfaceType for an ordinary indexer; parameters holds the list written
    ''' between the brackets.
    ''' </summary>
    Public Sub New(ByVal [type] As IScopeExpression, ByVal interfaceType As IScopeExpression, ByVal parameters As SignatureDeclaration)
        _type = [type]
        _interfaceType = interfaceType
        _parameters = parameters
    End Sub

    Public ReadOnly Property [Type]() As IScopeExpression
        Get
            Return _type
        End Get
    End Property

    ''' <summary>Nothing unless the indexer implements an interface member explicitly.</summary>
    Public ReadOnly Property InterfaceType() As IScopeExpression
        Get
            Return _interfaceType
        End Get
    End Property

    Public ReadOnly Property Parameters() As SignatureDeclaration
        Get
            Return _parameters
        End Get
    End Property
End Class

''' <summary>An instance or static constructor.</summary>
Public Class ConstructorDeclaration
    Inherits ModifiedDeclaration
    Implements IMemberDeclaration

    ''' <summary>
    ''' Holds the name, parameter list and base or this initializer; whether the constructor is
    ''' static is not recorded in it.
    ''' </summary>
    Private _declarator As ConstructorDeclarator
    Private _body As Statements.Block

    ''' <summary>
    ''' Modifiers and attributes go to the base class, and the head goes into the declarator.
    ''' </summary>
    Public Sub New(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal declarator As ConstructorDeclarator, ByVal body As Statements.Block)
        MyBase.New(attributes, modifiers)
        _declarator = declarator
        _body = body
    End Sub

    Public ReadOnly Property Declarator() As ConstructorDeclarator
        Get
            Return _declarator
        End Get
    End Property

    ''' <summary>Nothing for a constructor without body (extern).</summary>
    Public ReadOnly Property Body() As Statements.Block
        Get
            Return _body
        End Get
    End Property
End Class

''' <summary>The head of a constructor: "Name(parameters) : base(...)".</summary>
Public Class ConstructorDeclarator
    Inherits Ast

    ''' <summary>
    ''' The name token written before the parameter list.
    ''' </summary>
    Private _name As ParseTokenReference
    Private _parameters As SignatureDeclaration
    ''' <summary>
    ''' Describes the call run before the body, ": base(...)" or ": this(...)".
    ''' </summary>
    Private _initializer As ConstructorInitializer

    Public Sub New(ByVal name As ParseTokenReference, ByVal parameters As SignatureDeclaration, ByVal initializer As ConstructorInitializer)
        _name = name
        _parameters = parameters
        _initializer = initializer
    End Sub

    Public ReadOnly Property Name() As ParseTokenReference
        Get
            Return _name
        End Get
    End Property

    ''' <summary>Nothing for "()".</summary>
    Public ReadOnly Property Parameters() As SignatureDeclaration
        Get
            Return _parameters
        End Get
    End Property

    ''' <summary>Nothing when there is none.</summary>
    Public ReadOnly Property Initializer() As ConstructorInitializer
        Get
            Return _initializer
        End Get
    End Property
End Class

''' <summary>": base(arguments)" or ": this(arguments)".</summary>
Public Class ConstructorInitializer
    Inherits Ast

    ''' <summary>
    ''' Kept as text rather than an enumeration; the constructor stores any string it is given, so
    ''' readers compare the text.
    ''' </summary>
    Private _kind As String
    ''' <summary>
    ''' Argument expressions in the order given by the caller.
    ''' </summary>
    Private _arguments As List(Of IExpression)

    Public Sub New(ByVal kind As String, ByVal arguments As List(Of IExpression))
        _kind = kind
        _arguments = arguments
    End Sub

    ''' <summary>"base" or "this".</summary>
    Public ReadOnly Property Kind() As String
        Get
            Return _kind
        End Get
    End Property

    ''' <summary>Nothing for "()".</summary>
    Public ReadOnly Property Arguments() As List(Of IExpression)
        Get
            Return _arguments
        End Get
    End Property
End Class

''' <summary>A member of an enum, with its value if one is written.</summary>
Public Class EnumMemberDeclaration
    Inherits Ast

    ''' <summary>
    ''' An enum member has attributes but no modifiers, which is why this class inherits Ast
    ''' directly rather than ModifiedDeclaration.
    ''' </summary>
    Private _attributes As List(Of AttributeSection)
    Private _name As ParseTokenReference
    Private _value As IExpression

    ''' <summary>
    ''' The value defaults to Nothing, so "A" and "B = 4" yield the same node shape and differ only
    ''' in Value.
    ''' </summary>
    Public Sub New(ByVal attributes As List(Of AttributeSection), ByVal name As ParseTokenReference, Optional ByVal value As IExpression = Nothing)
        _attributes = attributes
        _name = name
        _value = value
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

    ''' <summary>Nothing when no value is written.</summary>
    Public ReadOnly Property Value() As IExpression
        Get
            Return _value
        End Get
    End Property
End Class

''' <summary>A get or set accessor of an interface property or indexer.</summary>
Public Class InterfaceAccessor
    Inherits Ast

    ''' <summary>
    ''' Unlike AccessorDeclaration, this has neither modifiers nor a body; an interface accessor
    ''' records only its kind and attributes.
    ''' </summary>
    Private _kind As AccessorType
    Private _attributes As List(Of AttributeSection)

    Public Sub New(ByVal kind As AccessorType, ByVal attributes As List(Of AttributeSection))
        _kind = kind
        _attributes = attributes
    End Sub

    Public ReadOnly Property Kind() As AccessorType
        Get
            Return _kind
        End Get
    End Property

    Public ReadOnly Property Attributes() As List(Of AttributeSection)
        Get
            Return _attributes
        End Get
    End Property
End Class

''' <summary>A method of an interface.</summary>
Public Class InterfaceMethodDeclaration
    Inherits ModifiedDeclaration
    Implements IInterfaceMemberDecl

    ''' <summary>
    ''' A ParseTokenReference rather than a MemberName, so an interface method cannot carry an
    ''' explicit-implementation prefix.
    ''' </summary>
    Private _returnType As IScopeExpression
    Private _name As ParseTokenReference
    Private _typeParameters As List(Of Types.TypeParameter)
    Private _constraints As List(Of Types.TypeParameterConstraint)
    Private _parameters As SignatureDeclaration

    ''' <summary>
    ''' Note the argument order: constraints come before parameters, which is the reverse of
    ''' MethodHeader's constructor.
    ''' </summary>
    Public Sub New(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal returnType As IScopeExpression, ByVal name As ParseTokenReference, ByVal typeParameters As List(Of Types.TypeParameter), ByVal constraints As List(Of Types.TypeParameterConstraint), ByVal parameters As SignatureDeclaration)
        MyBase.New(attributes, modifiers)
        _returnType = returnType
        _name = name
        _typeParameters = typeParameters
        _constraints = constraints
        _parameters = parameters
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

    ''' <summary>Nothing when the member is not generic.</summary>
    Public ReadOnly Property TypeParameters() As List(Of Types.TypeParameter)
        Get
            Return _typeParameters
        End Get
    End Property

    ''' <summary>Nothing when there are none.</summary>
    Public ReadOnly Property Constraints() As List(Of Types.TypeParameterConstraint)
        Get
            Return _constraints
        End Get
    End Property

    ''' <summary>Nothing for "()".</summary>
    Public ReadOnly Property Parameters() As SignatureDeclaration
        Get
            Return _parameters
        End Get
    End Property
End Class

''' <summary>A property of an interface.</summary>
Public Class InterfacePropertyDeclaration
    Inherits ModifiedDeclaration
    Implements IInterfaceMemberDecl

    Private _type As IScopeExpression
    ''' <summary>
    ''' A plain name token; as with interface methods, there is no prefix for explicit
    ''' implementation.
    ''' </summary>
    Private _name As ParseTokenReference
    ''' <summary>
    ''' Interface accessors without bodies, in whatever order the caller built the list.
    ''' </summary>
    Private _accessors As List(Of InterfaceAccessor)

    Public Sub New(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal [type] As IScopeExpression, ByVal name As ParseTokenReference, ByVal accessors As List(Of InterfaceAccessor))
        MyBase.New(attributes, modifiers)
        _type = [type]
        _name = name
        _accessors = accessors
    End Sub

    Public ReadOnly Property [Type]() As IScopeExpression
        Get
            Return _type
        End Get
    End Property

    Public ReadOnly Property Name() As ParseTokenReference
        Get
            Return _name
        End Get
    End Property

    ''' <summary>Get first, then set.</summary>
    Public ReadOnly Property Accessors() As List(Of InterfaceAccessor)
        Get
            Return _accessors
        End Get
    End Property
End Class

''' <summary>An event of an interface.</summary>
Public Class InterfaceEventDeclaration
    Inherits ModifiedDeclaration
    Implements IInterfaceMemberDecl

    ''' <summary>
    ''' An interface event has only a type and a single name, with no declarator list and no
    ''' accessors, unlike EventDeclaration.
    ''' </summary>
    Private _type As IScopeExpression
    Private _name As ParseTokenReference

    Public Sub New(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal [type] As IScopeExpression, ByVal name As ParseTokenReference)
        MyBase.New(attributes, modifiers)
        _type = [type]
        _name = name
    End Sub

    Public ReadOnly Property [Type]() As IScopeExpression
        Get
            Return _type
        End Get
    End Property

    Public ReadOnly Property Name() As ParseTokenReference
        Get
            Return _name
        End Get
    End Property
End Class

''' <summary>An indexer of an interface.</summary>
Public Class InterfaceIndexerDeclaration
    Inherits ModifiedDeclaration
    Implements IInterfaceMemberDecl

    ''' <summary>
    ''' The type and parameters are held directly rather than through an IndexerDeclarator, so an
    ''' interface indexer has no InterfaceType.
    ''' </summary>
    Private _type As IScopeExpression
    Private _parameters As SignatureDeclaration
    Private _accessors As List(Of InterfaceAccessor)

    ''' <summary>
    ''' Mirrors IndexerDeclaration's parts, minus the explicit interface type and with
    ''' InterfaceAccessor entries that have no bodies.
    ''' </summary>
    Public Sub New(ByVal attributes As List(Of AttributeSection), ByVal modifiers As List(Of MemberModifierCode), ByVal [type] As IScopeExpression, ByVal parameters As SignatureDeclaration, ByVal accessors As List(Of InterfaceAccessor))
        MyBase.New(attributes, modifiers)
        _type = [type]
        _parameters = parameters
        _accessors = accessors
    End Sub

    Public ReadOnly Property [Type]() As IScopeExpression
        Get
            Return _type
        End Get
    End Property

    Public ReadOnly Property Parameters() As SignatureDeclaration
        Get
            Return _parameters
        End Get
    End Property

    ''' <summary>Get first, then set.</summary>
    Public ReadOnly Property Accessors() As List(Of InterfaceAccessor)
        Get
            Return _accessors
        End Get
    End Property
End Class

End Namespace
