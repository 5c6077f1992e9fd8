' Builds statement nodes for the grammar actions: each function passes its arguments unchanged to
' the constructor of the matching node class and returns the new node typed as that class rather
' than as IStatement. Nothing is checked or copied on the way, so lists stay shared with the
' caller and a Nothing argument becomes a Nothing property. Overloads stand for grammar
' alternatives and fill the absent part with Nothing.
Namespace Modeling.Languages.Statements

''' <summary>
''' The factories the grammar actions call as Statements.CreateX. A Module, so that its members
''' are reached through the namespace name.
''' </summary>
Public Module StatementFactory

    ''' <summary>
    ''' The list is kept as given, so its order is the source order the parser built; IsTopLevel is
    ''' left False here.
    ''' </summary>
    Public Function CreateBlock(ByVal statements As List(Of IStatement)) As Block
        Return New Block(statements)
    End Function

    Public Function CreateLabeledStatement(ByVal label As ParseTokenReference, ByVal statement As IStatement) As LabeledStatement
        Return New LabeledStatement(label, statement)
    End Function

    Public Function CreateLocalVariableDeclaration(ByVal type As IScopeExpression, ByVal declarators As List(Of LocalVariableDeclarator)) As LocalVariableDeclaration
        Return New LocalVariableDeclaration(type, declarators)
    End Function

    Public Function CreateLocalConstantDeclaration(ByVal type As IScopeExpression, ByVal declarators As List(Of TypeMembers.ConstantDeclarator)) As LocalConstantDeclaration
        Return New LocalConstantDeclaration(type, declarators)
    End Function

    Public Function CreateExpressionStatement(ByVal expression As IExpression) As ExpressionStatement
        Return New ExpressionStatement(expression)
    End Function

    ''' <summary>
    ''' Leaving elseStatement out makes ElseStatement Nothing, the only sign that the statement has
    ''' no else.
    ''' </summary>
    Public Function CreateIfStatement(ByVal condition As IExpression, ByVal thenStatement As IStatement, Optional ByVal elseStatement As IStatement = Nothing) As IfStatement
        Return New IfStatement(condition, thenStatement, elseStatement)
    End Function

    ''' <summary>
    ''' A default section has a Nothing item among its labels, so code walking Sections must allow
    ''' for it.
    ''' </summary>
    Public Function CreateSwitchStatement(ByVal expression As IExpression, ByVal sections As List(Of SwitchSection)) As SwitchStatement
        Return New SwitchStatement(expression, sections)
    End Function

    Public Function CreateSwitchSection(ByVal labels As List(Of IExpression), ByVal statements As List(Of IStatement)) As SwitchSection
        Return New SwitchSection(labels, statements)
    End Function

    Public Function CreateWhileStatement(ByVal condition As IExpression, ByVal body As IStatement) As WhileStatement
        Return New WhileStatement(condition, body)
    End Function

    ''' <summary>
    ''' The parameters come condition first, body second, in the same order as the constructor's,
    ''' not the order of the source text.
    ''' </summary>
    Public Function CreateDoStatement(ByVal condition As IExpression, ByVal body As IStatement) As DoStatement
        Return New DoStatement(condition, body)
    End Function

    ''' <summary>
    ''' The initializer is an Object holding a LocalVariableDeclaration, a List(Of IExpression) or
    ''' Nothing; the function does not check which, so a reader must test its type.
    ''' </summary>
    Public Function CreateForStatement(ByVal initializer As Object, ByVal condition As IExpression, ByVal iterators As List(Of IExpression), ByVal body As IStatement) As ForStatement
        Return New ForStatement(initializer, condition, iterators, body)
    End Function

    ''' <summary>
    ''' A new node is built on every call, unlike the empty statement, whose nodes are all one
    ''' shared object.
    ''' </summary>
    Public Function CreateBreakStatement() As BreakStatement
        Return New BreakStatement()
    End Function

    Public Function CreateContinueStatement() As ContinueStatement
        Return New ContinueStatement()
    End Function

    Public Function CreateGotoStatement(ByVal label As ParseTokenReference) As GotoStatement
        Return New GotoStatement(label)
    End Function

    ''' <summary>"goto case e;", or "goto default;" when expression is Nothing.</summary>
    Public Function CreateGotoCaseStatement(ByVal expression As IExpression) As GotoCaseStatement
        Return New GotoCaseStatement(expression)
    End Function

    Public Function CreateReturnStatement(ByVal expression As IExpression) As ReturnStatement
        Return New ReturnStatement(expression)
    End Function

    Public Function CreateYieldReturnStatement(ByVal expression As IExpression) As YieldReturnStatement
        Return New YieldReturnStatement(expression)
    End Function

    Public Function CreateYieldBreakStatement() As YieldBreakStatement
        Return New YieldBreakStatement()
    End Function

    Public Function CreateThrowStatement(ByVal expression As IExpression) As ThrowStatement
        Return New ThrowStatement(expression)
    End Function

    ''' <summary>
    ''' Catch clauses only: FinallyClause is set to Nothing.
    ''' </summary>
    Public Function CreateTryStatement(ByVal body As Block, ByVal catchClauses As CatchClauses) As TryStatement
        Return New TryStatement(body, catchClauses, Nothing)
    End Function

    ''' <summary>
    ''' Finally only: CatchClauses is set to Nothing, so a reader must test for Nothing before
    ''' reaching SpecificClauses or GeneralClause.
    ''' </summary>
    Public Function CreateTryStatement(ByVal body As Block, ByVal finallyClause As FinallyClause) As TryStatement
        Return New TryStatement(body, Nothing, finallyClause)
    End Function

    Public Function CreateTryStatement(ByVal body As Block, ByVal catchClauses As CatchClauses, ByVal finallyClause As FinallyClause) As TryStatement
        Return New TryStatement(body, catchClauses, finallyClause)
    End Function

    ''' <summary>
    ''' Either part may be Nothing: specificClauses when only "catch { }" is present, generalClause
    ''' when every clause names a type.
    ''' </summary>
    Public Function CreateCatchClauses(ByVal specificClauses As List(Of CatchClause), ByVal generalClause As CatchClause) As CatchClauses
        Return New CatchClauses(specificClauses, generalClause)
    End Function

    ''' <summary>
    ''' For a clause that names a type but no variable, the token passed in has text that is
    ''' Nothing, not a Nothing token.
    ''' </summary>
    Public Function CreateCatchClause(ByVal exceptionType As IScopeExpression, ByVal name As ParseTokenReference, ByVal body As Block) As CatchClause
        Return New CatchClause(exceptionType, name, body)
    End Function

    ''' <summary>The general clause "catch { }".</summary>
    Public Function CreateCatchClause(ByVal body As Block) As CatchClause
        ' Here both ExceptionType and Name are Nothing, unlike a typed clause without a variable,
        ' whose Name is a token.
        Return New CatchClause(Nothing, Nothing, body)
    End Function

    Public Function CreateFinallyClause(ByVal body As Block) As FinallyClause
        Return New FinallyClause(body)
    End Function

    Public Function CreateOverflowControlStatement(ByVal body As Block, ByVal isChecked As Boolean) As OverflowControlStatement
        Return New OverflowControlStatement(body, isChecked)
    End Function

    ''' <summary>
    ''' The resource is either a LocalVariableDeclaration or an expression, so it is typed only as
    ''' IAst.
    ''' </summary>
    Public Function CreateUsingStatement(ByVal resource As IAst, ByVal body As IStatement) As UsingStatement
        Return New UsingStatement(resource, body)
    End Function

    Public Function CreateStaticInterleaveStatement(ByVal statements As List(Of IStatement)) As StaticInterleaveStatement
        Return New StaticInterleaveStatement(statements)
    End Function

    ''' <summary>
    ''' The variable name stays a ParseTokenReference, while ForeachStatement stores its name as a
    ''' String.
    ''' </summary>
    Public Function CreateDynamicInterleaveStatement(ByVal variableType As IScopeExpression, ByVal variableName As ParseTokenReference, ByVal collection As IExpression, ByVal body As IStatement) As DynamicInterleaveStatement
        Return New DynamicInterleaveStatement(variableType, variableName, collection, body)
    End Function
End Module

End Namespace
