' Builds expression tree nodes for the grammar's actions. Most factories pass their arguments
' straight to one node constructor with no checks, so a Nothing list or operand lands in the node
' unchanged. Several fill in fixed values the node needs: CreateVariableReference gives every
' reference the modifier None, and the two CreateClosureExpression overloads set IsLambda to False
' or True. Some factories return the node's own type and some only IExpression, so callers of the
' latter see only the interface.
Namespace Modeling.Languages.Expressions

''' <summary>
''' The factories of expression nodes the grammar's actions call, as Expressions.CreateX or, with the
''' namespace imported, CreateX (hence a Module).
''' </summary>
Public Module ExpressionFactory

    Public Function CreateSimpleName(ByVal name As String) As SimpleName
        Return New SimpleName(name)
    End Function

    ''' <summary><paramref name="container"/> is an IExpression or, for a type's member, an IScopeExpression.</summary>
    Public Function CreateMemberAccess(ByVal container As IAst, ByVal memberName As String) As MemberAccess
        Return New MemberAccess(container, memberName)
    End Function

    Public Function CreateGenericMethodExpression(ByVal method As IExpression, ByVal typeArguments As List(Of IScopeExpression)) As IExpression
        Return New GenericMethodExpression(method, typeArguments)
    End Function

    Public Function CreateThisAccess() As ThisAccess
        Return New ThisAccess()
    End Function

    Public Function CreateBaseAccess() As BaseAccess
        Return New BaseAccess()
    End Function

    Public Function CreateVariableReference(ByVal variable As IExpression) As VariableReference
        ' The modifier stays None until AddProperty builds a new node with the ref or out form;
        ' this node itself is not changed.
        Return New VariableReference(variable, VariableProperty.None)
    End Function

    Public Function CreateUnaryExpression(ByVal op As PrimitiveOperator, ByVal operand As IExpression, Optional ByVal isPostfix As Boolean = False) As UnaryExpression
        ' isPostfix defaults to False, so a postfix form such as "x++" must pass True to be told
        ' apart from "++x".
        Return New UnaryExpression(op, operand, isPostfix)
    End Function

    Public Function CreateBinaryExpression(ByVal left As IExpression, ByVal op As PrimitiveOperator, ByVal right As IExpression) As IExpression
        ' The result is typed as IExpression rather than BinaryExpression, so callers need a cast
        ' to reach the node's own members.
        Return New BinaryExpression(left, op, right)
    End Function

    Public Function CreateBinaryTypeExpression(ByVal operand As IExpression, ByVal op As PrimitiveOperator, ByVal type As IScopeExpression) As IExpression
        ' The right side is kept as a type (IScopeExpression), not as an expression.
        Return New BinaryTypeExpression(operand, op, type)
    End Function

    Public Function CreateConditionalExpression(ByVal condition As IExpression, ByVal whenTrue As IExpression, ByVal whenFalse As IExpression) As IExpression
        Return New ConditionalExpression(condition, whenTrue, whenFalse)
    End Function

    Public Function CreateCoalesceExpression(ByVal left As IExpression, ByVal right As IExpression) As IExpression
        Return New CoalesceExpression(left, right)
    End Function

    Public Function CreateAssignment(ByVal target As IExpression, ByVal op As PrimitiveOperator, ByVal value As IExpression) As Assignment
        Return New Assignment(target, op, value)
    End Function

    Public Function CreateCastExpression(ByVal type As IScopeExpression, ByVal operand As IExpression) As CastExpression
        Return New CastExpression(type, operand)
    End Function

    Public Function CreateOverflowControlExpression(ByVal operand As IExpression, ByVal checked As Boolean) As OverflowControlExpression
        ' checked is True for "checked(x)" and False for "unchecked(x)".
        Return New OverflowControlExpression(operand, checked)
    End Function

    Public Function CreateTypeofExpression(ByVal type As IScopeExpression) As TypeofExpression
        Return New TypeofExpression(type)
    End Function

    Public Function CreateDefaultValueExpression(ByVal type As IScopeExpression) As DefaultValueExpression
        Return New DefaultValueExpression(type)
    End Function

    Public Function CreateAllocExpression(ByVal type As IScopeExpression, ByVal arguments As List(Of IExpression), Optional ByVal initializer As AllocInitializer = Nothing) As AllocExpression
        ' Leaving out initializer stores Nothing, the form with no braces; arguments pass through
        ' even when Nothing.
        Return New AllocExpression(type, arguments, initializer)
    End Function

    Public Function CreateArrayCreationExpression(ByVal elementType As IScopeExpression, ByVal sizes As List(Of IExpression), ByVal rankSpecifiers As List(Of List(Of String)), ByVal initializer As ArrayInitializer) As ArrayCreationExpression
        ' elementType is the element type T, not the array type; for example "new int[2,3][]"
        ' gives sizes {2, 3} and one rank specifier holding no commas.
        Return New ArrayCreationExpression(elementType, sizes, rankSpecifiers, initializer)
    End Function

    ''' <summary>"new T[] { ... }": <paramref name="arrayType"/> is the whole array type.</summary>
    Public Function CreateArrayCreationExpression(ByVal arrayType As IScopeExpression, ByVal initializer As ArrayInitializer) As ArrayCreationExpression
        ' Sizes and rank specifiers stay Nothing because arrayType already carries every
        ' dimension, as in "new int[,][] { ... }".
        Return New ArrayCreationExpression(arrayType, Nothing, Nothing, initializer)
    End Function

    Public Function CreateArrayInitializer(ByVal elements As List(Of IExpression), Optional ByVal trailingComma As Boolean = False) As ArrayInitializer
        ' trailingComma defaults to False; "{ 1, 2, }" passes True with elements {1, 2}.
        Return New ArrayInitializer(elements, trailingComma)
    End Function

    ''' <summary>An anonymous method "delegate (...) { ... }".</summary>
    Public Function CreateClosureExpression(ByVal signature As TypeMembers.SignatureDeclaration, ByVal body As Statements.Block) As ClosureExpression
        ' IsLambda and implicitlyTyped are both False, since an anonymous method's parameters
        ' always carry written types.
        Return New ClosureExpression(signature, body, False, False)
    End Function

    ''' <summary>A lambda; <paramref name="implicitlyTyped"/> when its parameters have no written types.</summary>
    Public Function CreateClosureExpression(ByVal signature As TypeMembers.SignatureDeclaration, ByVal body As Statements.Block, ByVal implicitlyTyped As Boolean) As ClosureExpression
        ' IsLambda is True; for "x => x + 1" the caller passes implicitlyTyped True.
        Return New ClosureExpression(signature, body, True, implicitlyTyped)
    End Function

    Public Function CreateAnonymousObjectCreationExpression(ByVal members As List(Of MemberDeclarator)) As IExpression
        Return New AnonymousObjectCreationExpression(members)
    End Function

    Public Function CreateMemberDeclarator(ByVal name As ParseTokenReference, ByVal value As IExpression) As MemberDeclarator
        ' Only the token's text is kept, so the node holds a String and not the token.
        Return New MemberDeclarator(name.GetTextString(), value)
    End Function
End Module

End Namespace
