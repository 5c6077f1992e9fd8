Namespace Modeling.Languages.Statements

''' <summary>
''' A local variable or constant declaration. It stands as a statement, and a variable declaration
''' also as the initializer of a for loop or the resource of a using statement.
''' </summary>
Public Interface ILocalDeclaration
    Inherits IStatement
End Interface

''' <summary>A block "{ ... }".</summary>
Public Class Block
    Inherits Ast
    Implements IStatement

    Private _statements As List(Of IStatement)
    Private _isTopLevel As Boolean

    Public Sub New()
    End Sub

    Public Sub New(ByVal statements As List(Of IStatement), Optional ByVal isTopLevel As Boolean = False)
        _statements = statements
        _isTopLevel = isTopLevel
    End Sub

    ''' <summary>The statements in source order, as the parser passed them.</summary>
    Public ReadOnly Property Statements() As List(Of IStatement)
        Get
            Return _statements
        End Get
    End Property

    ''' <summary>True for the body of a method, accessor, constructor or anonymous method.</summary>
    Public ReadOnly Property IsTopLevel() As Boolean
        Get
            Return _isTopLevel
        End Get
    End Property
End Class

''' <summary>A "shared { ... }" block.</summary>
Public Class SharedBlock
    Inherits Block

    Public Sub New(ByVal statements As List(Of IStatement))
        MyBase.New(statements)
    End Sub
End Class

''' <summary>The empty statement ";". All of them are one object, TheEmptyStatement.</summary>
Public Class EmptyStatement
    Inherits Ast
    Implements IStatement

    Private Shared ReadOnly _theEmptyStatement As New EmptyStatement()

    Private Sub New()
    End Sub

    Public Shared ReadOnly Property TheEmptyStatement() As EmptyStatement
        Get
            Return _theEmptyStatement
        End Get
    End Property
End Class

''' <summary>A statement with a label: "label: statement".</summary>
Public Class LabeledStatement
    Inherits Ast
    Implements IStatement

    Private _label As ParseTokenReference
    Private _statement As IStatement

    Public Sub New(ByVal label As ParseTokenReference, ByVal statement As IStatement)
        _label = label
        _statement = statement
    End Sub

    Public ReadOnly Property Label() As ParseTokenReference
        Get
            Return _label
        End Get
    End Property

    Public ReadOnly Property Statement() As IStatement
        Get
            Return _statement
        End Get
    End Property
End Class

''' <summary>A local variable declaration: "T a, b = 1".</summary>
Public Class LocalVariableDeclaration
    Inherits Ast
    Implements ILocalDeclaration

    Private _type As IScopeExpression
    Private _declarators As List(Of LocalVariableDeclarator)

    Public Sub New(ByVal [type] As IScopeExpression, ByVal declarators As List(Of LocalVariableDeclarator))
        _type = [type]
        _declarators = declarators
    End Sub

    Public ReadOnly Property [Type]() As IScopeExpression
        Get
            Return _type
        End Get
    End Property

    Public ReadOnly Property Declarators() As List(Of LocalVariableDeclarator)
        Get
            Return _declarators
        End Get
    End Property
End Class

''' <summary>
''' One variable of a local variable declaration, with its initializer if it has one.
''' </summary>
Public Class LocalVariableDeclarator
    Inherits Ast

    Private _name As ParseTokenReference
    Private _initializer As IExpression

    Public Sub New(ByVal name As ParseTokenReference, Optional ByVal initializer As IExpression = Nothing)
        _name = name
        _initializer = initializer
    End Sub

    Public ReadOnly Property Name() As ParseTokenReference
        Get
            Return _name
        End Get
    End Property

    ''' <summary>
    ''' An expression or an Expressions.ArrayInitializer; Nothing when there is none.
    ''' </summary>
    Public ReadOnly Property Initializer() As IExpression
        Get
            Return _initializer
        End Get
    End Property
End Class

''' <summary>A local constant declaration: "const T a = 1, b = 2".</summary>
Public Class LocalConstantDeclaration
    Inherits Ast
    Implements ILocalDeclaration

    Private _type As IScopeExpression
    Private _declarators As List(Of TypeMembers.ConstantDeclarator)

    Public Sub New(ByVal [type] As IScopeExpression, ByVal declarators As List(Of TypeMembers.ConstantDeclarator))
        _type = [type]
        _declarators = declarators
    End Sub

    Public ReadOnly Property [Type]() As IScopeExpression
        Get
            Return _type
        End Get
    End Property

    Public ReadOnly Property Declarators() As List(Of TypeMembers.ConstantDeclarator)
        Get
            Return _declarators
        End Get
    End Property
