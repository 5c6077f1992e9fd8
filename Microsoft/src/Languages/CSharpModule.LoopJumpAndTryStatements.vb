' Defines the grammar rules for C# switch sections, loops, jump statements and try/catch/finally,
' and how each match becomes a syntax-tree node. Each Syntax-marked class is one rule, and its
' __ReturnType field gives the type of value its matches produce. Each nested __Production class
' is one alternative of that rule, with Term fields numbered in the order the pieces appear in
' source text. Named terms feed the same-named parameters of the alternative's shared __Action,
' which usually calls a Statements factory to build the node. Keywords and punctuation are matched
' but left unnamed, so they never reach an action. Rules refer to each other through the types of
' their term fields, so results flow upward: from StatementExpressionList into ForStatement, and
' from the catch clause rules into TryStatement.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Authoring
Imports Microsoft.Modeling.Languages

Namespace Languages

Partial Public Class CSharpModule

#Region "Statement"

    ''' <summary>
    ''' One case group: its labels and the statements that follow them. SwitchLabel has already
    ''' reduced each label to an IExpression, with Nothing standing for default, so the list handed
    ''' to CreateSwitchSection can mix case values and default markers.
    ''' </summary>
    <Nest()> _
    <Syntax()> _
    Public Class SwitchSection
        ''' <summary>
        ''' Declares the node type a match of this rule yields; nothing in this class assigns it, so
        ''' it serves only through its declared type.
        ''' </summary>
        Public Shared __ReturnType As Statements.SwitchSection

        Public Class __Production0
            ''' <summary>
            ''' The string in the Term attribute matches the name of the __Action parameter that
            ''' receives the value: labels here, and stmts below.
            ''' </summary>
            <Term(0, "labels")> _
            Friend Shared __Term0 As ICollection(Of lit1, Unbounded, SwitchLabel)
            <Term(1, "stmts")> _
            Friend Shared __Term1 As ICollection(Of lit1, Unbounded, Statement)

            ''' <summary>
            ''' Passes both lists straight to the factory and does no checking of its own, so any
            ''' rule about label or statement counts lives in the term bounds or in
            ''' CreateSwitchSection.
            ''' </summary>
            Public Shared Function __Action(labels As List(Of IExpression), stmts As List(Of IStatement)) As Statements.SwitchSection
                Dim result As Statements.SwitchSection = Statements.CreateSwitchSection(labels, stmts)
                Return result
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Reduces each case or default label to a single IExpression so that SwitchSection can hold
    ''' all of them in one list.
    ''' </summary>
    <Syntax()> _
    Public Class SwitchLabel
        Public Shared __ReturnType As IExpression

        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As CaseKeyword
            <Term(1, "expr")> _
            Friend Shared __Term1 As ConstantExpression
            <Term(2)> _
            Friend Shared __Term2 As Colon

            ''' <summary>
            ''' The constant expression is returned unchanged; the case keyword and colon only guide
            ''' matching and carry no value.
            ''' </summary>
            Public Shared Function __Action(expr As IExpression) As IExpression
                Dim result As IExpression = expr
                Return result
            End Function
        End Class

        Public Class __Production1
            <Term(0)> _
            Friend Shared __Term0 As DefaultKeyword
            <Term(1)> _
            Friend Shared __Term1 As Colon

            ''' <summary>
            ''' Default has no expression, so Nothing is returned. Code reading a section's label
            ''' list must treat a Nothing entry as the default label, which is the same marker that
            ''' goto default passes to CreateGotoCaseStatement.
            ''' </summary>
            Public Shared Function __Action() As IExpression
                Dim result As IExpression = Nothing
                Return result
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Pure choice among the four loop forms. No alternative here has an __Action; each one is a
    ''' single term naming another rule that builds its own node.
    ''' </summary>
    <Syntax()> _
    Public Class IterationStatement
        Public Shared __ReturnType As IStatement

        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As WhileStatement
        End Class

        Public Class __Production1
            <Term(0)> _
            Friend Shared __Term0 As DoStatement
        End Class

        Public Class __Production2
            <Term(0)> _
            Friend Shared __Term0 As ForStatement
        End Class

        Public Class __Production3
            <Term(0)> _
            Friend Shared __Term0 As ForeachStatement
        End Class
    End Class

    <Syntax()> _
    Public Class WhileStatement
        Public Shared __ReturnType As Statements.WhileStatement

        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As WhileKeyword
            <Term(1)> _
            Friend Shared __Term1 As OParen
            <Term(2, "expr")> _
            Friend Shared __Term2 As BooleanExpression
            <Term(3)> _
            Friend Shared __Term3 As CParen
            <Term(4, "stmt")> _
            Friend Shared __Term4 As EmbeddedStatement

            ''' <summary>
            ''' The condition comes first in the factory call, which is the same order DoStatement
            ''' uses when it calls CreateDoStatement.
            ''' </summary>
            Public Shared Function __Action(expr As IExpression, stmt As IStatement) As Statements.WhileStatement
                Dim result As Statements.WhileStatement = Statements.CreateWhileStatement(expr, stmt)
                Return result
            End Function
        End Class
    End Class

    <Syntax()> _
    Public Class DoStatement
        Public Shared __ReturnType As Statements.DoStatement

        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As DoKeyword
            <Term(1, "stmt")> _
            Friend Shared __Term1 As EmbeddedStatement
            <Term(2)> _
            Friend Shared __Term2 As WhileKeyword
            <Term(3)> _
            Friend Shared __Term3 As OParen
            <Term(4, "expr")> _
            Friend Shared __Term4 As BooleanExpression
            <Term(5)> _
            Friend Shared __Term5 As CParen

            ''' <summary>
            ''' Parameters follow term order, with the body before the condition as in the source
            ''' text. The factory takes the condition first, so the two arguments are swapped here;
            ''' keep that swap if either order changes.
            ''' </summary>
            Public Shared Function __Action(stmt As IStatement, expr As IExpression) As Statements.DoStatement
                Dim result As Statements.DoStatement = Statements.CreateDoStatement(expr, stmt)
                Return result
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Two alternatives: a full for header with its body, and an error form for a header that
    ''' breaks down after the first semicolon.
    ''' </summary>
    <Syntax()> _
    Public Class ForStatement
        Public Shared __ReturnType As Statements.ForStatement

        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As ForKeyword
            <Term(1)> _
            Friend Shared __Term1 As OParen
            ''' <summary>
            ''' init comes from ForInitializer, whose alternatives yield either a local declaration
            ''' or an expression list, which is why both actions type it as Object.
            ''' </summary>
            <Term(2, "init")> _
            Friend Shared __Term2 As ICollection(Of lit0, lit1, ForInitializer)
            <Term(3)> _
            Friend Shared __Term3 As Semicolon
            <Term(4, "pred")> _
            Friend Shared __Term4 As ICollection(Of lit0, lit1, ForCondition)
            <Term(5)> _
            Friend Shared __Term5 As Semicolon
            <Term(6, "iter")> _
            Friend Shared __Term6 As ICollection(Of lit0, lit1, ForIterator)
            <Term(7)> _
            Friend Shared __Term7 As CParen
            <Term(8, "body")> _
            Friend Shared __Term8 As EmbeddedStatement

            ''' <summary>
            ''' pred is a single IExpression and iter is a List(Of IExpression), matching the result
            ''' types of ForCondition and ForIterator. All four parts go to CreateForStatement in
            ''' header order.
            ''' </summary>
            Public Shared Function __Action(init As Object, pred As IExpression, iter As List(Of IExpression), body As IStatement) As Statements.ForStatement
                Dim result As Statements.ForStatement = Statements.CreateForStatement(init, pred, iter, body)
                Return result
            End Function
        End Class

        ''' <summary>
        ''' Recovery alternative: after the initializer and the first semicolon, an ErrorToken term
        ''' takes the place of the rest of the header and the body, and the action still returns a
        ''' ForStatement.
        ''' </summary>
        Public Class __Production1
            <Term(0)> _
            Friend Shared __Term0 As ForKeyword
            <Term(1)> _
            Friend Shared __Term1 As OParen
            <Term(2, "init")> _
            Friend Shared __Term2 As ICollection(Of lit0, lit1, ForInitializer)
            <Term(3)> _
            Friend Shared __Term3 As Semicolon
            <Term(4)> _
            Friend Shared __Term4 As ErrorToken

            ''' <summary>
            ''' Only init is kept; the condition, iterator and body are passed as Nothing. Setting
            ''' isError is what marks the node, because without the flag it would look like a loop
            ''' with no condition, no iterator and no body.
            ''' </summary>
            Public Shared Function __Action(init As Object) As Statements.ForStatement
                Dim result As Statements.ForStatement
                Dim forStmt As Statements.ForStatement = Statements.CreateForStatement(init, Nothing, Nothing, Nothing)
                forStmt.isError = True
                result = forStmt
                Return result
            End Function
        End Class
    End Class

    ''' <summary>
    ''' __ReturnType is Object because the two alternatives produce different kinds of value: a
    ''' local variable declaration, or the List(Of IExpression) from StatementExpressionList.
    ''' </summary>
    <Syntax()> _
    Public Class ForInitializer
        Public Shared __ReturnType As Object

        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As LocalVariableDeclaration
        End Class

        Public Class __Production1
            <Term(0)> _
            Friend Shared __Term0 As StatementExpressionList
        End Class
    End Class

    ''' <summary>
    ''' Wraps BooleanExpression so that the middle part of a for header yields one IExpression,
    ''' which is the type the pred parameter expects.
    ''' </summary>
    <Syntax()> _
    Public Class ForCondition
        Public Shared __ReturnType As IExpression

        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As BooleanExpression
        End Class
    End Class

    ''' <summary>
    ''' Reuses StatementExpressionList, so an iterator part such as i++, j-- yields a two-element
    ''' list.
    ''' </summary>
    <Syntax()> _
    Public Class ForIterator
        Public Shared __ReturnType As List(Of IExpression)

        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As StatementExpressionList
        End Class
    End Class

    ''' <summary>
    ''' A left-recursive list: Production0 starts a list and Production1 extends it by one item. For
    ''' a(), b(), c(), the first match gives [a()], and two appends then give [a(), b()] and [a(),
    ''' b(), c()], so the items keep their source order.
    ''' </summary>
    <Syntax()> _
    Public Class StatementExpressionList
        Public Shared __ReturnType As List(Of IExpression)

        Public Class __Production0
            <Term(0, "expr")> _
            Friend Shared __Term0 As StatementExpression

            Public Shared Function __Action(expr As IExpression) As List(Of IExpression)
                ' Wraps the first expression in a one-element array for MakeListOp, producing the
                ' list that later matches of Production1 extend.
                Dim result As List(Of IExpression) = RuntimeUtilities.MakeListOp(Of IExpression)(New IExpression() {expr})
                Return result
            End Function
        End Class

        Public Class __Production1
            <Term(0, "exprs")> _
            Friend Shared __Term0 As StatementExpressionList
            <Term(1)> _
            Friend Shared __Term1 As Comma
            <Term(2, "expr")> _
            Friend Shared __Term2 As StatementExpression

            Public Shared Function __Action(exprs As List(Of IExpression), expr As IExpression) As List(Of IExpression)
                ' Appends the new expression to the list built so far. The comma is unnamed, so
                ' only the list and the new expression reach this action.
                Dim result As List(Of IExpression) = RuntimeUtilities.ListAppendOp(Of IExpression)(exprs, expr)
                Return result
            End Function
        End Class
    End Class

    <Syntax()> _
    Public Class ForeachStatement
        Public Shared __ReturnType As Statements.ForeachStatement

        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As ForeachKeyword
            <Term(1)> _
            Friend Shared __Term1 As OParen
            <Term(2, "varType")> _
            Friend Shared __Term2 As TypeInferenceType
            <Term(3, "varName")> _
            Friend Shared __Term3 As Identifier
            <Term(4)> _
            Friend Shared __Term4 As InKeyword
            <Term(5, "collExpr")> _
            Friend Shared __Term5 As Expression
            <Term(6)> _
            Friend Shared __Term6 As CParen
            <Term(7, "body")> _
            Friend Shared __Term7 As EmbeddedStatement

            ''' <summary>
            ''' Built with the constructor rather than a Statements factory. The identifier token is
            ''' converted to the variable-name string with CStr, while the variable's type stays the
            ''' IScopeExpression that TypeInferenceType produced.
            ''' </summary>
            Public Shared Function __Action(varType As IScopeExpression, varName As ParseTokenReference, collExpr As IExpression, body As IStatement) As Statements.ForeachStatement
                Dim result As Statements.ForeachStatement = New Statements.ForeachStatement(varType, CStr(varName), collExpr, body)
                Return result
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Choice among seven jump forms, each delegated to its own rule. As in IterationStatement, no
    ''' alternative has an action.
    ''' </summary>
    <Syntax()> _
    Public Class JumpStatement
        Public Shared __ReturnType As IStatement

        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As BreakStatement
        End Class

        Public Class __Production1
            <Term(0)> _
            Friend Shared __Term0 As ContinueStatement
        End Class

        Public Class __Production2
            <Term(0)> _
            Friend Shared __Term0 As GotoStatement
        End Class

        Public Class __Production3
            <Term(0)> _
            Friend Shared __Term0 As YieldReturnStatement
        End Class

        Public Class __Production4
            <Term(0)> _
            Friend Shared __Term0 As YieldBreakStatement
        End Class

        Public Class __Production5
            <Term(0)> _
            Friend Shared __Term0 As ReturnStatement
        End Class

        Public Class __Production6
            <Term(0)> _
            Friend Shared __Term0 As ThrowStatement
        End Class
    End Class

    <Syntax()> _
    Public Class YieldBreakStatement
        Public Shared __ReturnType As Statements.YieldBreakStatement

        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As YieldKeyword
            <Term(1)> _
            Friend Shared __Term1 As BreakKeyword
            <Term(2)> _
            Friend Shared __Term2 As Semicolon

            ''' <summary>
            ''' yield break carries no operand, so the factory takes no arguments.
            ''' </summary>
            Public Shared Function __Action() As Statements.YieldBreakStatement
                Dim result As Statements.YieldBreakStatement = Statements.CreateYieldBreakStatement()
                Return result
            End Function
        End Class
    End Class

    <Syntax()> _
    Public Class BreakStatement
        Public Shared __ReturnType As Statements.BreakStatement

        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As BreakKeyword
            <Term(1)> _
            Friend Shared __Term1 As Semicolon

            ''' <summary>
            ''' A break has neither an operand nor a label, so the factory call alone builds the
            ''' node; ContinueStatement below follows the same pattern.
            ''' </summary>
            Public Shared Function __Action() As Statements.BreakStatement
                Dim result As Statements.BreakStatement = Statements.CreateBreakStatement()
                Return result
            End Function
        End Class
    End Class

    <Syntax()> _
    Public Class ContinueStatement
        Public Shared __ReturnType As Statements.ContinueStatement

        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As ContinueKeyword
            <Term(1)> _
            Friend Shared __Term1 As Semicolon

            Public Shared Function __Action() As Statements.ContinueStatement
                Dim result As Statements.ContinueStatement = Statements.CreateContinueStatement()
                Return result
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Three targets share one rule: a label, a case constant, or default. The result type is the
    ''' broader IStatement because the label form and the case/default forms come from different
    ''' factories.
    ''' </summary>
    <Syntax()> _
    Public Class GotoStatement
        Public Shared __ReturnType As IStatement

        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As GotoKeyword
            <Term(1, "id")> _
            Friend Shared __Term1 As Identifier
            <Term(2)> _
            Friend Shared __Term2 As Semicolon

            ''' <summary>
            ''' The label is passed as a ParseTokenReference, not converted with CStr as the foreach
            ''' variable name is.
            ''' </summary>
            Public Shared Function __Action(id As ParseTokenReference) As IStatement
                Dim result As IStatement = Statements.CreateGotoStatement(id)
                Return result
            End Function
        End Class

        Public Class __Production1
            <Term(0)> _
            Friend Shared __Term0 As GotoKeyword
            <Term(1)> _
            Friend Shared __Term1 As CaseKeyword
            <Term(2, "expr")> _
            Friend Shared __Term2 As ConstantExpression
            <Term(3)> _
            Friend Shared __Term3 As Semicolon

            Public Shared Function __Action(expr As IExpression) As IStatement
                ' Both case and default go through CreateGotoCaseStatement; a non-Nothing
                ' expression here means goto case.
                Dim result As IStatement = Statements.CreateGotoCaseStatement(expr)
                Return result
            End Function
        End Class

        Public Class __Production2
            <Term(0)> _
            Friend Shared __Term0 As GotoKeyword
            <Term(1)> _
            Friend Shared __Term1 As DefaultKeyword
            <Term(2)> _
            Friend Shared __Term2 As Semicolon

            Public Shared Function __Action() As IStatement
                ' Nothing selects the default label, matching the Nothing that SwitchLabel returns
                ' for a default label.
                Dim result As IStatement = Statements.CreateGotoCaseStatement(Nothing)
                Return result
            End Function
        End Class
    End Class

    <Syntax()> _
    Public Class ReturnStatement
        Public Shared __ReturnType As Statements.ReturnStatement

        ''' <summary>
        ''' YieldReturnStatement and ThrowStatement use this same shape: a keyword, an expression
        ''' collection term, a semicolon, and a single IExpression parameter.
        ''' </summary>
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As ReturnKeyword
            <Term(1, "expr")> _
            Friend Shared __Term1 As ICollection(Of lit0, lit1, Expression)
            <Term(2)> _
            Friend Shared __Term2 As Semicolon

            ''' <summary>
            ''' expr is handed to CreateReturnStatement unchanged; this action neither checks it nor
            ''' replaces it.
            ''' </summary>
            Public Shared Function __Action(expr As IExpression) As Statements.ReturnStatement
                Dim result As Statements.ReturnStatement = Statements.CreateReturnStatement(expr)
                Return result
            End Function
        End Class
    End Class

    <Syntax()> _
    Public Class YieldReturnStatement
        Public Shared __ReturnType As Statements.YieldReturnStatement

        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As YieldKeyword
            <Term(1)> _
            Friend Shared __Term1 As ReturnKeyword
            <Term(2, "expr")> _
            Friend Shared __Term2 As ICollection(Of lit0, lit1, Expression)
            <Term(3)> _
            Friend Shared __Term3 As Semicolon

            ''' <summary>
            ''' Differs from ReturnStatement only in the leading yield keyword and in the factory it
            ''' calls.
            ''' </summary>
            Public Shared Function __Action(expr As IExpression) As Statements.YieldReturnStatement
                Dim result As Statements.YieldReturnStatement = Statements.CreateYieldReturnStatement(expr)
                Return result
            End Function
        End Class
    End Class

    <Syntax()> _
    Public Class ThrowStatement
        Public Shared __ReturnType As Statements.ThrowStatement

        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As ThrowKeyword
            <Term(1, "expr")> _
            Friend Shared __Term1 As ICollection(Of lit0, lit1, Expression)
            <Term(2)> _
            Friend Shared __Term2 As Semicolon

            ''' <summary>
            ''' Builds the node from expr alone through CreateThrowStatement.
            ''' </summary>
            Public Shared Function __Action(expr As IExpression) As Statements.ThrowStatement
                Dim result As Statements.ThrowStatement = Statements.CreateThrowStatement(expr)
                Return result
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Three alternatives cover catch only, finally only, and catch plus finally, so a try block
    ''' followed by neither matches none of them. Each alternative calls the CreateTryStatement
    ''' overload that fits its argument types.
    ''' </summary>
    <Syntax()> _
    Public Class TryStatement
        Public Shared __ReturnType As Statements.TryStatement

        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As TryKeyword
            <Term(1, "block")> _
            Friend Shared __Term1 As Block
            <Term(2, "cclauses")> _
            Friend Shared __Term2 As CatchClauses

            Public Shared Function __Action(block As Statements.Block, cclauses As Statements.CatchClauses) As Statements.TryStatement
                Dim result As Statements.TryStatement = Statements.CreateTryStatement(block, cclauses)
                Return result
            End Function
        End Class

        Public Class __Production1
            <Term(0)> _
            Friend Shared __Term0 As TryKeyword
            <Term(1, "block")> _
            Friend Shared __Term1 As Block
            <Term(2, "fclause")> _
            Friend Shared __Term2 As FinallyClause

            Public Shared Function __Action(block As Statements.Block, fclause As Statements.FinallyClause) As Statements.TryStatement
                Dim result As Statements.TryStatement = Statements.CreateTryStatement(block, fclause)
                Return result
            End Function
        End Class

        Public Class __Production2
            <Term(0)> _
            Friend Shared __Term0 As TryKeyword
            <Term(1, "block")> _
            Friend Shared __Term1 As Block
            <Term(2, "cclauses")> _
            Friend Shared __Term2 As CatchClauses
            <Term(3, "fclause")> _
            Friend Shared __Term3 As FinallyClause

            Public Shared Function __Action(block As Statements.Block, cclauses As Statements.CatchClauses, fclause As Statements.FinallyClause) As Statements.TryStatement
                ' Arguments follow source order: the block, then the catch clauses, then the
                ' finally clause.
                Dim result As Statements.TryStatement = Statements.CreateTryStatement(block, cclauses, fclause)
                Return result
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Packs the specific catch clauses and an optional trailing general clause into one object
    ''' that TryStatement consumes.
    ''' </summary>
    <Syntax()> _
    Public Class CatchClauses
        Public Shared __ReturnType As Statements.CatchClauses

        Public Class __Production0
            <Term(0, "sclauses")> _
            Friend Shared __Term0 As ICollection(Of lit1, Unbounded, SpecificCatchClause)

            Public Shared Function __Action(sclauses As List(Of Statements.CatchClause)) As Statements.CatchClauses
                ' This alternative has no general clause, so Nothing is passed in its place.
                Dim result As Statements.CatchClauses = Statements.CreateCatchClauses(sclauses, Nothing)
                Return result
            End Function
        End Class

        Public Class __Production1
            <Term(0, "sclauses")> _
            Friend Shared __Term0 As ICollection(Of lit0, Unbounded, SpecificCatchClause)
            <Term(1, "gclause")> _
            Friend Shared __Term1 As GeneralCatchClause

            ''' <summary>
            ''' The general clause is the last term, so in source text it must come after every
            ''' specific clause.
            ''' </summary>
            Public Shared Function __Action(sclauses As List(Of Statements.CatchClause), gclause As Statements.CatchClause) As Statements.CatchClauses
                Dim result As Statements.CatchClauses = Statements.CreateCatchClauses(sclauses, gclause)
                Return result
            End Function
        End Class
    End Class

    <Syntax()> _
    Public Class SpecificCatchClause
        Public Shared __ReturnType As Statements.CatchClause

        ''' <summary>
        ''' Matches catch, a parenthesized class type with an optional name, and then the handler
        ''' block.
        ''' </summary>
        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As CatchKeyword
            <Term(1)> _
            Friend Shared __Term1 As OParen
            <Term(2, "ctype")> _
            Friend Shared __Term2 As ClassType
            <Term(3, "id")> _
            Friend Shared __Term3 As ICollection(Of lit0, lit1, Identifier)
            <Term(4)> _
            Friend Shared __Term4 As CParen
            <Term(5, "block")> _
            Friend Shared __Term5 As Block

            ''' <summary>
            ''' id is Nullable because the catch variable name may be left out.
            ''' </summary>
            Public Shared Function __Action([ctype] As IScopeExpression, id As Nullable(Of ParseTokenReference), block As Statements.Block) As Statements.CatchClause
                ' GetValueOrDefault turns a missing name into the default ParseTokenReference, so
                ' CreateCatchClause receives a value rather than Nothing.
                Dim result As Statements.CatchClause = Statements.CreateCatchClause([ctype], id.GetValueOrDefault(), block)
                Return result
            End Function
        End Class
    End Class

    <Syntax()> _
    Public Class GeneralCatchClause
        Public Shared __ReturnType As Statements.CatchClause

        Public Class __Production0
            <Term(0)> _
            Friend Shared __Term0 As CatchKeyword
            <Term(1, "block")> _
            Friend Shared __Term1 As Block

            Public Shared Function __Action(block As Statements.Block) As Statements.CatchClause
                ' A general clause has no type and no name, so the one-argument overload of
                ' CreateCatchClause builds it from the block alone.
                Dim result As Statements.CatchClause = Statements.CreateCatchClause(block)
                Return result
            End Function
        End Class
    End Class

    <Syntax()> _
    Partial Public Class FinallyClause
        ''' <summary>
        ''' Statements.FinallyClause is the type that TryStatement's actions take as their fclause
        ''' parameter.
        ''' </summary>
        Public Shared __ReturnType As Statements.FinallyClause
    End Class

#End Region

End Class

End Namespace
