' Declares the statement grammar of the C# language as attribute-driven rules. Each nested
' __ProductionN class lists its terms in order through Term attributes, and its shared __Action
' builds a node from the terms that carry a name, matching each to the parameter of the same name.
' Unnamed terms such as braces, keywords and semicolons are matched and then dropped. Classes
' whose functions carry Production offer alternatives instead: each function takes the matched
' child and returns it widened, so a parent rule gets one result type. Declarator lists grow
' left-recursively, nodes come from the Statements factories, and each expression used as a
' statement is marked as not used.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Authoring
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
Partial Public Class CSharpModule

#Region "Statements"

    Partial Public Class Statement
        ''' <summary>
        ''' Both terms are unnamed, which is why __Action has no parameters; an error that is not
        ''' followed by a semicolon cannot take this production.
        ''' </summary>
        Public Class __Production3
            <Term(0)> Friend Shared __Term0 As ErrorToken
            <Term(1)> Friend Shared __Term1 As Semicolon
        Public Shared Function __Action() As IStatement
            ' Error recovery: an error token followed by a semicolon becomes a statement flagged
            ' isError, so parsing continues past the bad statement. The token and the semicolon
            ' are discarded.
            Dim stmt As New Microsoft.Modeling.Languages.Statement()
            stmt.isError = True
            Return stmt
        End Function
        End Class
    End Class

    ''' <summary>
    ''' Each function here is one alternative whose single term is its parameter's type; it returns
    ''' that child unchanged as IStatement, so an if or else branch receives one type whichever kind
    ''' matched.
    ''' </summary>
    <Syntax(CType(16, SyntaxModifiers))> _
    Public Class EmbeddedStatement
        ''' <summary>
        ''' Because Block is an alternative, braces let several statements stand where only one
        ''' embedded statement is allowed, as in "if (x) { a(); b(); }".
        ''' </summary>
        <Production()> _
            Public Shared Function CreateBlock(ByVal block As Block) As IStatement
            ' Declarations and labeled statements are not among these alternatives, so "if (x) int
            ' y = 1;" does not parse as an embedded statement.
            Return block
        End Function

        ''' <summary>
        ''' With this alternative "if (x);" parses, its body being the shared empty statement.
        ''' </summary>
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

        ''' <summary>
        ''' A new statement kind that should be allowed as an if or else branch needs its own
        ''' function here, in the same pass-through shape.
        ''' </summary>
        <Production()> _
        Public Shared Function CreateInterleaveStatement(BYVal stmt AS InterleaveStatement) AS IStatement
            Return stmt
        End Function
    End Class

    ''' <summary>
    ''' Two forms: an optional unsafe prefix, or a required shared prefix, each followed by a braced
    ''' statement list. The list term uses lit0 and Unbounded as its bounds, so "{}" with no
    ''' statements matches too.
    ''' </summary>
    <Syntax(CType(16, SyntaxModifiers))> _
    <Nest()> Public Class Block
        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As ICollection(Of lit0, lit1, UnsafeKeyword)
            ''' <summary>
            ''' FormatScope Open here and Close on the closing brace pair up, so the statements
            ''' between them form one formatting scope; keep the pair on the matching braces when
            ''' editing the terms.
            ''' </summary>
            <Term(1), FormatScope(FormatScopeType.Open)> Friend Shared __Term1 As OBrace
            <Term(2, "stmts")> Friend Shared __Term2 As ICollection(Of lit0, Unbounded, Statement)
            <Term(3), FormatScope(FormatScopeType.Close)> Friend Shared __Term3 As CBrace
        Public Shared Function __Action(ByVal stmts As List(Of IStatement)) As Statements.Block
            ' The optional unsafe keyword is matched but not passed to the node, so an unsafe
            ' block builds the same kind of node as a plain one.
            Dim b As New Statements.Block(stmts)
            ' Block sets LanguageName on both of its forms; TopLevelBlock's action leaves it
            ' unset.
            b.LanguageName = "C#"
            Return b
        End Function
        End Class

        ''' <summary>
        ''' Unlike the unsafe prefix, SharedKeyword is required here, and it selects a SharedBlock
        ''' node instead of a plain Block.
        ''' </summary>
        Public Class __Production1
            <Term(0)> Friend Shared __Term0 As SharedKeyword
            <Term(1), FormatScope(FormatScopeType.Open)> Friend Shared __Term1 As OBrace
            <Term(2, "stmts")> Friend Shared __Term2 As ICollection(Of lit0, Unbounded, Statement)
            <Term(3), FormatScope(FormatScopeType.Close)> Friend Shared __Term3 As CBrace
        Public Shared Function __Action(ByVal stmts As List(Of IStatement)) As Statements.Block
            ' Typed as Statements.Block so the LanguageName assignment below applies to the shared
            ' form as well.
            Dim b As Statements.Block = New Statements.SharedBlock(stmts)
            b.LanguageName = "C#"
            Return b
        End Function
        End Class
    End Class

    ''' <summary>
    ''' Syntax takes no modifier value here, unlike Block, and EmbeddedStatement lists Block but not
    ''' this rule.
    ''' </summary>
    <Syntax()> _
    <Nest()> Public Class TopLevelBlock
        Public Class __Production0
            <Term(0), FormatScope(FormatScopeType.Open)> Friend Shared __Term0 As OBrace
            <Term(1, "stmts")> Friend Shared __Term1 As ICollection(Of lit0, Unbounded, Statement)
            <Term(2), FormatScope(FormatScopeType.Close)> Friend Shared __Term2 As CBrace
        Public Shared Function __Action(ByVal stmts As List(Of IStatement)) As Statements.Block
            ' Accepts no unsafe or shared prefix. The second argument True separates this node
            ' from those built by Block.
            Dim b As New Statements.Block(stmts, True)
            Return b
        End Function
        End Class
    End Class

    <Syntax()> _
    Public Class EpsStatement
        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As Semicolon
        Public Shared Function __Action() As Statements.EmptyStatement
            ' No new node is built per semicolon. Every empty statement returns the object held by
            ' TheEmptyStatement, so never attach per-occurrence state to the result.
            Return Statements.EmptyStatement.TheEmptyStatement
        End Function
        End Class
    End Class

    <Syntax()> _
    Public Class LabeledStatement
        Public Class __Production0
            ''' <summary>
            ''' The label reaches the factory as a ParseTokenReference, the identifier token itself,
            ''' together with the statement it labels; for "done: return;" id is the done token and
            ''' stmt the return statement.
            ''' </summary>
            <Term(0, "id")> Friend Shared __Term0 As Identifier
            <Term(1)> Friend Shared __Term1 As Colon
            <Term(2, "stmt")> Friend Shared __Term2 As Statement
        Public Shared Function __Action(ByVal id As ParseTokenReference, ByVal stmt As IStatement) As Statements.LabeledStatement
            ' The colon is dropped. The label takes a full Statement rather than an
            ' EmbeddedStatement, so it may precede a declaration.
            Return Statements.CreateLabeledStatement(id, stmt)
        End Function
        End Class
    End Class

    ''' <summary>
    ''' Both productions widen to Statements.ILocalDeclaration, so a parent gets one result type for
    ''' variable and constant declarations.
    ''' </summary>
    <Syntax()> _
    Public Class DeclarationStatement
        Public Class __Production0
            ''' <summary>
            ''' decl is already the LocalVariableDeclaration node; returning it unchanged means this
            ''' rule adds no node of its own.
            ''' </summary>
            <Term(0, "decl")> Friend Shared __Term0 As LocalVariableDeclaration
            <Term(1)> Friend Shared __Term1 As Semicolon
        Public Shared Function __Action(ByVal decl As Statements.LocalVariableDeclaration) As Statements.ILocalDeclaration
            ' The terminating semicolon belongs to this rule, not to the declaration rules, so
            ' those rules never consume it.
            Return decl
        End Function
        End Class

        Public Class __Production1
            <Term(0, "decl")> Friend Shared __Term0 As LocalConstantDeclaration
            <Term(1)> Friend Shared __Term1 As Semicolon
        ''' <summary>
        ''' Constants take the same path with their own node: "const int a = 1;" returns a
        ''' LocalConstantDeclaration widened to ILocalDeclaration.
        ''' </summary>
        Public Shared Function __Action(ByVal decl As Statements.LocalConstantDeclaration) As Statements.ILocalDeclaration
            Return decl
        End Function
        End Class
    End Class

    ''' <summary>
    ''' The type term is TypeInferenceType, while LocalConstantDeclaration uses Type, so the two
    ''' declaration kinds accept their types through different rules.
    ''' </summary>
    <Syntax(CType(16, SyntaxModifiers))> _
    Public Class LocalVariableDeclaration

        Public Class __Production0
            <Term(0, "t")> Friend Shared __Term0 As TypeInferenceType
            <Term(1, "decls")> Friend Shared __Term1 As LocalVariableDeclarators
        ''' <summary>
        ''' For "int a, b = 1;" t is the int type expression and decls holds the declarator a
        ''' followed by the declarator b with its initializer.
        ''' </summary>
        Public Shared Function __Action(ByVal t As IScopeExpression, ByVal decls As List(Of Statements.LocalVariableDeclarator)) As Statements.LocalVariableDeclaration
            Dim decl As Statements.LocalVariableDeclaration = Statements.CreateLocalVariableDeclaration(t, decls)
            Return decl
        End Function
        End Class
    End Class

    <Syntax()> _
    Public Class LocalVariableDeclarators
        Public Class __Production0
            <Term(0, "decl")> Friend Shared __Term0 As LocalVariableDeclarator
        Public Shared Function __Action(ByVal decl As Statements.LocalVariableDeclarator) As List(Of Statements.LocalVariableDeclarator)
            ' Starts the list for the first declarator. For "a, b = 1, c" this builds [a], then
            ' the rule below appends b and then c, keeping source order.
            Return RuntimeUtilities.MakeList(Of Statements.LocalVariableDeclarator)(decl)
        End Function
        End Class

        Public Class __Production1
            <Term(0, "decls")> Friend Shared __Term0 As LocalVariableDeclarators
            <Term(1)> Friend Shared __Term1 As Comma
            <Term(2, "decl")> Friend Shared __Term2 As LocalVariableDeclarator
        Public Shared Function __Action(ByVal decls As List(Of Statements.LocalVariableDeclarator), ByVal decl As Statements.LocalVariableDeclarator) As List(Of Statements.LocalVariableDeclarator)
            ' Left-recursive: the list built so far comes first and each further declarator is
            ' appended after a comma.
            Return RuntimeUtilities.ListAppend(Of Statements.LocalVariableDeclarator)(decls, decl)
        End Function
        End Class
    End Class

    ''' <summary>
    ''' A declarator is either a bare name, built with the one-argument constructor, or a name with
    ''' an initializer, built with two arguments.
    ''' </summary>
    <Syntax()> _
    Public Class LocalVariableDeclarator
        Public Class __Production0
            <Term(0, "id")> Friend Shared __Term0 As Identifier
        Public Shared Function __Action(ByVal id As ParseTokenReference) As Statements.LocalVariableDeclarator
            ' For a bare "a" the declarator holds only the identifier token.
            Dim decl As New Statements.LocalVariableDeclarator(id)
            Return decl
        End Function
        End Class

        Public Class __Production1
            <Term(0, "id")> Friend Shared __Term0 As Identifier
            <Term(1)> Friend Shared __Term1 As EqualsToken
            <Term(2, "init")> Friend Shared __Term2 As LocalVariableInitializer
        ''' <summary>
        ''' For "b = 1" id is the b token and init the expression 1; the equals sign is dropped.
        ''' </summary>
        Public Shared Function __Action(ByVal id As ParseTokenReference, ByVal init As IExpression) As Statements.LocalVariableDeclarator
            Dim decl As New Statements.LocalVariableDeclarator(id, init)
            Return decl
        End Function
        End Class
    End Class

    ''' <summary>
    ''' Both alternatives are named Create and told apart by parameter type: "x = {1, 2}" goes
    ''' through ArrayInitializer, "x = f()" through Expression, and either is returned as
    ''' IExpression.
    ''' </summary>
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
        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As ConstKeyword
            <Term(1, "t")> Friend Shared __Term1 As Type
            <Term(2, "decls")> Friend Shared __Term2 As ConstantDeclarators
        ''' <summary>
        ''' For "const int a = 1, b = 2" t is int and decls holds a then b; the const keyword is
        ''' matched but not passed.
        ''' </summary>
        Public Shared Function __Action(ByVal t As IScopeExpression, ByVal decls As List(Of TypeMembers.ConstantDeclarator)) As Statements.LocalConstantDeclaration
            Dim decl As Statements.LocalConstantDeclaration = Statements.CreateLocalConstantDeclaration(t, decls)
            Return decl
        End Function
        End Class
    End Class

    <Syntax()> _
    Public Class ConstantDeclarators
        Public Class __Production0
            <Term(0, "decl")> Friend Shared __Term0 As ConstantDeclarator
        Public Shared Function __Action(ByVal decl As TypeMembers.ConstantDeclarator) As List(Of TypeMembers.ConstantDeclarator)
            ' Same left-recursive build as LocalVariableDeclarators. The items are
            ' TypeMembers.ConstantDeclarator nodes.
            Return RuntimeUtilities.MakeList(Of TypeMembers.ConstantDeclarator)(decl)
        End Function
        End Class

        Public Class __Production1
            <Term(0, "decls")> Friend Shared __Term0 As ConstantDeclarators
            <Term(1)> Friend Shared __Term1 As Comma
            <Term(2, "decl")> Friend Shared __Term2 As ConstantDeclarator
        ''' <summary>
        ''' For "a = 1, b = 2" the first production yields [a] and this one appends b, giving [a,
        ''' b].
        ''' </summary>
        Public Shared Function __Action(ByVal decls As List(Of TypeMembers.ConstantDeclarator), ByVal decl As TypeMembers.ConstantDeclarator) As List(Of TypeMembers.ConstantDeclarator)
            Return RuntimeUtilities.ListAppend(Of TypeMembers.ConstantDeclarator)(decls, decl)
        End Function
        End Class
    End Class

    ''' <summary>
    ''' The productions differ only in the rule their first term names, so only assignments,
    ''' pre-increment or pre-decrement, and the PrimaryStatementExpression forms can stand as
    ''' statements.
    ''' </summary>
    <Syntax()> _
    <Nest()> Public Class ExpressionStatement

        Public Class __Production0
            <Term(0, "expr")> Friend Shared __Term0 As PrimaryStatementExpression
            <Term(1)> Friend Shared __Term1 As Semicolon
        Public Shared Function __Action(ByVal expr As IExpression) As Statements.ExpressionStatement
            ' A statement's expression value is discarded, so it is marked as not used.
            Dim stmt As Statements.ExpressionStatement = Statements.CreateExpressionStatement(Expression.MarkValueNotUsed(expr))
            Return stmt
        End Function
        End Class

        Public Class __Production1
            <Term(0, "expr")> Friend Shared __Term0 As UnaryStatementExpression
            <Term(1)> Friend Shared __Term1 As Semicolon
        ''' <summary>
        ''' For "++i;" this production builds an expression statement whose increment is marked as
        ''' not used.
        ''' </summary>
        Public Shared Function __Action(ByVal expr As IExpression) As Statements.ExpressionStatement
            Dim stmt As Statements.ExpressionStatement = Statements.CreateExpressionStatement(Expression.MarkValueNotUsed(expr))
            Return stmt
        End Function
        End Class

        Public Class __Production2
            <Term(0, "expr")> Friend Shared __Term0 As Assignment
            <Term(1)> Friend Shared __Term1 As Semicolon
        ''' <summary>
        ''' Only this action takes the narrower Expressions.Assignment, matching its Assignment
        ''' term; MarkValueNotUsed is applied before the node is wrapped.
        ''' </summary>
        Public Shared Function __Action(ByVal expr As Expressions.Assignment) As Statements.ExpressionStatement
            Dim stmt As Statements.ExpressionStatement = Statements.CreateExpressionStatement(Expression.MarkValueNotUsed(expr))
            Return stmt
        End Function
        End Class
    End Class

    <Syntax()> _
    Public Class StatementExpression

        ''' <summary>
        ''' Same three forms as ExpressionStatement, without the semicolon. The value is likewise
        ''' marked as not used.
        ''' </summary>
        Public Class __Production0
            <Term(0, "expr")> Friend Shared __Term0 As PrimaryStatementExpression
        Public Shared Function __Action(ByVal expr As IExpression) As IExpression
            Return Expression.MarkValueNotUsed(expr)
        End Function
        End Class

        Public Class __Production1
            <Term(0, "expr")> Friend Shared __Term0 As UnaryStatementExpression
        Public Shared Function __Action(ByVal expr As IExpression) As IExpression
            Return Expression.MarkValueNotUsed(expr)
        End Function
        End Class

        Public Class __Production2
            <Term(0, "expr")> Friend Shared __Term0 As Assignment
        Public Shared Function __Action(ByVal expr As Expressions.Assignment) As IExpression
            Return Expression.MarkValueNotUsed(expr)
        End Function
        End Class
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

    ''' <summary>
    ''' Pre-increment and pre-decrement sit in their own rule apart from PrimaryStatementExpression,
    ''' and ExpressionStatement and StatementExpression each name both rules in separate
    ''' productions.
    ''' </summary>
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

    ''' <summary>
    ''' Passes an if or a switch through as IStatement for EmbeddedStatement.
    ''' </summary>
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
        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As IfKeyword
            <Term(1)> Friend Shared __Term1 As OParen
            <Term(2, "expr")> Friend Shared __Term2 As BooleanExpression
            <Term(3)> Friend Shared __Term3 As CParen
            <Term(4, "stmt")> Friend Shared __Term4 As EmbeddedStatement
        ''' <summary>
        ''' Calls the two-argument CreateIfStatement; the else form calls the three-argument
        ''' overload with the else branch last.
        ''' </summary>
        Public Shared Function __Action(ByVal expr As IExpression, ByVal stmt As IStatement) As Statements.IfStatement
            Return Statements.CreateIfStatement(expr, stmt)
        End Function
        End Class

        ''' <summary>
        ''' Both if forms share the same prefix up to the first embedded statement, so "if (a) if
        ''' (b) x; else y;" can match either. Keep the Production and Term arguments of both forms
        ''' consistent when editing either one.
        ''' </summary>
        Public Class __Production1
            <Term(0)> Friend Shared __Term0 As IfKeyword
            <Term(1)> Friend Shared __Term1 As OParen
            <Term(2, "expr")> Friend Shared __Term2 As BooleanExpression
            <Term(3)> Friend Shared __Term3 As CParen
            <Term(4, "stmt1")> Friend Shared __Term4 As EmbeddedStatement
            ''' <summary>
            ''' Only this term carries an associativity modifier, and it sits where the two if forms
            ''' part, since the form without else ends just before it.
            ''' </summary>
            <Term(5, TermModifier.LeftAssociative, 2)> Friend Shared __Term5 As ElseKeyword
            <Term(6, "stmt2")> Friend Shared __Term6 As EmbeddedStatement
        Public Shared Function __Action(ByVal expr As IExpression, ByVal stmt1 As IStatement, ByVal stmt2 As IStatement) As Statements.IfStatement
            Return Statements.CreateIfStatement(expr, stmt1, stmt2)
        End Function
        End Class
    End Class

    <Syntax()> _
    Public Class SwitchStatement
        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As SwitchKeyword
            <Term(1)> Friend Shared __Term1 As OParen
            <Term(2, "expr")> Friend Shared __Term2 As Expression
            <Term(3)> Friend Shared __Term3 As CParen
            <Term(4, "block")> Friend Shared __Term4 As SwitchBlock
        ''' <summary>
        ''' block is already a list because SwitchBlock's action strips the braces and returns its
        ''' sections.
        ''' </summary>
        Public Shared Function __Action(ByVal expr As IExpression, ByVal block As List(Of Statements.SwitchSection)) As IStatement
            ' The switch expression is a general Expression, whereas if takes a BooleanExpression.
            Return Statements.CreateSwitchStatement(expr, block)
        End Function
        End Class
    End Class

    <Syntax()> _
    <Nest()> Public Class SwitchBlock
        ''' <summary>
        ''' Sections use lit0 and Unbounded as bounds, so "switch (x) {}" matches with no sections;
        ''' the braces carry the same FormatScope pair as Block.
        ''' </summary>
        Public Class __Production0
            <Term(0), FormatScope(FormatScopeType.Open)> Friend Shared __Term0 As OBrace
            <Term(1, "sections")> Friend Shared __Term1 As ICollection(Of lit0, Unbounded, SwitchSection)
            <Term(2), FormatScope(FormatScopeType.Close)> Friend Shared __Term2 As CBrace
        Public Shared Function __Action(ByVal sections As List(Of Statements.SwitchSection)) As List(Of Statements.SwitchSection)
            ' The braces are dropped and the sections are returned directly as the list.
            Return sections
        End Function
        End Class
    End Class

#End Region

End Class
End Namespace