End Class

''' <summary>An expression used as a statement; its value is discarded.</summary>
Public Class ExpressionStatement
    Inherits Ast
    Implements IStatement

    Private _expression As IExpression

    Public Sub New(ByVal expression As IExpression)
        _expression = expression
    End Sub

    Public ReadOnly Property Expression() As IExpression
        Get
            Return _expression
        End Get
    End Property
End Class

''' <summary>An if statement, with or without else.</summary>
Public Class IfStatement
    Inherits Ast
    Implements IStatement

    Private _condition As IExpression
    Private _thenStatement As IStatement
    Private _elseStatement As IStatement

    Public Sub New(ByVal condition As IExpression, ByVal thenStatement As IStatement, Optional ByVal elseStatement As IStatement = Nothing)
        _condition = condition
        _thenStatement = thenStatement
        _elseStatement = elseStatement
    End Sub

    Public ReadOnly Property Condition() As IExpression
        Get
            Return _condition
        End Get
    End Property

    Public ReadOnly Property ThenStatement() As IStatement
        Get
            Return _thenStatement
        End Get
    End Property

    ''' <summary>Nothing when there is no else.</summary>
    Public ReadOnly Property ElseStatement() As IStatement
        Get
            Return _elseStatement
        End Get
    End Property
End Class

''' <summary>A switch statement.</summary>
Public Class SwitchStatement
    Inherits Ast
    Implements IStatement

    Private _expression As IExpression
    Private _sections As List(Of SwitchSection)

    Public Sub New(ByVal expression As IExpression, ByVal sections As List(Of SwitchSection))
        _expression = expression
        _sections = sections
    End Sub

    Public ReadOnly Property Expression() As IExpression
        Get
            Return _expression
        End Get
    End Property

    Public ReadOnly Property Sections() As List(Of SwitchSection)
        Get
            Return _sections
        End Get
    End Property
End Class

''' <summary>A switch section: its labels and its statements.</summary>
Public Class SwitchSection
    Inherits Ast

    Private _labels As List(Of IExpression)
    Private _statements As List(Of IStatement)

    Public Sub New(ByVal labels As List(Of IExpression), ByVal statements As List(Of IStatement))
        _labels = labels
        _statements = statements
    End Sub

    ''' <summary>The case constants in source order; a Nothing item stands for "default:".</summary>
    Public ReadOnly Property Labels() As List(Of IExpression)
        Get
            Return _labels
        End Get
    End Property

    Public ReadOnly Property Statements() As List(Of IStatement)
        Get
            Return _statements
        End Get
    End Property
End Class

''' <summary>A while loop.</summary>
Public Class WhileStatement
    Inherits Ast
    Implements IStatement

    Private _condition As IExpression
    Private _body As IStatement

    Public Sub New(ByVal condition As IExpression, ByVal body As IStatement)
        _condition = condition
        _body = body
    End Sub

    Public ReadOnly Property Condition() As IExpression
        Get
            Return _condition
        End Get
    End Property

    Public ReadOnly Property Body() As IStatement
        Get
            Return _body
        End Get
    End Property
End Class

''' <summary>A do ... while loop.</summary>
Public Class DoStatement
    Inherits Ast
    Implements IStatement

    Private _condition As IExpression
    Private _body As IStatement

    Public Sub New(ByVal condition As IExpression, ByVal body As IStatement)
        _condition = condition
        _body = body
    End Sub

    Public ReadOnly Property Condition() As IExpression
        Get
            Return _condition
        End Get
    End Property

    Public ReadOnly Property Body() As IStatement
        Get
            Return _body
        End Get
    End Property
