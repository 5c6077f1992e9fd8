Imports Microsoft.Modeling
Imports Microsoft.Modeling.Authoring
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
Partial Public Class CSharpModule

#Region "Statements"

    Partial Public Class Statement
        <Production()> _
        Public Shared Function Create(ByVal err As ErrorToken, ByVal semi As Semicolon) As IStatement
            ' Error recovery: an error token followed by a semicolon becomes a statement flagged
            ' isError, so parsing continues past the bad statement. The token and the semicolon
            ' are discarded.
            Dim stmt As New Microsoft.Modeling.Languages.Statement()
            stmt.isError = True
            Return stmt
        End Function
    End Class

    <Syntax(CType(16, SyntaxModifiers))> _
    Public Class EmbeddedStatement
        <Production()> _
            Public Shared Function CreateBlock(ByVal block As Block) As IStatement
            ' Declarations and labeled statements are not among these alternatives, so "if (x) int
            ' y = 1;" does not parse as an embedded statement.
            Return block
        End Function

        <Production()> _
        Public Shared Function CreateEpsStatement(ByVal stmt As EpsStatement) As IStatement
            Return stmt
        End Function

        <Production()> _
        Public Shared Function CreateExpressionStatement(ByVal stmt As ExpressionStatement) As IStatement
            Return stmt
        End Function

        <Production()> _
        Public Shared Function CreateSelectionStatement(ByVal stmt As SelectionStatement) As IStatement
            Return stmt
        End Function

        <Production()> _
        Public Shared Function CreateIterationStatement(ByVal stmt As IterationStatement) As IStatement
            Return stmt
        End Function

        <Production()> _
        Public Shared Function CreateJumpStatement(ByVal stmt As JumpStatement) As IStatement
            Return stmt
        End Function

        <Production()> _
        Public Shared Function CreateTryStatement(ByVal stmt As TryStatement) As IStatement
            Return stmt
        End Function

        <Production()> _
        Public Shared Function CreateOverflowControlStatement(ByVal stmt As OverflowControlStatement) As IStatement
            Return stmt
        End Function

        <Production()> _
        Public Shared Function CreateLockStatement(ByVal stmt As LockStatement) As IStatement
            Return stmt
        End Function

        <Production()> _
        Public Shared Function CreateUsingStatement(ByVal stmt As UsingStatement) As IStatement
            Return stmt
        End Function

        <Production()> _
        Public Shared Function CreateFixedStatement(ByVal stmt As FixedStatement) As IStatement
            Return stmt
        End Function

        <Production()> _
        Public Shared Function CreateInterleaveStatement(BYVal stmt AS InterleaveStatement) AS IStatement
            Return stmt
        End Function
    End Class

    <Syntax(CType(16, SyntaxModifiers))> _
    <Nest()> Public Class Block
        <Production()> _
        Public Shared Function Create(ByVal u As ICollection(Of lit0, lit1, UnsafeKeyword), _
                                        <FormatScope(FormatScopeType.Open)> ByVal ob As OBrace, _
                                        ByVal stmts As ICollection(Of lit0, Unbounded, Statement), _
                                        <FormatScope(FormatScopeType.Close)> ByVal cb As CBrace) As Statements.Block
            ' The optional unsafe keyword is matched but not passed to the node, so an unsafe
            ' block builds the same kind of node as a plain one.
            Dim b As New Statements.Block(stmts)
            b.LanguageName = "C#"
            Return b
        End Function

        <Production()> _
        Public Shared Function Create(ByVal s As SharedKeyword, _
                                        <FormatScope(FormatScopeType.Open)> ByVal ob As OBrace, _
                                        ByVal stmts As ICollection(Of lit0, Unbounded, Statement), _
                                        <FormatScope(FormatScopeType.Close)> ByVal cb As CBrace) As Statements.Block
            ' Typed as Statements.Block so the LanguageName assignment below applies to the shared
            ' form as well.
            Dim b As Statements.Block = New Statements.SharedBlock(stmts)
            b.LanguageName = "C#"
            Return b
        End Function
    End Class

    <Syntax()> _
    <Nest()> Public Class TopLevelBlock
        <Production()> _
        Public Shared Function Create(<FormatScope(FormatScopeType.Open)> ByVal ob As OBrace, _
                                        ByVal stmts As ICollection(Of lit0, Unbounded, Statement), _
                                        <FormatScope(FormatScopeType.Close)> ByVal cb As CBrace) As Statements.Block
            ' Accepts no unsafe or shared prefix. The second argument True separates this node
            ' from those built by Block.
            Dim b As New Statements.Block(stmts, True)
            Return b
        End Function
    End Class

    <Syntax()> _
    Public Class EpsStatement
        <Production()> _
        Public Shared Function Create(ByVal semi As Semicolon) As Statements.EmptyStatement
            ' No new node is built per semicolon. Every empty statement returns the object held by
            ' TheEmptyStatement, so never attach per-occurrence state to the result.
            Return Statements.EmptyStatement.TheEmptyStatement
        End Function
    End Class

    <Syntax()> _
    Public Class LabeledStatement
        <Production()> _
        Public Shared Function Create(ByVal id As Identifier, ByVal c As Colon, ByVal stmt As Statement) As Statements.LabeledStatement
            ' The colon is dropped. The label takes a full Statement rather than an
            ' EmbeddedStatement, so it may precede a declaration.
            Return Statements.CreateLabeledStatement(id, stmt)
        End Function
    End Class

    <Syntax()> _
    Public Class DeclarationStatement
        <Production()> _
        Public Shared Function Create(ByVal decl As LocalVariableDeclaration, ByVal semi As Semicolon) As Statements.ILocalDeclaration
            ' The terminating semicolon belongs to this rule, not to the declaration rules, so
            ' those rules never consume it.
            Return decl
        End Function

        <Production()> _
        Public Shared Function Create(ByVal decl As LocalConstantDeclaration, ByVal semi As Semicolon) As Statements.ILocalDeclaration
            Return decl
        End Function
    End Class

    <Syntax(CType(16, SyntaxModifiers))> _
    Public Class LocalVariableDeclaration

        <Production()> _
        Public Shared Function Create(ByVal t As TypeInferenceType, ByVal decls As LocalVariableDeclarators) As Statements.LocalVariableDeclaration
            Dim decl As Statements.LocalVariableDeclaration = Statements.CreateLocalVariableDeclaration(t, decls)
            Return decl
        End Function
    End Class

    <Syntax()> _
    Public Class LocalVariableDeclarators
        <Production()> _
        Public Shared Function Create(ByVal decl As LocalVariableDeclarator) As List(Of Statements.LocalVariableDeclarator)
            ' Starts the list for the first declarator. For "a, b = 1, c" this builds [a], then
            ' the rule below appends b and then c, keeping source order.
            Return RuntimeUtilities.MakeList(Of Statements.LocalVariableDeclarator)(decl)
        End Function

        <Production()> _
        Public Shared Function Create(ByVal decls As LocalVariableDeclarators, ByVal c As Comma, ByVal decl As LocalVariableDeclarator) As List(Of Statements.LocalVariableDeclarator)
            ' Left-recursive: the list built so far comes first and each further declarator is
            ' appended after a comma.
            Return RuntimeUtilities.ListAppend(Of Statements.LocalVariableDeclarator)(decls, decl)
        End Function
    End Class

    <Syntax()> _
    Public Class LocalVariableDeclarator
        <Production()> _
        Public Shared Function Create(ByVal id As Identifier) As Statements.LocalVariableDeclarator
            Dim decl As New Statements.LocalVariableDeclarator(id)
            Return decl
        End Function

        <Production()> _
        Public Shared Function Create(ByVal id As Identifier, ByVal e As EqualsToken, ByVal init As LocalVariableInitializer) As Statements.LocalVariableDeclarator
            Dim decl As New Statements.LocalVariableDeclarator(id, init)
            Return decl
        End Function
    End Class

    <Syntax()> _
    Public Class LocalVariableInitializer
        <Production()> _
        Public Shared Function Create(ByVal expr As Expression) As IExpression
            Return expr
        End Function

        <Production()> _
        Public Shared Function Create(ByVal arr As ArrayInitializer) As IExpression
            Return arr
        End Function
    End Class

    <Syntax()> _
    Public Class LocalConstantDeclaration
        <Production()> _
        Public Shared Function Create(ByVal c As ConstKeyword, ByVal t As Type, ByVal decls As ConstantDeclarators) As Statements.LocalConstantDeclaration
            Dim decl As Statements.LocalConstantDeclaration = Statements.CreateLocalConstantDeclaration(t, decls)
            Return decl
        End Function
    End Class

    <Syntax()> _
    Public Class ConstantDeclarators
        <Production()> _
        Public Shared Function Create(ByVal decl As ConstantDeclarator) As List(Of TypeMembers.ConstantDeclarator)
            ' Same left-recursive build as LocalVariableDeclarators. The items are
            ' TypeMembers.ConstantDeclarator nodes.
            Return RuntimeUtilities.MakeList(Of TypeMembers.ConstantDeclarator)(decl)
        End Function

        <Production()> _
        Public Shared Function Create(ByVal decls As ConstantDeclarators, ByVal c As Comma, ByVal decl As ConstantDeclarator) As List(Of TypeMembers.ConstantDeclarator)
            Return RuntimeUtilities.ListAppend(Of TypeMembers.ConstantDeclarator)(decls, decl)
        End Function
    End Class

    <Syntax()> _
    <Nest()> Public Class ExpressionStatement

        <Production()> _
        Public Shared Function Create(ByVal expr As PrimaryStatementExpression, ByVal semi As Semicolon) As Statements.ExpressionStatement
            ' A statement's expression value is discarded, so it is marked as not used.
            Dim stmt As Statements.ExpressionStatement = Statements.CreateExpressionStatement(Expression.MarkValueNotUsed(expr))
            Return stmt
        End Function

        <Production()> _
        Public Shared Function Create(ByVal expr As UnaryStatementExpression, ByVal semi As Semicolon) As Statements.ExpressionStatement
            Dim stmt As Statements.ExpressionStatement = Statements.CreateExpressionStatement(Expression.MarkValueNotUsed(expr))
            Return stmt
        End Function

        <Production()> _
        Public Shared Function Create(ByVal expr As Assignment, ByVal semi As Semicolon) As Statements.ExpressionStatement
            Dim stmt As Statements.ExpressionStatement = Statements.CreateExpressionStatement(Expression.MarkValueNotUsed(expr))
            Return stmt
        End Function
    End Class

    <Syntax()> _
    Public Class StatementExpression

        ''' <summary>
        ''' Same three forms as ExpressionStatement, without the semicolon. The value is likewise
        ''' marked as not used.
        ''' </summary>
        <Production()> _
        Public Shared Function Create(ByVal expr As PrimaryStatementExpression) As IExpression
            Return Expression.MarkValueNotUsed(expr)
        End Function

        <Production()> _
        Public Shared Function Create(ByVal expr As UnaryStatementExpression) As IExpression
            Return Expression.MarkValueNotUsed(expr)
        End Function

        <Production()> _
        Public Shared Function Create(ByVal expr As Assignment) As IExpression
            Return Expression.MarkValueNotUsed(expr)
        End Function
    End Class

    <Syntax()> _
    Public Class PrimaryStatementExpression
        ''' <summary>
        ''' Only invocation, object or delegate creation, and post-increment or post-decrement
        ''' qualify here, so "a + b;" matches no expression statement.
        ''' </summary>
        <Production()> _
        Public Shared Function Create(ByVal expr As InvocationExpression) As IExpression
            Return expr
        End Function

        <Production()> _
        Public Shared Function Create(ByVal expr As ObjectDelegateCreationExpression) As IExpression
            Return expr
        End Function

        <Production()> _
        Public Shared Function Create(ByVal expr As PostIncrementExpression) As IExpression
            Return expr
        End Function

        <Production()> _
        Public Shared Function Create(ByVal expr As PostDecrementExpression) As IExpression
            Return expr
        End Function
    End Class

    <Syntax()> _
    Public Class UnaryStatementExpression
        <Production()> _
        Public Shared Function Create(ByVal expr As PreIncrementExpression) As IExpression
            Return expr
        End Function

        <Production()> _
        Public Shared Function Create(ByVal expr As PreDecrementExpression) As IExpression
            Return expr
        End Function
    End Class

    <Syntax()> _
    Public Class SelectionStatement
        <Production()> _
        Public Shared Function CreateIfStatement(ByVal expr As IfStatement) As IStatement
            Return expr
        End Function

        <Production()> _
        Public Shared Function CreateSwitchStatement(ByVal stmt As SwitchStatement) As IStatement
            Return stmt
        End Function
    End Class

    <Syntax()> _
    Public Class IfStatement
        ''' <summary>
        ''' Form without else. Its Production argument differs from the else form's.
        ''' </summary>
        <Production(1)> _
        Public Shared Function Create(ByVal i As IfKeyword, ByVal op As OParen, _
                                       ByVal expr As BooleanExpression, ByVal cp As CParen, _
                                       ByVal stmt As EmbeddedStatement) As Statements.IfStatement
            Return Statements.CreateIfStatement(expr, stmt)
        End Function

        ''' <summary>
        ''' Both if forms share the same prefix up to the first embedded statement, so "if (a) if
        ''' (b) x; else y;" can match either. Keep the Production and Term arguments of both forms
        ''' consistent when editing either one.
        ''' </summary>
        <Production()> _
        Public Shared Function Create(ByVal i As IfKeyword, ByVal op As OParen, _
                                       ByVal expr As BooleanExpression, ByVal cp As CParen, _
                                       ByVal stmt1 As EmbeddedStatement, <Term(5, CType(1, TermModifier), 2)> ByVal e As ElseKeyword, _
                                       ByVal stmt2 As EmbeddedStatement) As Statements.IfStatement
            Return Statements.CreateIfStatement(expr, stmt1, stmt2)
        End Function
    End Class

    <Syntax()> _
    Public Class SwitchStatement
        <Production()> _
        Public Shared Function Create(ByVal s As SwitchKeyword, ByVal op As OParen, ByVal expr As Expression, ByVal cp As CParen, ByVal block As SwitchBlock) As IStatement
            ' The switch expression is a general Expression, whereas if takes a BooleanExpression.
            Return Statements.CreateSwitchStatement(expr, block)
        End Function
    End Class

    <Syntax()> _
    <Nest()> Public Class SwitchBlock
        <Production()> _
        Public Shared Function Create( _
                            <FormatScope(FormatScopeType.Open)> ByVal ob As OBrace, _
                            ByVal sections As ICollection(Of lit0, Unbounded, SwitchSection), _
                            <FormatScope(FormatScopeType.Close)> ByVal cb As CBrace _
                            ) As List(Of Statements.SwitchSection)
            ' The braces are dropped and the sections are returned directly as the list.
            Return sections
        End Function
    End Class

#End Region

End Class
End Namespace
