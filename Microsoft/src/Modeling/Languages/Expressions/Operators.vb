' Defines the tree nodes for operator expressions, one class per syntactic form. Each class takes
' its children in its constructor, keeps them in private fields and returns them only through
' read-only properties, so a node's own fields are set once and never reassigned. Value operands
' are typed IExpression and type operands IScopeExpression, so a cast, is/as, typeof, sizeof or
' default node cannot be given a value where a type belongs. Forms of the same shape share one
' class and are told apart by a PrimitiveOperator or Boolean field, while typeof, sizeof and
' default share a base class and differ only by their class.
Namespace Modeling.Languages.Expressions

''' <summary>
''' A unary operator: "+x", "-x", "!x", "~x", and "++x", "--x" or, with IsPostfix, "x++", "x--".
''' </summary>
Public Class UnaryExpression
    Inherits Expression

    ''' <summary>
    ''' Which unary operator this node applies; ++x and x++ carry the same operator value and differ
    ''' only by _isPostfix.
    ''' </summary>
    Private _operator As PrimitiveOperator
    Private _operand As IExpression
    ''' <summary>
    ''' Only ++ and -- have a postfix form in the summary above; for +, -, ! and ~ the flag is still
    ''' stored exactly as passed.
    ''' </summary>
    Private _isPostfix As Boolean

    ''' <summary>
    ''' Stores the three arguments as given; it checks neither for Nothing nor that op is one of the
    ''' unary operators.
    ''' </summary>
    Public Sub New(ByVal op As PrimitiveOperator, ByVal operand As IExpression, ByVal isPostfix As Boolean)
        _operator = op
        _operand = operand
        _isPostfix = isPostfix
    End Sub

    Public ReadOnly Property [Operator]() As PrimitiveOperator
        Get
            Return _operator
        End Get
    End Property

    Public ReadOnly Property Operand() As IExpression
        Get
            Return _operand
        End Get
    End Property

    Public ReadOnly Property IsPostfix() As Boolean
        Get
            Return _isPostfix
        End Get
    End Property
End Class

''' <summary>A binary operator "Left op Right" (arithmetic, shift, comparison, bitwise, logical).</summary>
Public Class BinaryExpression
    Inherits Expression

    Private _left As IExpression
    ''' <summary>
    ''' One class serves every binary category, so arithmetic, shift, comparison, bitwise and
    ''' logical forms differ only in this value.
    ''' </summary>
    Private _operator As PrimitiveOperator
    Private _right As IExpression

    ''' <summary>
    ''' Parameters follow source order, left then operator then right, so a parser can pass its
    ''' three parts straight through.
    ''' </summary>
    Public Sub New(ByVal left As IExpression, ByVal op As PrimitiveOperator, ByVal right As IExpression)
        _left = left
        _operator = op
        _right = right
    End Sub

    Public ReadOnly Property Left() As IExpression
        Get
            Return _left
        End Get
    End Property

    Public ReadOnly Property [Operator]() As PrimitiveOperator
        Get
            Return _operator
        End Get
    End Property

    Public ReadOnly Property Right() As IExpression
        Get
            Return _right
        End Get
    End Property
End Class

''' <summary>"Operand is Type" or "Operand as Type".</summary>
Public Class BinaryTypeExpression
    Inherits Expression

    Private _operand As IExpression
    Private _operator As PrimitiveOperator
    ''' <summary>
    ''' A type rather than a value, which is why is and as get their own node instead of a
    ''' BinaryExpression with an IExpression on the right.
    ''' </summary>
    Private _type As IScopeExpression

    Public Sub New(ByVal operand As IExpression, ByVal op As PrimitiveOperator, ByVal type As IScopeExpression)
        _operand = operand
        _operator = op
        _type = type
    End Sub

    Public ReadOnly Property Operand() As IExpression
        Get
            Return _operand
        End Get
    End Property

    ''' <summary>Is or As.</summary>
    Public ReadOnly Property [Operator]() As PrimitiveOperator
        Get
            Return _operator
        End Get
    End Property

    Public ReadOnly Property Type() As IScopeExpression
        Get
            Return _type
        End Get
    End Property
End Class