End Class

''' <summary>
''' A for loop. After a syntax error in the header (IsError) the condition, iterators and body are
''' Nothing.
''' </summary>
Public Class ForStatement
    Inherits Ast
    Implements IStatement

    Private _initializer As Object
    Private _condition As IExpression
    Private _iterators As List(Of IExpression)
    Private _body As IStatement

    Public Sub New(ByVal initializer As Object, ByVal condition As IExpression, ByVal iterators As List(Of IExpression), ByVal body As IStatement)
        _initializer = initializer
        _condition = condition
        _iterators = iterators
        _body = body
    End Sub

    ''' <summary>
    ''' A LocalVariableDeclaration or a List(Of IExpression) of statement expressions; Nothing when
    ''' there is none.
    ''' </summary>
    Public ReadOnly Property Initializer() As Object
        Get
            Return _initializer
        End Get
    End Property

    ''' <summary>Nothing when there is none.</summary>
    Public ReadOnly Property Condition() As IExpression
        Get
            Return _condition
        End Get
    End Property

    ''' <summary>Nothing when there are none.</summary>
    Public ReadOnly Property Iterators() As List(Of IExpression)
        Get
            Return _iterators
        End Get
    End Property

    Public ReadOnly Property Body() As IStatement
        Get
            Return _body
        End Get
    End Property
End Class

''' <summary>A foreach loop: "foreach (T x in e) s".</summary>
Public Class ForeachStatement
    Inherits Ast
    Implements IStatement

    Private _variableType As IScopeExpression
    Private _variableName As String
    Private _collection As IExpression
    Private _body As IStatement

    Public Sub New(ByVal variableType As IScopeExpression, ByVal variableName As String, ByVal collection As IExpression, ByVal body As IStatement)
        _variableType = variableType
        _variableName = variableName
        _collection = collection
        _body = body
    End Sub

    Public ReadOnly Property VariableType() As IScopeExpression
        Get
            Return _variableType
        End Get
    End Property

    Public ReadOnly Property VariableName() As String
        Get
            Return _variableName
        End Get
    End Property

    Public ReadOnly Property Collection() As IExpression
        Get
            Return _collection
        End Get
    End Property

    Public ReadOnly Property Body() As IStatement
        Get
            Return _body
        End Get
    End Property
End Class

''' <summary>break;</summary>
Public Class BreakStatement
    Inherits Ast
    Implements IStatement
End Class

''' <summary>continue;</summary>
Public Class ContinueStatement
    Inherits Ast
    Implements IStatement
End Class

''' <summary>goto label;</summary>
Public Class GotoStatement
    Inherits Ast
    Implements IStatement

    Private _label As ParseTokenReference

    Public Sub New(ByVal label As ParseTokenReference)
        _label = label
    End Sub

    Public ReadOnly Property Label() As ParseTokenReference
        Get
            Return _label
        End Get
    End Property
End Class

''' <summary>"goto case e;" or, with a Nothing Expression, "goto default;".</summary>
Public Class GotoCaseStatement
    Inherits Ast
    Implements IStatement

    Private _expression As IExpression

    Public Sub New(ByVal expression As IExpression)
        _expression = expression
    End Sub

    Public ReadOnly Property Expression() As IExpression
        Get
            Return _expression
        End Get
    End Property
End Class

''' <summary>return, with its value (Nothing in "return;").</summary>
Public Class ReturnStatement
    Inherits Ast
    Implements IStatement

    Private _expression As IExpression

    Public Sub New(ByVal expression As IExpression)
        _expression = expression
    End Sub

    Public ReadOnly Property Expression() As IExpression
        Get
            Return _expression
        End Get
    End Property
End Class

