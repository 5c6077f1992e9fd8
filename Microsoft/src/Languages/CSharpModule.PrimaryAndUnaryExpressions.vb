' Declares grammar rules for C# primary and unary expressions as classes whose attributes describe
' the symbols of each rule, instead of as hand-written parsing code. Each nonterminal class holds
' one or more nested __Production classes. Their shared __TermN fields, tagged Term(index[,
' name]), list the symbols of that alternative in order. Named terms are handed by name to the
' production's shared __Action, which builds the expression-tree node through factory helpers such
' as CreateUnaryExpression or CSharpExpressions.CreateElementAccess. The shared __ReturnType field
' states the type the nonterminal yields. ExpressionList, Commas and UnboundTypeName collect
' repeated items by putting themselves first, while UnaryExpression recurses on its right to nest
' prefix operators.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Authoring
Imports Microsoft.Modeling.CSharp
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages
Imports Microsoft.Modeling.Languages.Expressions
Imports Microsoft.Modeling.Languages.Scopes
Imports Microsoft.Modeling.Languages.Types

Namespace Languages
Partial Public Class CSharpModule
    Partial Public Class InvocationArguments
        ''' <summary>
        ''' The single alternative for invocation arguments is an argument list between parentheses.
        ''' The action returns the inner list unchanged, so the enclosing rule receives only the
        ''' expressions and not the parentheses.
        ''' </summary>
        Public Class __Production0
            ''' <summary>
            ''' The opening parenthesis carries the Name piece of the invocation notification and
            ''' the closing one carries the Parameter piece. ObjectDelegateCreationExpression tags
            ''' its parentheses with the same pair.
            ''' </summary>
            <Term(0)> _
            <InvocationNotification(InvocationNotificationPiece.Name)> _
            Friend Shared __Term0 As CSharpModule.OParen
            ''' <summary>
            ''' The argument list is wrapped in ICollection(Of lit0, lit1, ...), the same wrapper
            ''' used for constructor arguments and for the array initializer below. Its value
            ''' reaches __Action as argList.
            ''' </summary>
            <Term(1, "argList")> _
            Friend Shared __Term1 As ICollection(Of lit0, lit1, CSharpModule.ArgumentList)
            <Term(2)> _
            <InvocationNotification(InvocationNotificationPiece.Parameter)> _
            Friend Shared __Term2 As CSharpModule.CParen
            Public Shared Function __Action(ByVal argList As List(Of IExpression)) As List(Of IExpression)
                Return argList
            End Function
        End Class
    End Class
    ''' <summary>
    ''' Indexer access such as a[i, j]. The indexed term is a PrimaryNoArrayCreationExpression, so
    ''' an array-creation expression cannot stand as expr in this rule.
    ''' </summary>
    <Syntax> _
    Public Class ElementAccess
        Public Class __Production0
            <Term(0, "expr")> _
            Friend Shared __Term0 As CSharpModule.PrimaryNoArrayCreationExpression
            <Term(1)> _
            Friend Shared __Term1 As CSharpModule.OSquare
            <Term(2, "list")> _
            Friend Shared __Term2 As CSharpModule.ExpressionList
            <Term(3)> _
            Friend Shared __Term3 As CSharpModule.CSquare
            ''' <summary>
            ''' The target and the whole bracketed list go to CSharpExpressions.CreateElementAccess.
            ''' For a[i, j], list holds i and then j, in the order ExpressionList builds it.
            ''' </summary>
            Public Shared Function __Action(ByVal expr As IExpression, ByVal list As List(Of IExpression)) As IExpression
                Return CSharpExpressions.CreateElementAccess(expr, list)
            End Function
        End Class
        ''' <summary>
        ''' Element access yields a general IExpression rather than a dedicated node class, unlike
        ''' most rules in this file.
        ''' </summary>
        Public Shared __ReturnType As IExpression
    End Class

    ''' <summary>
    ''' Comma-separated expressions are built left to right. For "x, y, z", Production0 turns x into
    ''' a one-element list, then Production1 runs twice, appending y and then z, which gives [x, y,
    ''' z]. ElementAccess and the size part of ArrayCreationExpression consume this list.
    ''' </summary>
    <Syntax()> _
    Public Class ExpressionList
        Public Class __Production0
            <Term(0, "item")> _
            Friend Shared __Term0 As CSharpModule.Expression
            ''' <summary>
            ''' A single expression starts the list. The array literal hands MakeListOp exactly one
            ''' item.
            ''' </summary>
            Public Shared Function __Action(ByVal item As IExpression) As List(Of IExpression)
                Return RuntimeUtilities.MakeListOp(New IExpression() {item})
            End Function
        End Class
        ''' <summary>
        ''' In this alternative the list already built comes first and the new item last. Each later
        ''' expression is therefore appended at the end, and source order is kept.
        ''' </summary>
        Public Class __Production1
            <Term(0, "list")> _
            Friend Shared __Term0 As CSharpModule.ExpressionList
            <Term(1)> _
            Friend Shared __Term1 As CSharpModule.Comma
            <Term(2, "item")> _
            Friend Shared __Term2 As CSharpModule.Expression
            Public Shared Function __Action(ByVal list As List(Of IExpression), ByVal item As IExpression) As List(Of IExpression)
                Return RuntimeUtilities.ListAppendOp(list, item)
            End Function
        End Class
        Public Shared __ReturnType As List(Of IExpression)
    End Class

    ''' <summary>
    ''' The this keyword alone becomes a ThisAccess node. No term is named, so the action takes no
    ''' parameters.
    ''' </summary>
    <Syntax()> _
    Public Class ThisAccess
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As CSharpModule.ThisKeyword
            Public Shared Function __Action() As Expressions.ThisAccess
                Return CreateThisAccess()
            End Function
        End Class
        Public Shared __ReturnType As Expressions.ThisAccess
    End Class

    ''' <summary>
    ''' Same shape as ThisAccess, for the base keyword.
    ''' </summary>
    <Syntax()> _
    Public Class BaseAccess
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As CSharpModule.BaseKeyword
            Public Shared Function __Action() As Expressions.BaseAccess
                Return CreateBaseAccess()
            End Function
        End Class
        Public Shared __ReturnType As Expressions.BaseAccess
    End Class

    ''' <summary>
    ''' Postfix x++. The operand term is a PrimaryExpression, whereas the prefix form below takes a
    ''' full UnaryExpression.
    ''' </summary>
    <Syntax()> _
    Public Class PostIncrementExpression
        Public Class __Production0
            <Term(0, "expr")> _
            Friend Shared __Term0 As CSharpModule.PrimaryExpression
            <Term(1)> _
            Friend Shared __Term1 As CSharpModule.Incr
            ''' <summary>
            ''' The trailing True is the only thing separating this node from the prefix form.
            ''' PreIncrementExpression calls CreateUnaryExpression with the same operator but
            ''' without the third argument.
            ''' </summary>
            Public Shared Function __Action(ByVal expr As IExpression) As Expressions.UnaryExpression
                Return CreateUnaryExpression(PrimitiveOperator.Increment, _
                                        expr, True)
            End Function
        End Class
        Public Shared __ReturnType As Expressions.UnaryExpression
    End Class

    ''' <summary>
    ''' Mirror of PostIncrementExpression for x--. It passes the same True flag, in contrast with
    ''' PreDecrementExpression.
    ''' </summary>
    <Syntax()> _
    Public Class PostDecrementExpression
        Public Class __Production0
            <Term(0, "expr")> _
            Friend Shared __Term0 As CSharpModule.PrimaryExpression
            <Term(1)> _
            Friend Shared __Term1 As CSharpModule.Decr
            Public Shared Function __Action(ByVal expr As IExpression) As Expressions.UnaryExpression
                Return CreateUnaryExpression(PrimitiveOperator.Decrement, _
                                        expr, True)
            End Function
        End Class
        Public Shared __ReturnType As Expressions.UnaryExpression
    End Class

    ''' <summary>
    ''' The form new T(args) becomes an AllocExpression built from the type and the argument
    ''' expressions. The type term requests type completion, and the parentheses reuse the
    ''' Name/Parameter notification pair from InvocationArguments.
    ''' </summary>
    <Syntax(CType(16, SyntaxModifiers))> _
    Public Class ObjectDelegateCreationExpression
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As CSharpModule.NewKeyword
            <Term(1, "t")> _
            <TypeCompletionNotification()> _
            Friend Shared __Term1 As CSharpModule.Type
            <Term(2)> _
            <InvocationNotification(InvocationNotificationPiece.Name)> _
            Friend Shared __Term2 As CSharpModule.OParen
            <Term(3, "args")> _
            Friend Shared __Term3 As ICollection(Of lit0, lit1, CSharpModule.ArgumentList)
            <InvocationNotification(InvocationNotificationPiece.Parameter)> _
            <Term(4)> _
            Friend Shared __Term4 As CSharpModule.CParen
            ''' <summary>
            ''' args comes from the wrapped ArgumentList term and is passed to CreateAllocExpression
            ''' as it arrives.
            ''' </summary>
            Public Shared Function __Action(ByVal t As IScopeExpression, ByVal args As List(Of IExpression)) As AllocExpression
                Return CreateAllocExpression(t, args)
            End Function
        End Class
        Public Shared __ReturnType As AllocExpression
    End Class

    ''' <summary>
    ''' Two forms of array creation. In Production0, sizes follow the element type: for new int[2,
    ''' 3] the action gets t = int and list = [2, 3], and any further rank specifiers arrive in r as
    ''' a List(Of List(Of String)). Production1 takes a complete array type followed by an
    ''' initializer.
    ''' </summary>
    <Syntax(CType(16, SyntaxModifiers))> _
    Public Class ArrayCreationExpression
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As CSharpModule.NewKeyword
            ''' <summary>
            ''' NonArrayType is used here so that the first bracket pair after the type is read as
            ''' the size list, not as part of the type.
            ''' </summary>
            <Term(1, "t")> _
            Friend Shared __Term1 As CSharpModule.NonArrayType
            <Term(2)> _
            Friend Shared __Term2 As CSharpModule.OSquare
            <Term(3, "list")> _
            Friend Shared __Term3 As CSharpModule.ExpressionList
            <Term(4)> _
            Friend Shared __Term4 As CSharpModule.CSquare
            <Term(5, "r")> _
            Friend Shared __Term5 As ICollection(Of lit0, Unbounded, CSharpModule.RankSpecifier)
            <Term(6, "init")> _
            Friend Shared __Term6 As ICollection(Of lit0, lit1, CSharpModule.ArrayInitializer)
            Public Shared Function __Action(ByVal t As IScopeExpression, _
                                                 ByVal list As List(Of IExpression), _
                                                 ByVal r As List(Of List(Of String)), _
                                                 ByVal init As Expressions.ArrayInitializer) As Expressions.ArrayCreationExpression
                ' All four parts go to the four-argument CreateArrayCreationExpression. The size
                ' list is always present in this form, while r and init come from wrapped terms.
                Return CreateArrayCreationExpression(t, list, r, init)
            End Function
        End Class
        ''' <summary>
        ''' In this alternative the type already carries its rank through ArrayType, and the
        ''' initializer term is not wrapped, so the rule matches only when an initializer follows.
        ''' </summary>
        Public Class __Production1
            <Term(0)> _
            Friend Shared __Term0 As CSharpModule.NewKeyword
            <Term(1, "t")> _
            Friend Shared __Term1 As CSharpModule.ArrayType
            <Term(2, "init")> _
            Friend Shared __Term2 As CSharpModule.ArrayInitializer
            Public Shared Function __Action(ByVal t As ArrayTypeExpression, _
                                                 ByVal init As Expressions.ArrayInitializer) As Expressions.ArrayCreationExpression
                ' This uses the two-argument CreateArrayCreationExpression overload, with no size
                ' list and no extra rank specifiers.
                Return CreateArrayCreationExpression(t, init)
            End Function
        End Class
        Public Shared __ReturnType As Expressions.ArrayCreationExpression
    End Class

    ''' <summary>
    ''' typeof takes three operand forms, and all of them yield a TypeofExpression: a full Type
    ''' (with type completion), an UnboundTypeName such as Dictionary&lt;,&gt;, or the void keyword.
    ''' </summary>
    <Syntax()> _
    Public Class TypeofExpression
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As CSharpModule.TypeofKeyword
            <Term(1)> _
            Friend Shared __Term1 As CSharpModule.OParen
            <TypeCompletionNotification()> _
            <Term(2, "t")> _
            Friend Shared __Term2 As CSharpModule.Type
            <Term(3)> _
            Friend Shared __Term3 As CSharpModule.CParen
            Public Shared Function __Action(ByVal t As IScopeExpression) As Expressions.TypeofExpression
                Return CreateTypeofExpression(t)
            End Function
        End Class
        Public Class __Production1
            <Term(0)> _
            Friend Shared __Term0 As CSharpModule.TypeofKeyword
            <Term(1)> _
            Friend Shared __Term1 As CSharpModule.OParen
            <Term(2, "t")> _
            Friend Shared __Term2 As CSharpModule.UnboundTypeName
            <Term(3)> _
            Friend Shared __Term3 As CSharpModule.CParen
            Public Shared Function __Action(ByVal t As IScopeExpression) As Expressions.TypeofExpression
                Return CreateTypeofExpression(t)
            End Function
        End Class
        Public Class __Production2
            <Term(0)> _
            Friend Shared __Term0 As CSharpModule.TypeofKeyword
            <Term(1)> _
            Friend Shared __Term1 As CSharpModule.OParen
            <Term(2)> _
            Friend Shared __Term2 As CSharpModule.VoidKeyword
            <Term(3)> _
            Friend Shared __Term3 As CSharpModule.CParen
            Public Shared Function __Action() As Expressions.TypeofExpression
                ' The void keyword produces no scope expression of its own. The action therefore
                ' parses the name System.Void itself and hands CreateTypeofExpression an
                ' IScopeExpression, as the other two alternatives do with their t term.
                Return CreateTypeofExpression(ParseScopeExpression("System.Void"))
            End Function
        End Class
        Public Shared __ReturnType As Expressions.TypeofExpression
    End Class


    ''' <summary>
    ''' checked(e) and unchecked(e) share one node type. The Boolean passed to
    ''' CreateOverflowControlExpression is True for checked and False for unchecked, which is the
    ''' only difference between the two alternatives.
    ''' </summary>
    <Syntax()> _
    Public Class OverflowControlExpression
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As CSharpModule.CheckedKeyword
            <Term(1)> _
            Friend Shared __Term1 As CSharpModule.OParen
            <Term(2, "expr")> _
            Friend Shared __Term2 As CSharpModule.Expression
            <Term(3)> _
            Friend Shared __Term3 As CSharpModule.CParen
            Public Shared Function __Action(ByVal expr As IExpression) As Expressions.OverflowControlExpression
                Return CreateOverflowControlExpression(expr, True)
            End Function
        End Class
        Public Class __Production1
            <Term(0)> _
            Friend Shared __Term0 As CSharpModule.UncheckedKeyword
            <Term(1)> _
            Friend Shared __Term1 As CSharpModule.OParen
            <Term(2, "expr")> _
            Friend Shared __Term2 As CSharpModule.Expression
            <Term(3)> _
            Friend Shared __Term3 As CSharpModule.CParen
            Public Shared Function __Action(ByVal expr As IExpression) As Expressions.OverflowControlExpression
                Return CreateOverflowControlExpression(expr, False)
            End Function
        End Class
        Public Shared __ReturnType As Expressions.OverflowControlExpression
    End Class

    ''' <summary>
    ''' Type names with empty generic argument slots, as typeof accepts them. Production0 is a plain
    ''' name with its specifier. Production1 qualifies such a name with a preceding Type and a dot.
    ''' Production2 extends an unbound name already built, so A&lt;&gt;.B&lt;,&gt; is parsed as utn
    ''' = A&lt;&gt; and then .B&lt;,&gt;. Every dot here carries MemberAccessNotification.
    ''' </summary>
    <Syntax()> _
    Public Class UnboundTypeName
        Public Class __Production0
            <Term(0, "id")> _
            Friend Shared __Term0 As Identifier
            <Term(1, "gds")> _
            Friend Shared __Term1 As CSharpModule.GenericDimensionSpecifier
            ''' <summary>
            ''' gds is the placeholder list from GenericDimensionSpecifier. Its element count is one
            ''' more than the number of commas between the angle brackets.
            ''' </summary>
            Public Shared Function __Action(ByVal id As ParseTokenReference, ByVal gds As List(Of IScopeExpression)) As IScopeExpression
                Return CreateScopeExpression(id, gds)
            End Function
        End Class

        Public Class __Production1
            <Term(0, "t")> _
            Friend Shared __Term0 As CSharpModule.Type
            <Term(1)> _
            <MemberAccessNotification()> _
            Friend Shared __Term1 As CSharpModule.Dot
            <Term(2, "id")> _
            Friend Shared __Term2 As Identifier
            <Term(3, "gds")> _
            Friend Shared __Term3 As CSharpModule.GenericDimensionSpecifier
            Public Shared Function __Action(ByVal t As IScopeExpression, _
                                                ByVal id As ParseTokenReference, _
                                                ByVal gds As List(Of IScopeExpression)) As IScopeExpression
                Return CreateScopeExpression(t, id, gds)
            End Function
        End Class
        Public Class __Production2
            <Term(0, "utn")> _
            Friend Shared __Term0 As CSharpModule.UnboundTypeName
            <MemberAccessNotification()> _
            <Term(1)> _
            Friend Shared __Term1 As CSharpModule.Dot
            <Term(2, "id")> _
            Friend Shared __Term2 As Identifier
            <Term(3, "gds")> _
            Friend Shared __Term3 As CSharpModule.GenericDimensionSpecifier
            Public Shared Function __Action(ByVal utn As IScopeExpression, _
                                                ByVal id As ParseTokenReference, _
                                                ByVal gds As List(Of IScopeExpression)) As IScopeExpression
                Return CreateScopeExpression(utn, id, gds)
            End Function
        End Class
        Public Shared __ReturnType As IScopeExpression
    End Class

    ''' <summary>
    ''' Generic dimensions are counted from the commas inside the angle brackets. ct is the value of
    ''' Commas when commas are present and Nothing otherwise. For example, "&lt;&gt;" gives ct =
    ''' Nothing, so c = 1 and the list is [Nothing]. "&lt;,&gt;" gives ct = 2 and the list [Nothing,
    ''' Nothing], and "&lt;,,&gt;" gives three entries.
    ''' </summary>
    <Syntax()> _
    Public Class GenericDimensionSpecifier
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As CSharpModule.OAngle
            <Term(1, "ct")> _
            Friend Shared __Term1 As ICollection(Of lit0, lit1, CSharpModule.Commas)
            <Term(2)> _
            Friend Shared __Term2 As CSharpModule.CAngle
            Public Shared Function __Action(ByVal ct As Integer?) As List(Of IScopeExpression)
                Dim l As New List(Of IScopeExpression)
                ' A missing Commas value means no comma was written, which still stands for one
                ' slot.
                Dim c As Integer = If(ct, 1)
                ' Each slot is filled with Nothing, so the list carries a count but no type
                ' arguments.
                For i As Integer = 0 To c - 1
                    l.Add(Nothing)
                Next
                Return l
            End Function
        End Class
        Public Shared __ReturnType As List(Of IScopeExpression)
    End Class

    ''' <summary>
    ''' Commas returns the number of slots rather than the number of commas: n commas yield n + 1.
    ''' GenericDimensionSpecifier can therefore use the value directly as its loop bound.
    ''' </summary>
    <Syntax()> _
    Public Class Commas
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As CSharpModule.Comma
            Public Shared Function __Action() As Integer
                ' One comma separates two slots, hence 2.
                Return 2
            End Function
        End Class
        Public Class __Production1
            <Term(0, "ct")> _
            Friend Shared __Term0 As CSharpModule.Commas
            <Term(1)> _
            Friend Shared __Term1 As CSharpModule.Comma
            ''' <summary>
            ''' Each further comma in this self-recursive alternative adds one slot. For &lt;,,&gt;,
            ''' the first comma gives 2 and the second gives 3.
            ''' </summary>
            Public Shared Function __Action(ByVal ct As Integer) As Integer
                Return ct + 1
            End Function
        End Class
        Public Shared __ReturnType As Integer
    End Class

    ''' <summary>
    ''' The prefix level of the expression grammar. Production0 passes a primary expression through
    ''' unchanged, and every other operator alternative takes a UnaryExpression as its operand.
    ''' Prefixes therefore nest to the right: -!x is Minus applied to the LogicNot of x.
    ''' </summary>
    <Syntax()> _
    Public Class UnaryExpression
        Public Class __Production0
            <Term(0, "expr")> _
            Friend Shared __Term0 As CSharpModule.PrimaryExpression
            Public Shared Function __Action(ByVal expr As IExpression) As IExpression
                Return expr
            End Function
        End Class
        Public Class __Production1
            ''' <summary>
            ''' The operator term is marked RightAssociative with the value 1. The operators +, -, !
            ''' and ~ carry this mark, while * and &amp; do not.
            ''' </summary>
            <Term(0, TermModifier.RightAssociative, 1)> _
            Friend Shared __Term0 As CSharpModule.Plus
            <Term(1, "expr")> _
            Friend Shared __Term1 As CSharpModule.UnaryExpression
            Public Shared Function __Action(ByVal expr As IExpression) As IExpression
                ' Plus, Minus, LogicNot and BitNot go through
                ' CSharpUtilities.BuildUnaryExpression. The ++ and -- rules instead call
                ' CreateUnaryExpression directly.
                Return CSharpUtilities.BuildUnaryExpression(PrimitiveOperator.Plus, expr)
            End Function
        End Class
        Public Class __Production2
            <Term(0, TermModifier.RightAssociative, 1)> _
            Friend Shared __Term0 As CSharpModule.Minus
            <Term(1, "expr")> _
            Friend Shared __Term1 As CSharpModule.UnaryExpression
            Public Shared Function __Action(ByVal expr As IExpression) As IExpression
                Return CSharpUtilities.BuildUnaryExpression(PrimitiveOperator.Minus, expr)
            End Function
        End Class
        Public Class __Production3
            <Term(0, TermModifier.RightAssociative, 1)> _
            Friend Shared __Term0 As CSharpModule.Exclamation
            <Term(1, "expr")> _
            Friend Shared __Term1 As CSharpModule.UnaryExpression
            Public Shared Function __Action(ByVal expr As IExpression) As IExpression
                Return CSharpUtilities.BuildUnaryExpression(PrimitiveOperator.LogicNot, expr)
            End Function
        End Class
        Public Class __Production4
            <Term(0, TermModifier.RightAssociative, 1)> _
            Friend Shared __Term0 As CSharpModule.Tilde
            <Term(1, "expr")> _
            Friend Shared __Term1 As CSharpModule.UnaryExpression
            Public Shared Function __Action(ByVal expr As IExpression) As IExpression
                Return CSharpUtilities.BuildUnaryExpression(PrimitiveOperator.BitNot, expr)
            End Function
        End Class
        ''' <summary>
        ''' Pointer dereference *p builds a DereferenceExpression directly, with no factory helper.
        ''' </summary>
        Public Class __Production5
            <Term(0)> _
            Friend Shared __Term0 As CSharpModule.Asterisk
            <Term(1, "ptr")> _
            Friend Shared __Term1 As CSharpModule.UnaryExpression
            Public Shared Function __Action(ByVal ptr As IExpression) As IExpression
                Return New DereferenceExpression(ptr)
            End Function
        End Class
        ''' <summary>
        ''' Address-of &amp;v wraps its operand in an AddressOfExpression directly.
        ''' </summary>
        Public Class __Production6
            <Term(0)> _
            Friend Shared __Term0 As CSharpModule.Ampersand
            <Term(1, "variable")> _
            Friend Shared __Term1 As CSharpModule.UnaryExpression
            Public Shared Function __Action(ByVal variable As IExpression) As IExpression
                Return New AddressOfExpression(variable)
            End Function
        End Class
        ''' <summary>
        ''' Productions 7 to 9 each have a single term and no __Action. They admit pre-increment,
        ''' pre-decrement and cast wherever a UnaryExpression is expected, and each node is built by
        ''' the action of its own nonterminal class.
        ''' </summary>
        Public Class __Production7
            <Term(0)> _
            Friend Shared __Term0 As CSharpModule.PreIncrementExpression
        End Class
        Public Class __Production8
            <Term(0)> _
            Friend Shared __Term0 As CSharpModule.PreDecrementExpression
        End Class
        Public Class __Production9
            <Term(0)> _
            Friend Shared __Term0 As CSharpModule.CastExpression
        End Class
        Public Shared __ReturnType As IExpression
    End Class

    ''' <summary>
    ''' Prefix ++x. The operand is a full UnaryExpression, so prefixes can stack, as in ++-x. The
    ''' call omits the third argument that PostIncrementExpression passes as True.
    ''' </summary>
    <Syntax()> _
    Public Class PreIncrementExpression
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As CSharpModule.Incr
            <Term(1, "expr")> _
            Friend Shared __Term1 As CSharpModule.UnaryExpression
            Public Shared Function __Action(ByVal expr As IExpression) As Expressions.UnaryExpression
                Return CreateUnaryExpression(PrimitiveOperator.Increment, expr)
            End Function
        End Class
        Public Shared __ReturnType As Expressions.UnaryExpression
    End Class

    ''' <summary>
    ''' Mirror of PreIncrementExpression for --x.
    ''' </summary>
    <Syntax()> _
    Public Class PreDecrementExpression
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As CSharpModule.Decr
            <Term(1, "expr")> _
            Friend Shared __Term1 As CSharpModule.UnaryExpression
            Public Shared Function __Action(ByVal expr As IExpression) As Expressions.UnaryExpression
                Return CreateUnaryExpression(PrimitiveOperator.Decrement, expr)
            End Function
        End Class
        Public Shared __ReturnType As Expressions.UnaryExpression
    End Class

    ''' <summary>
    ''' The form (T)e. The operand after the closing parenthesis is a UnaryExpression, so for
    ''' (int)-x the cast applies to the whole of -x.
    ''' </summary>
    <Syntax()> _
    Public Class CastExpression
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As CSharpModule.OParen
            <Term(1, "t")> _
            Friend Shared __Term1 As CSharpModule.Type
            <Term(2)> _
            Friend Shared __Term2 As CSharpModule.CParen
            <Term(3, "expr")> _
            Friend Shared __Term3 As CSharpModule.UnaryExpression
            Public Shared Function __Action(ByVal t As IScopeExpression, _
                                           ByVal expr As IExpression) As Expressions.CastExpression
                ' The type and the operand are passed in source order to CreateCastExpression.
                Return CreateCastExpression(t, expr)
            End Function
        End Class
        Public Shared __ReturnType As Expressions.CastExpression
    End Class

    <Syntax()> _
    Partial Public Class ArithmeticExpression
        ''' <summary>
        ''' In this part of ArithmeticExpression, a bare UnaryExpression is accepted as an
        ''' alternative. This ties the prefix, cast and primary rules above into arithmetic
        ''' expressions.
        ''' </summary>
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As CSharpModule.UnaryExpression
        End Class
        ''' <summary>
        ''' The declared result is a general IExpression, which matches what UnaryExpression yields.
        ''' </summary>
        Public Shared __ReturnType As IExpression
    End Class
End Class
End Namespace
