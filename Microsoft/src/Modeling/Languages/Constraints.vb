Namespace Modeling.Languages

''' <summary>
''' A type parameter constraint that names no type: "new()", "class" or "struct". It stands in the
''' constraint list among the constraint types, hence IScopeExpression.
''' </summary>
Public Class TypeConstraint
    Inherits Ast
    Implements IScopeExpression

    Private _defaultConstructor As Boolean
    Private _referenceType As Boolean
    Private _valueType As Boolean

    Public Sub New(ByVal defaultConstructor As Boolean, ByVal referenceType As Boolean, ByVal valueType As Boolean)
        _defaultConstructor = defaultConstructor
        _referenceType = referenceType
        _valueType = valueType
    End Sub

    ''' <summary>"new()": the type argument must have a public parameterless constructor.</summary>
    Public ReadOnly Property DefaultConstructor() As Boolean
        Get
            Return _defaultConstructor
        End Get
    End Property

    ''' <summary>"class": the type argument must be a reference type.</summary>
    Public ReadOnly Property ReferenceType() As Boolean
        Get
            Return _referenceType
        End Get
    End Property

    ''' <summary>"struct": the type argument must be a non-nullable value type.</summary>
    Public ReadOnly Property ValueType() As Boolean
        Get
            Return _valueType
        End Get
    End Property
End Class

''' <summary>An access constraint "const | read | write": the access modifiers joined by "|".</summary>
Public Class TypeAccessConstraint
    Inherits Ast
    Implements IScopeExpression

    Private _modifiers As List(Of Types.AccessModifier)

    Public Sub New(ByVal modifier As Types.AccessModifier)
        _modifiers = New List(Of Types.AccessModifier)()
        _modifiers.Add(modifier)
    End Sub

    Private Sub New(ByVal modifiers As List(Of Types.AccessModifier))
        _modifiers = modifiers
    End Sub

    Public ReadOnly Property Modifiers() As List(Of Types.AccessModifier)
        Get
            Return _modifiers
        End Get
    End Property

    ''' <summary>A new constraint with one more modifier; this one is left as it is (another parse may hold it).</summary>
    Public Function [Or](ByVal modifier As Types.AccessModifier) As TypeAccessConstraint
        Dim modifiers As New List(Of Types.AccessModifier)(_modifiers)
        modifiers.Add(modifier)
        Return New TypeAccessConstraint(modifiers)
    End Function
End Class

End Namespace
