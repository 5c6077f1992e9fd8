Namespace Modeling.Languages

''' <summary>An expression: a value computed at run time.</summary>
Public Interface IExpression
    Inherits IAst
    ''' <summary>Set on the expression of an expression statement, whose value is discarded.</summary>
    Property ValueNotUsed() As Boolean
End Interface

''' <summary>A literal constant: its value is decoded to the .NET value it stands for.</summary>
Public Interface ILiteral
    Inherits IExpression
    ReadOnly Property Value() As Object
End Interface

''' <summary>A name or type reference: something that names a scope (namespace, type, member).</summary>
Public Interface IScopeExpression
    Inherits IAst
End Interface

''' <summary>A statement.</summary>
Public Interface IStatement
    Inherits IAst
End Interface

''' <summary>A declaration that may stand in a namespace body.</summary>
Public Interface IDeclaration
    Inherits IAst
End Interface

''' <summary>A declaration of the language itself that is no type, such as an assembly attribute section.</summary>
Public Interface ILanguageDeclaration
    Inherits IDeclaration
End Interface

''' <summary>A member of a type.</summary>
Public Interface IMemberDeclaration
    Inherits IAst
End Interface

''' <summary>A type declaration: stands in a namespace or, nested, in another type.</summary>
Public Interface ITypeDeclaration
    Inherits IDeclaration, IMemberDeclaration
End Interface

''' <summary>The operators of expressions; None is plain assignment in an Assignment.</summary>
Public Enum PrimitiveOperator
    None
    Plus
    Minus
    Multiply
    Divide
    [Mod]
    LeftShift
    RightShift
    LessThan
    GreaterThan
    LessThanOrEquals
    GreaterThanOrEquals
    Equals
    NotEquals
    BitAnd
    BitOr
    BitXor
    BitNot
    LogicAnd
    LogicOr
    LogicNot
    Increment
    Decrement
    [Is]
    [As]
    Implicit
    Explicit
    [True]
    [False]
End Enum

''' <summary>The modifiers of a member or type declaration; a declaration holds a list of them.</summary>
Public Enum MemberModifierCode
    [New]
    [Public]
    [Protected]
    Internal
    [Private]
    [Static]
    [ReadOnly]
    Volatile
    Virtual
    Sealed
    Override
    Abstract
    Extern
    Unsafe
    Pure
    Isolated
    Async
End Enum

''' <summary>How a parameter or argument is passed: by value, ref, out, or as the this of an extension method.</summary>
Public Enum VariableProperty
    None
    Ref
    Out
    This
End Enum

''' <summary>The kind of a property or indexer accessor.</summary>
Public Enum AccessorType
    [Get]
    [Set]
End Enum

''' <summary>The kind of an event accessor.</summary>
Public Enum EventAccessorType
    AddAccessorDeclaration
    RemoveAccessorDeclaration
End Enum

''' <summary>The target an attribute section names ("assembly:", "return:" ...); Default when none is written.</summary>
Public Enum EAttributeTargets
    [Default]
    Assembly
    [Module]
    Type
    Method
    [Property]
    Field
    [Event]
    Parameter
    ReturnValue
End Enum

End Namespace