''' <summary>"Condition ? WhenTrue : WhenFalse".</summary>
Public Class ConditionalExpression
    Inherits Expression

    Private _condition As IExpression
    Private _whenTrue As IExpression
    Private _whenFalse As IExpression

    ''' <summary>
    ''' Keeps all three parts; this node evaluates nothing, so which branch runs is left to whatever
    ''' walks the tree.
    ''' </summary>
    Public Sub New(ByVal condition As IExpression, ByVal whenTrue As IExpression, ByVal whenFalse As IExpression)
        _condition = condition
        _whenTrue = whenTrue
        _whenFalse = whenFalse
    End Sub

    Public ReadOnly Property Condition() As IExpression
        Get
            Return _condition
        End Get
    End Property

    Public ReadOnly Property WhenTrue() As IExpression
        Get
            Return _whenTrue
        End Get
    End Property

    Public ReadOnly Property WhenFalse() As IExpression
        Get
            Return _whenFalse
        End Get
    End Property
End Class

''' <summary>"Left ?? Right".</summary>
Public Class CoalesceExpression
    Inherits Expression

    ''' <summary>
    ''' No operator field: ?? has only one form, so the class itself names the operation.
    ''' </summary>
    Private _left As IExpression
    Private _right As IExpression

    Public Sub New(ByVal left As IExpression, ByVal right As IExpression)
        _left = left
        _right = right
    End Sub

    Public ReadOnly Property Left() As IExpression
        Get
            Return _left
        End Get
    End Property

    Public ReadOnly Property Right() As IExpression
        Get
            Return _right
        End Get
    End Property
End Class

''' <summary>"Target = Value", or a compound assignment "Target op= Value" (Operator is None for "=").</summary>
Public Class Assignment
    Inherits Expression

    Private _target As IExpression
    ''' <summary>
    ''' For x += 1 this holds the operator of + and Value holds 1, so Target appears once in the
    ''' tree rather than being written out again as x = x + 1.
    ''' </summary>
    Private _operator As PrimitiveOperator
    Private _value As IExpression

    Public Sub New(ByVal target As IExpression, ByVal op As PrimitiveOperator, ByVal value As IExpression)
        _target = target
        _operator = op
        _value = value
    End Sub

    Public ReadOnly Property Target() As IExpression
        Get
            Return _target
        End Get
    End Property

    Public ReadOnly Property [Operator]() As PrimitiveOperator
        Get
            Return _operator
        End Get
    End Property

    Public ReadOnly Property Value() As IExpression
        Get
            Return _value
        End Get
    End Property
End Class

''' <summary>"(Type)Operand".</summary>
Public Class CastExpression
    Inherits Expression

    Private _type As IScopeExpression
    Private _operand As IExpression

    ''' <summary>
    ''' Type comes first, matching its place before the operand in the source text.
    ''' </summary>
    Public Sub New(ByVal type As IScopeExpression, ByVal operand As IExpression)
        _type = type
        _operand = operand
    End Sub

    Public ReadOnly Property Type() As IScopeExpression
        Get
            Return _type
        End Get
    End Property

    Public ReadOnly Property Operand() As IExpression
        Get
            Return _operand
        End Get
    End Property
End Class

''' <summary>"checked(Operand)" or, when Checked is False, "unchecked(Operand)".</summary>
Public Class OverflowControlExpression
    Inherits Expression

    Private _operand As IExpression
    ''' <summary>
    ''' Applies to Operand alone; arithmetic outside any such node falls back to
    ''' CompilationUnit.CheckIntegerOverflow, set by the driver.
    ''' </summary>
    Private _checked As Boolean

    Public Sub New(ByVal operand As IExpression, ByVal checked As Boolean)
        _operand = operand
        _checked = checked
    End Sub

    Public ReadOnly Property Operand() As IExpression
        Get
            Return _operand
        End Get
    End Property

    Public ReadOnly Property Checked() As Boolean
        Get
            Return _checked
        End Get
    End Property
End Class

''' <summary>"*Pointer".</summary>
Public Class DereferenceExpression
    Inherits Expression

    Private _pointer As IExpression

    Public Sub New(ByVal pointer As IExpression)
        _pointer = pointer
    End Sub

    Public ReadOnly Property Pointer() As IExpression
        Get
            Return _pointer
        End Get
    End Property
End Class

''' <summary>"&amp;Variable".</summary>
Public Class AddressOfExpression
    Inherits Expression

    Private _variable As IExpression

    Public Sub New(ByVal variable As IExpression)
        _variable = variable
    End Sub

    Public ReadOnly Property Variable() As IExpression
        Get
            Return _variable
        End Get
    End Property
End Class

''' <summary>The base of the expressions about a type alone: typeof, sizeof, default.</summary>
Public MustInherit Class TypeOperatorExpression
    Inherits Expression

    ''' <summary>
    ''' Shared by the typeof, sizeof and default nodes, none of which has a value operand.
    ''' </summary>
    Private _type As IScopeExpression

    ''' <summary>
    ''' Protected, and the class is MustInherit, so a node of this shape is built only through one
    ''' of its subclasses.
    ''' </summary>
    Protected Sub New(ByVal type As IScopeExpression)
        _type = type
    End Sub

    Public ReadOnly Property Type() As IScopeExpression
        Get
            Return _type
        End Get
    End Property
End Class

''' <summary>"typeof(Type)" (Type is System.Void for "typeof(void)").</summary>
Public Class TypeofExpression
    Inherits TypeOperatorExpression

    Public Sub New(ByVal type As IScopeExpression)
        ' Adds no members; only the runtime class tells a typeof node from a sizeof or default
        ' node.
        MyBase.New(type)
    End Sub
End Class

''' <summary>"sizeof(Type)".</summary>
Public Class SizeofExpression
    Inherits TypeOperatorExpression

    Public Sub New(ByVal type As IScopeExpression)
        MyBase.New(type)
    End Sub
End Class

''' <summary>"default(Type)".</summary>
Public Class DefaultValueExpression
    Inherits TypeOperatorExpression

    Public Sub New(ByVal type As IScopeExpression)
        MyBase.New(type)
    End Sub
End Class

End Namespace
