Namespace Modeling.Languages.Expressions

''' <summary>The base of the expression nodes.</summary>
Public MustInherit Class Expression
    Inherits Ast
    Implements IExpression

    Private _valueNotUsed As Boolean
    Private _resultType As System.Type
    Private _convertedType As System.Type
    Private _symbol As Object
    Private _isConstant As Boolean
    Private _constantValue As Object

    Public Property ValueNotUsed() As Boolean Implements IExpression.ValueNotUsed
        Get
            Return _valueNotUsed
        End Get
        Set(ByVal value As Boolean)
            _valueNotUsed = value
        End Set
    End Property

    ''' <summary>Set by type checking: the type of the value (Nothing for a name of a type or namespace, a method group, or after an error).</summary>
    Public Property ResultType() As System.Type
        Get
            Return _resultType
        End Get
        Set(ByVal value As System.Type)
            _resultType = value
        End Set
    End Property

    ''' <summary>Set by type checking when the value is converted implicitly where it is used: the type it becomes.</summary>
    Public Property ConvertedType() As System.Type
        Get
            Return _convertedType
        End Get
        Set(ByVal value As System.Type)
            _convertedType = value
        End Set
    End Property

    ''' <summary>Set by type checking: what the expression stands for (local, parameter, field, property, event, method, type, namespace).</summary>
    Public Property Symbol() As Object
        Get
            Return _symbol
        End Get
        Set(ByVal value As Object)
            _symbol = value
        End Set
    End Property

    ''' <summary>Set by type checking on a constant expression, whose value is ConstantValue (Nothing for null).</summary>
    Public Property IsConstant() As Boolean
        Get
            Return _isConstant
        End Get
        Set(ByVal value As Boolean)
            _isConstant = value
        End Set
    End Property

    Public Property ConstantValue() As Object
        Get
            Return _constantValue
        End Get
        Set(ByVal value As Object)
            _constantValue = value
        End Set
    End Property
End Class

''' <summary>
''' A literal: its .NET value (Boolean, Integer, UInteger, Long, ULong, Single, Double, Decimal,
''' Char, String; Nothing for null) and its text in the source. A literal whose value does not fit
''' its type is marked IsError and has no value.
''' </summary>
Public Class Literal
    Inherits Expression
    Implements ILiteral

    Private _value As Object
    Private _text As String

    Public Sub New(ByVal value As Object, ByVal text As String)
        _value = value
        _text = text
    End Sub

    Public ReadOnly Property Value() As Object Implements ILiteral.Value
        Get
            Return _value
        End Get
    End Property

    Public ReadOnly Property Text() As String
        Get
            Return _text
        End Get
    End Property
End Class

''' <summary>A simple name "x": a local, parameter, member or type looked up by name.</summary>
Public Class SimpleName
    Inherits Expression

    Private _name As String

    Public Sub New(ByVal name As String)
        _name = name
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return _name
        End Get
    End Property

    ''' <summary>
    ''' The name as a token placed at this node (a function, so the tree print does not repeat the
    ''' name).
    ''' </summary>
    Public Function Id() As ParseTokenReference
        Return New ParseTokenReference(0, _name, FileName, StartLine, StartColumn, EndLine, EndColumn)
    End Function
End Class

''' <summary>
''' A member access "Container.MemberName" (also "p-&gt;x"). The container is an expression or,
''' for "int.MaxValue" and "List&lt;T&gt;.Empty", a type (IScopeExpression).
''' </summary>
Public Class MemberAccess
    Inherits Expression

    Private _container As IAst
    Private _memberName As String

    Public Sub New(ByVal container As IAst, ByVal memberName As String)
        _container = container
        _memberName = memberName
    End Sub

    Public ReadOnly Property Container() As IAst
        Get
            Return _container
        End Get
    End Property

    Public ReadOnly Property MemberName() As String
        Get
            Return _memberName
        End Get
    End Property

    ''' <summary>The member name as a token placed at this node.</summary>
    Public Function MemberId() As ParseTokenReference
        Return New ParseTokenReference(0, _memberName, FileName, StartLine, StartColumn, EndLine, EndColumn)
    End Function
End Class

''' <summary>A method name with type arguments, "F&lt;int&gt;" or "a.F&lt;int&gt;" (a SimpleName or MemberAccess).</summary>
Public Class GenericMethodExpression
    Inherits Expression

    Private _method As IExpression
    Private _typeArguments As List(Of IScopeExpression)

    Public Sub New(ByVal method As IExpression, ByVal typeArguments As List(Of IScopeExpression))
        _method = method
        _typeArguments = typeArguments
    End Sub

    Public ReadOnly Property Method() As IExpression
        Get
            Return _method
        End Get
    End Property

    Public ReadOnly Property TypeArguments() As List(Of IScopeExpression)
        Get
            Return _typeArguments
        End Get
    End Property
End Class

''' <summary>An invocation "Target(Arguments)"; Arguments is Nothing when none are written.</summary>
Public Class InvocationExpression
    Inherits Expression

    Private _target As IExpression
    Private _arguments As List(Of IExpression)

    Public Sub New(ByVal target As IExpression, ByVal arguments As List(Of IExpression))
        _target = target
        _arguments = arguments
    End Sub

    Public ReadOnly Property Target() As IExpression
        Get
            Return _target
        End Get
    End Property

    Public ReadOnly Property Arguments() As List(Of IExpression)
        Get
            Return _arguments
        End Get
    End Property
End Class

''' <summary>An element access "Target[Indexes]": an array element or an indexer.</summary>
Public Class ElementAccess
    Inherits Expression

    Private _target As IExpression
    Private _indexes As List(Of IExpression)

    Public Sub New(ByVal target As IExpression, ByVal indexes As List(Of IExpression))
        _target = target
        _indexes = indexes
    End Sub

    Public ReadOnly Property Target() As IExpression
        Get
            Return _target
        End Get
    End Property

    Public ReadOnly Property Indexes() As List(Of IExpression)
        Get
            Return _indexes
        End Get
    End Property
End Class

''' <summary>"this".</summary>
Public Class ThisAccess
    Inherits Expression
End Class

''' <summary>"base" (followed by a member access or an element access).</summary>
Public Class BaseAccess
    Inherits Expression
End Class

''' <summary>
''' An argument passed by "ref" or "out": the variable and how it is passed. As built by
''' CreateVariableReference, Modifier is None; AddProperty gives the ref or out form.
''' </summary>
Public Class VariableReference
    Inherits Expression

    Private _variable As IExpression
    Private _modifier As VariableProperty

    Public Sub New(ByVal variable As IExpression, ByVal modifier As VariableProperty)
        _variable = variable
        _modifier = modifier
    End Sub

    Public ReadOnly Property Variable() As IExpression
        Get
            Return _variable
        End Get
    End Property

    Public ReadOnly Property Modifier() As VariableProperty
        Get
            Return _modifier
        End Get
    End Property

    ''' <summary>A new reference to the same variable passed as <paramref name="modifier"/>; this one is left as it is.</summary>
    Public Function AddProperty(ByVal modifier As VariableProperty) As IExpression
        Return New VariableReference(_variable, modifier)
    End Function
End Class

End Namespace