''' <summary>yield return e;</summary>
Public Class YieldReturnStatement
    Inherits Ast
    Implements IStatement

    Private _expression As IExpression

    Public Sub New(ByVal expression As IExpression)
        _expression = expression
    End Sub

    Public ReadOnly Property Expression() As IExpression
        Get
            Return _expression
        End Get
    End Property
End Class

''' <summary>yield break;</summary>
Public Class YieldBreakStatement
    Inherits Ast
    Implements IStatement
End Class

''' <summary>throw, with the exception (Nothing in a rethrow "throw;").</summary>
Public Class ThrowStatement
    Inherits Ast
    Implements IStatement

    Private _expression As IExpression

    Public Sub New(ByVal expression As IExpression)
        _expression = expression
    End Sub

    Public ReadOnly Property Expression() As IExpression
        Get
            Return _expression
        End Get
    End Property
End Class

''' <summary>
''' A try statement: its block, catch clauses and finally clause (either may be Nothing, not both).
''' </summary>
Public Class TryStatement
    Inherits Ast
    Implements IStatement

    Private _body As Block
    Private _catchClauses As CatchClauses
    Private _finallyClause As FinallyClause

    Public Sub New(ByVal body As Block, ByVal catchClauses As CatchClauses, ByVal finallyClause As FinallyClause)
        _body = body
        _catchClauses = catchClauses
        _finallyClause = finallyClause
    End Sub

    Public ReadOnly Property Body() As Block
        Get
            Return _body
        End Get
    End Property

    Public ReadOnly Property CatchClauses() As CatchClauses
        Get
            Return _catchClauses
        End Get
    End Property

    Public ReadOnly Property FinallyClause() As FinallyClause
        Get
            Return _finallyClause
        End Get
    End Property
End Class

''' <summary>
''' The catch clauses of a try statement: the specific ones in source order, then the general one.
''' </summary>
Public Class CatchClauses
    Inherits Ast

    Private _specificClauses As List(Of CatchClause)
    Private _generalClause As CatchClause

    Public Sub New(ByVal specificClauses As List(Of CatchClause), ByVal generalClause As CatchClause)
        _specificClauses = specificClauses
        _generalClause = generalClause
    End Sub

    ''' <summary>Nothing or empty when there are none.</summary>
    Public ReadOnly Property SpecificClauses() As List(Of CatchClause)
        Get
            Return _specificClauses
        End Get
    End Property

    ''' <summary>"catch { }"; Nothing when there is none.</summary>
    Public ReadOnly Property GeneralClause() As CatchClause
        Get
            Return _generalClause
        End Get
    End Property
End Class

''' <summary>
''' A catch clause. A general clause ("catch { }") has no ExceptionType; a clause without a variable
''' has a Name whose text is Nothing.
''' </summary>
Public Class CatchClause
    Inherits Ast

    Private _exceptionType As IScopeExpression
    Private _name As ParseTokenReference
    Private _body As Block

    Public Sub New(ByVal exceptionType As IScopeExpression, ByVal name As ParseTokenReference, ByVal body As Block)
        _exceptionType = exceptionType
        _name = name
        _body = body
    End Sub

    Public ReadOnly Property ExceptionType() As IScopeExpression
        Get
            Return _exceptionType
        End Get
    End Property

    Public ReadOnly Property Name() As ParseTokenReference
        Get
            Return _name
        End Get
    End Property

    Public ReadOnly Property Body() As Block
        Get
            Return _body
        End Get
    End Property
End Class

''' <summary>The finally clause of a try statement.</summary>
Public Class FinallyClause
    Inherits Ast

    Private _body As Block

    Public Sub New(ByVal body As Block)
        _body = body
    End Sub

    Public ReadOnly Property Body() As Block
        Get
            Return _body
        End Get
    End Property
End Class

''' <summary>A checked or unchecked block.</summary>
Public Class OverflowControlStatement
    Inherits Ast
    Implements IStatement

    Private _body As Block
    Private _isChecked As Boolean

    Public Sub New(ByVal body As Block, ByVal isChecked As Boolean)
        _body = body
        _isChecked = isChecked
    End Sub

    Public ReadOnly Property Body() As Block
        Get
            Return _body
        End Get
    End Property

    ''' <summary>True for checked, False for unchecked.</summary>
    Public ReadOnly Property IsChecked() As Boolean
        Get
            Return _isChecked
        End Get
    End Property
End Class

''' <summary>lock (e) s</summary>
Public Class LockStatement
    Inherits Ast
    Implements IStatement

    Private _expression As IExpression
    Private _body As IStatement

    Public Sub New(ByVal expression As IExpression, ByVal body As IStatement)
        _expression = expression
        _body = body
    End Sub

    Public ReadOnly Property Expression() As IExpression
        Get
            Return _expression
        End Get
    End Property

    Public ReadOnly Property Body() As IStatement
        Get
            Return _body
        End Get
    End Property
End Class

''' <summary>using (resource) s</summary>
Public Class UsingStatement
    Inherits Ast
    Implements IStatement

    Private _resource As IAst
    Private _body As IStatement

    Public Sub New(ByVal resource As IAst, ByVal body As IStatement)
        _resource = resource
        _body = body
    End Sub

    ''' <summary>A LocalVariableDeclaration or an expression.</summary>
    Public ReadOnly Property Resource() As IAst
        Get
            Return _resource
        End Get
    End Property

    Public ReadOnly Property Body() As IStatement
        Get
            Return _body
        End Get
    End Property
End Class

''' <summary>fixed (T* p = e) s</summary>
Public Class FixedStatement
    Inherits Ast
    Implements IStatement

    Private _pointerType As Types.UnmanagedPointerTypeExpression
    Private _variableName As String
    Private _initializer As IExpression
    Private _body As IStatement

    Public Sub New(ByVal pointerType As Types.UnmanagedPointerTypeExpression, ByVal variableName As String, ByVal initializer As IExpression, ByVal body As IStatement)
        _pointerType = pointerType
        _variableName = variableName
        _initializer = initializer
        _body = body
    End Sub

    Public ReadOnly Property PointerType() As Types.UnmanagedPointerTypeExpression
        Get
            Return _pointerType
        End Get
    End Property

    Public ReadOnly Property VariableName() As String
        Get
            Return _variableName
        End Get
    End Property

    Public ReadOnly Property Initializer() As IExpression
        Get
            Return _initializer
        End Get
    End Property

    Public ReadOnly Property Body() As IStatement
        Get
            Return _body
        End Get
    End Property
End Class

''' <summary>"interleave { s1; s2; }": the statements run in one of the orders they allow.</summary>
Public Class StaticInterleaveStatement
    Inherits Ast
    Implements IStatement

    Private _statements As List(Of IStatement)

    Public Sub New(ByVal statements As List(Of IStatement))
        _statements = statements
    End Sub

    Public ReadOnly Property Statements() As List(Of IStatement)
        Get
            Return _statements
        End Get
    End Property
End Class

''' <summary>
''' "interleave (T x in e) s": s runs for each item of e, in one of the orders they allow.
''' </summary>
Public Class DynamicInterleaveStatement
    Inherits Ast
    Implements IStatement

    Private _variableType As IScopeExpression
    Private _variableName As ParseTokenReference
    Private _collection As IExpression
    Private _body As IStatement

    Public Sub New(ByVal variableType As IScopeExpression, ByVal variableName As ParseTokenReference, ByVal collection As IExpression, ByVal body As IStatement)
        _variableType = variableType
        _variableName = variableName
        _collection = collection
        _body = body
    End Sub

    Public ReadOnly Property VariableType() As IScopeExpression
        Get
            Return _variableType
        End Get
    End Property

    Public ReadOnly Property VariableName() As ParseTokenReference
        Get
            Return _variableName
        End Get
    End Property

    Public ReadOnly Property Collection() As IExpression
        Get
            Return _collection
        End Get
    End Property

    Public ReadOnly Property Body() As IStatement
        Get
            Return _body
        End Get
    End Property
End Class

End Namespace
