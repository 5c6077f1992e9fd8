' Defines grammar rules for statements and class declarations of a C#-style language. Each rule
' class holds nested production classes, and their shared fields, tagged with Term attributes,
' list the symbols of one alternative in order. A term named in its attribute lines up with the
' same-named parameter of that production's __Action, which builds the node; unnamed keywords and
' punctuation are matched but not passed on. A rule's __ReturnType gives the type its actions
' yield to rules that use it as a term. List rules grow left-recursively from a one-item list, and
' some productions build partial nodes when an ErrorToken appears.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Authoring
Imports Microsoft.Modeling.Languages

Namespace Languages
Partial Public Class CSharpModule
  Partial Public Class FinallyClause
    ' FinallyClause : - FinallyKeyword block ;
    Public Class __Production0
      ''' <summary>
      ''' Position 0 is the keyword, which is matched but carries no name, so it never reaches
      ''' __Action.
      ''' </summary>
      <Term(0)>
      Friend Shared __Term0 As CSharpModule.FinallyKeyword
      <Term(1, "block")>
      Friend Shared __Term1 As CSharpModule.Block
      ''' <summary>
      ''' Only the block is passed in; the factory wraps it as the finally part of a try statement.
      ''' </summary>
      Public Shared Function __Action(block As Statements.Block) As Statements.FinallyClause
        Return Statements.CreateFinallyClause(block)
      End Function
    End Class
  End Class

  '// Remarks on checked and unchecked
  '// ======================================================
  '// The syntax for a checked block is:
  '//
  '//     OverflowControlStatement : CheckedKeyword Block;
  '//
  '// The syntax for an unchecked block is:
  '//
  '//     OverflowControlStatement : UncheckedKeyword Block;
  '// ======================================================
  <Syntax>
  Public Class OverflowControlStatement
    ''' <summary>
    ''' Both productions below must return this type, since a rule that uses
    ''' OverflowControlStatement as a term receives it.
    ''' </summary>
    Public Shared __ReturnType As Statements.OverflowControlStatement
    ' OverflowControlStatement : CheckedKeyword Block
    Public Class __Production0
      <Term(0)>
      Friend Shared __Term0 As CSharpModule.CheckedKeyword
      <Term(1, "block")>
      Friend Shared __Term1 As CSharpModule.Block
      ''' <summary>
      ''' Both alternatives share one factory, and the Boolean alone records the keyword: True here
      ''' marks a checked block.
      ''' </summary>
      Public Shared Function __Action(block As Statements.Block) As Statements.OverflowControlStatement
        Return Statements.CreateOverflowControlStatement(block, True)
      End Function
    End Class
    ' OverflowControlStatement : UncheckedKeyword Block
    Public Class __Production1
      <Term(0)>
      Friend Shared __Term0 As CSharpModule.UncheckedKeyword
      <Term(1, "block")>
      Friend Shared __Term1 As CSharpModule.Block
      ''' <summary>
      ''' False marks the unchecked form; apart from the keyword, the two productions are identical.
      ''' </summary>
      Public Shared Function __Action(block As Statements.Block) As Statements.OverflowControlStatement
        Return Statements.CreateOverflowControlStatement(block, False)
      End Function
    End Class
  End Class

  ' LockStatement : 
  ' - LockKeyword 
  ' - OParen 
  ' - Expression <expr>
  ' - CParen 
  ' - EmbeddedStatement <stmt> ;
  <Syntax>
  Public Class LockStatement
    ''' <summary>
    ''' A single production: lock, a parenthesized expression, then one embedded statement.
    ''' </summary>
    Public Shared __ReturnType As Statements.LockStatement
    Public Class __Production0
      <Term(0)>
      Friend Shared __Term0 As CSharpModule.LockKeyword
      <Term(1)>
      Friend Shared __Term1 As CSharpModule.OParen
      <Term(2, "expr")>
      Friend Shared __Term2 As CSharpModule.Expression
      <Term(3)>
      Friend Shared __Term3 As CSharpModule.CParen
      <Term(4, "stmt")>
      Friend Shared __Term4 As CSharpModule.EmbeddedStatement
      ''' <summary>
      ''' The locked expression and the guarded statement become the node directly through its
      ''' constructor, not a factory.
      ''' </summary>
      Public Shared Function __Action(expr As IExpression, stmt As IStatement) As Statements.LockStatement
        Return New Statements.LockStatement(expr, stmt)
      End Function
    End Class
  End Class

  ' UsingStatement : 
  ' - UsingKeyword 
  ' - OParen 
  ' - ResourceAcquisition <acq>
  ' - CParen 
  ' - EmbeddedStatement <stmt> ;
  <Syntax>
  Public Class UsingStatement
    ''' <summary>
    ''' The node holds an acquisition that may be either a declaration or an expression, as
    ''' ResourceAcquisition supplies.
    ''' </summary>
    Public Shared __ReturnType As Statements.UsingStatement
    ' UsingStatement : UsingKeyword OParen ResourceAcquisition CParen EmbeddedStatement;
    Public Class __Production0
      <Term(0)>
      Friend Shared __Term0 As CSharpModule.UsingKeyword
      <Term(1)>
      Friend Shared __Term1 As CSharpModule.OParen
      ''' <summary>
      ''' Typed as ResourceAcquisition, whose return type is IAst, so the action below takes acq as
      ''' IAst rather than a statement or expression type.
      ''' </summary>
      <Term(2, "acq")>
      Friend Shared __Term2 As CSharpModule.ResourceAcquisition
      <Term(3)>
      Friend Shared __Term3 As CSharpModule.CParen
      <Term(4, "stmt")>
      Friend Shared __Term4 As CSharpModule.EmbeddedStatement
      ''' <summary>
      ''' The factory receives the untyped acquisition and must tell a local declaration from an
      ''' expression itself.
      ''' </summary>
      Public Shared Function __Action(acq As IAst, stmt As IStatement) As Statements.UsingStatement
        Return Statements.CreateUsingStatement(acq, stmt)
      End Function
    End Class
  End Class

  ' FixedStatement : 
  ' - FixedKeyword 
  ' - OParen 
  ' - UPointerType <uptr>
  ' - Identifier <id>
  ' - EqualsToken 
  ' - Expression <expr>
  ' - CParen 
  ' - EmbeddedStatement <emst> ;
  <Syntax>
  Public Class FixedStatement
    ''' <summary>
    ''' The single production requires an unmanaged pointer type, a name, an equals sign and an
    ''' initializer inside the parentheses.
    ''' </summary>
    Public Shared __ReturnType As Statements.FixedStatement
    Public Class __Production0
      <Term(0)>
      Friend Shared __Term0 As CSharpModule.FixedKeyword
      <Term(1)>
      Friend Shared __Term1 As CSharpModule.OParen
      <Term(2, "uptr")>
      Friend Shared __Term2 As CSharpModule.UPointerType
      <Term(3, "id")>
      Friend Shared __Term3 As Identifier
      <Term(4)>
      Friend Shared __Term4 As CSharpModule.EqualsToken
      <Term(5, "expr")>
      Friend Shared __Term5 As CSharpModule.Expression
      <Term(6)>
      Friend Shared __Term6 As CSharpModule.CParen
      <Term(7, "emst")>
      Friend Shared __Term7 As CSharpModule.EmbeddedStatement
      ''' <summary>
      ''' The identifier goes to the constructor through CStr as a string, while ClassDeclaration
      ''' and TypeParameter pass their ParseTokenReference unchanged.
      ''' </summary>
      Public Shared Function __Action(uptr As Types.UnmanagedPointerTypeExpression, id As ParseTokenReference, expr As IExpression, emst As IStatement) As Statements.FixedStatement
        Return New Statements.FixedStatement(uptr, CStr(id), expr, emst)
      End Function
    End Class
  End Class

  ' ResourceAcquisition : LocalVariableDeclaration ;
  ' ResourceAcquisition : Expression ;
  <Syntax>
  Public Class ResourceAcquisition
    ''' <summary>
    ''' IAst is the common type of a declaration and an expression, so either alternative can be
    ''' returned here.
    ''' </summary>
    Public Shared __ReturnType As IAst
    ' ResourceAcquisition : LocalVariableDeclaration;
    Public Class __Production0
      ''' <summary>
      ''' No __Action is declared in either production, so this rule adds no conversion of its own
      ''' to the declaration or expression it matches.
      ''' </summary>
      <Term(0)>
      Friend Shared __Term0 As CSharpModule.LocalVariableDeclaration
    End Class
    ' ResourceAcquisition : Expression;
    Public Class __Production1
      ''' <summary>
      ''' Because the declaration alternative is listed first, a rule consuming this one must accept
      ''' both shapes, which UsingStatement does through IAst.
      ''' </summary>
      <Term(0)>
      Friend Shared __Term0 As CSharpModule.Expression
    End Class
  End Class

  ' InterleaveStatement : 
  ' - Interleave 
  ' - OBrace 
  ' - ICollection<lit0, Unbounded, Statement> <stmts>
  ' - CBrace ;
  <Syntax>
  Public Class InterleaveStatement
    ''' <summary>
    ''' The return type is the general IStatement, so the static and dynamic forms can yield
    ''' different node types from different factories.
    ''' </summary>
    Public Shared __ReturnType As IStatement
    ' InterleaveStatement : Interleave OBrace <stmts> CBrace;
    Public Class __Production0
      <Term(0)>
      Friend Shared __Term0 As CSharpModule.Interleave
      ''' <summary>
      ''' The Open and Close format scopes on the two braces mark the statements between them as one
      ''' nested region for formatting.
      ''' </summary>
      <Term(1)>
      <FormatScope(FormatScopeType.Open)>
      Friend Shared __Term1 As CSharpModule.OBrace
      <Term(2, "stmts")>
      Friend Shared __Term2 As ICollection(Of lit0, Unbounded, CSharpModule.Statement)
      <Term(3)>
      <FormatScope(FormatScopeType.Close)>
      Friend Shared __Term3 As CSharpModule.CBrace
      ''' <summary>
      ''' The braced form gathers any number of statements, possibly none, into a list that the
      ''' static factory receives.
      ''' </summary>
      Public Shared Function __Action(stmts As List(Of IStatement)) As IStatement
        Return Statements.CreateStaticInterleaveStatement(stmts)
      End Function
    End Class
    ' InterleaveStatement : Interleave OParen <varType> Identifier <varName> InKeyword <collExpr> CParen <body> ;
    Public Class __Production1
      ''' <summary>
      ''' The second form iterates: a type, a variable name, in, a collection expression, and a body
      ''' statement.
      ''' </summary>
      <Term(0)>
      Friend Shared __Term0 As CSharpModule.Interleave
      <Term(1)>
      Friend Shared __Term1 As CSharpModule.OParen
      <Term(2, "varType")>
      Friend Shared __Term2 As CSharpModule.TypeInferenceType
      <Term(3, "varName")>
      Friend Shared __Term3 As Identifier
      <Term(4)>
      Friend Shared __Term4 As CSharpModule.InKeyword
      <Term(5, "collExpr")>
      Friend Shared __Term5 As CSharpModule.Expression
      <Term(6)>
      Friend Shared __Term6 As CSharpModule.CParen
      <Term(7, "body")>
      Friend Shared __Term7 As CSharpModule.EmbeddedStatement
      ''' <summary>
      ''' Unlike FixedStatement, the variable name stays a ParseTokenReference here; the dynamic
      ''' factory receives the declared type, name, collection and body.
      ''' </summary>
      Public Shared Function __Action(varType As IScopeExpression, varName As ParseTokenReference, collExpr As IExpression, body As IStatement) As IStatement
        Return Statements.CreateDynamicInterleaveStatement(varType, varName, collExpr, body)
      End Function
    End Class
  End Class

  ' ClassDeclaration : 
  ' - ICollection<lit0, lit1, Attributes> <attrib>
  ' - ICollection<lit0, Unbounded, MemberModifier> <mods>
  ' - ICollection<lit0, lit1, Partial> <part>
  ' - ClassKeyword 
  ' - Identifier <id>
  ' - ICollection<lit0, lit1, TypeParameterList> <tparams>
  ' - ICollection<lit0, lit1, ClassBase> <bse>
  ' - ICollection<lit0, lit1, TypeParameterConstraintsClauses> <constr>
  ' - ClassBody <body>
  ' - ICollection<lit0, lit1, Semicolon> ;
  <Syntax>
  Public Class ClassDeclaration
    ''' <summary>
    ''' Both productions build this type, the normal one and the one used for error recovery.
    ''' </summary>
    Public Shared __ReturnType As Types.ClassDeclaration
    ' ClassDeclaration : PartialKeyword? ClassKeyword Identifier ClassBase? ClassBody 
    Public Class __Production0
      ''' <summary>
      ''' Attribute sections, the partial keyword, type parameters, base list and constraints are
      ''' each written as an ICollection bounded by lit0 and lit1, while modifiers use Unbounded.
      ''' </summary>
      <Term(0, "attrib")>
      Friend Shared __Term0 As ICollection(Of lit0, lit1, CSharpModule.Attributes)
      <Term(1, "mods")>
      Friend Shared __Term1 As ICollection(Of lit0, Unbounded, CSharpModule.MemberModifier)
      <Term(2, "part")>
      Friend Shared __Term2 As ICollection(Of lit0, lit1, CSharpModule.[Partial])
      <Term(3)>
      Friend Shared __Term3 As CSharpModule.ClassKeyword
      <Term(4, "id")>
      Friend Shared __Term4 As Identifier
      <Term(5, "tparams")>
      Friend Shared __Term5 As ICollection(Of lit0, lit1, CSharpModule.TypeParameterList)
      <Term(6, "bse")>
      Friend Shared __Term6 As ICollection(Of lit0, lit1, CSharpModule.ClassBase)
      <Term(7, "constr")>
      Friend Shared __Term7 As ICollection(Of lit0, lit1, CSharpModule.TypeParameterConstraintsClauses)
      <Term(8, "body")>
      Friend Shared __Term8 As CSharpModule.ClassBody
      ''' <summary>
      ''' The trailing semicolon term has no name, so whether it is present has no effect on the
      ''' node.
      ''' </summary>
      <Term(9)>
      Friend Shared __Term9 As ICollection(Of lit0, lit1, CSharpModule.Semicolon)
      ''' <summary>
      ''' Collection terms arrive as lists; part arrives as a Nullable, and only HasValue is kept,
      ''' so a class written without partial is built with False.
      ''' </summary>
      Public Shared Function __Action(attrib As List(Of AttributeSection), mods As List(Of MemberModifierCode), part As Nullable(Of ParseTokenReference), id As ParseTokenReference, tparams As List(Of Types.TypeParameter), bse As List(Of IScopeExpression), constr As List(Of Types.TypeParameterConstraint), body As List(Of IMemberDeclaration)) As Types.ClassDeclaration
        Return New Types.ClassDeclaration(attrib, mods, part.HasValue, id, tparams, bse, constr, body)
      End Function
    End Class
    '-- Production handled for error recovery
    ' ClassDeclaration : PartialKeyword? ClassKeyword Identifier ErrorToken;
    Public Class __Production1
      <Term(0, "attrib")>
      Friend Shared __Term0 As ICollection(Of lit0, lit1, CSharpModule.Attributes)
      <Term(1, "mods")>
      Friend Shared __Term1 As ICollection(Of lit0, Unbounded, CSharpModule.MemberModifier)
      <Term(2, "part")>
      Friend Shared __Term2 As ICollection(Of lit0, lit1, CSharpModule.[Partial])
      <Term(3)>
      Friend Shared __Term3 As CSharpModule.ClassKeyword
      <Term(4, "id")>
      Friend Shared __Term4 As Identifier
      ''' <summary>
      ''' An ErrorToken right after the name selects this production, so a class whose header breaks
      ''' off there still yields a declaration node.
      ''' </summary>
      <Term(5)>
      Friend Shared __Term5 As ErrorToken
      ''' <summary>
      ''' Only the terms read before the error are passed in; type parameters, base list,
      ''' constraints and body are never parsed.
      ''' </summary>
      Public Shared Function __Action(attrib As List(Of AttributeSection), mods As List(Of MemberModifierCode), part As Nullable(Of ParseTokenReference), id As ParseTokenReference) As Types.ClassDeclaration
        ' Nothing fills the four missing parts in the constructor, where the normal production
        ' passes lists.
        Dim d = New Types.ClassDeclaration(attrib, mods, part.HasValue, id, Nothing, Nothing, Nothing, Nothing)
        ' isError flags this node as produced by recovery, distinguishing it from a complete
        ' declaration.
        d.isError = True
        Return d
      End Function
    End Class
  End Class

  ' ClassBody : OBrace <decls> CBrace;
  <Syntax>
  <Nest>
  Public Class ClassBody
    ''' <summary>
    ''' The Nest attribute applies to the whole rule; its result is simply the list of member
    ''' declarations.
    ''' </summary>
    Public Shared __ReturnType As List(Of IMemberDeclaration)
    ' ClassBody : OBrace <decls> CBrace;
    Public Class __Production0
      ''' <summary>
      ''' The Open scope on the brace begins the formatting region that the matching Close on CBrace
      ''' ends.
      ''' </summary>
      <FormatScope(FormatScopeType.Open)>
      <Term(0)>
      Friend Shared __Term0 As CSharpModule.OBrace
      <Term(1, "decls")>
      Friend Shared __Term1 As ICollection(Of lit0, Unbounded, CSharpModule.ClassMemberDeclaration)
      <Term(2)>
      <FormatScope(FormatScopeType.Close)>
      Friend Shared __Term2 As CSharpModule.CBrace
      ''' <summary>
      ''' The braces are dropped and the member list passes through unchanged, so ClassDeclaration
      ''' receives body as a plain list.
      ''' </summary>
      Public Shared Function __Action(decls As List(Of IMemberDeclaration)) As List(Of IMemberDeclaration)
        Return decls
      End Function
    End Class
    '-- Production handled for error recovery
    ' ClassBody : OBrace <decls> ErrorToken;
    Public Class __Production1
      ''' <summary>
      ''' This production keeps the Open scope on the brace but has no Close, since the closing
      ''' brace has become an ErrorToken.
      ''' </summary>
      <Term(0)>
      <FormatScope(FormatScopeType.Open)>
      Friend Shared __Term0 As CSharpModule.OBrace
      <Term(1, "decls")>
      Friend Shared __Term1 As ICollection(Of lit0, Unbounded, CSharpModule.ClassMemberDeclaration)
      ''' <summary>
      ''' An ErrorToken in the closing position lets the members read so far still form a body.
      ''' </summary>
      <Term(2)>
      Friend Shared __Term2 As ErrorToken
      ''' <summary>
      ''' The members parsed before the error are returned exactly like a normal body, with no error
      ''' flag added at this level.
      ''' </summary>
      Public Shared Function __Action(decls As List(Of IMemberDeclaration)) As List(Of IMemberDeclaration)
        Return decls
      End Function
    End Class
  End Class

  ' Partial : PartialKeyword;
  <Syntax>
  Public Class [Partial]
    ''' <summary>
    ''' Brackets are needed because Partial is a Visual Basic keyword; the rule returns the
    ''' keyword's token reference.
    ''' </summary>
    Public Shared __ReturnType As ParseTokenReference
    Public Class __Production0
      <Term(0, "p")>
      Friend Shared __Term0 As CSharpModule.PartialKeyword
      ''' <summary>
      ''' Returning the token gives ClassDeclaration a value whose presence it tests through
      ''' HasValue.
      ''' </summary>
      Public Shared Function __Action(p As ParseTokenReference) As ParseTokenReference
        Return p
      End Function
    End Class
  End Class

  ' TypeParameterList : OAngle <tparams> CAngle;
  <Syntax>
  Public Class TypeParameterList
    ''' <summary>
    ''' The angle brackets are consumed here, and only the inner list is returned.
    ''' </summary>
    Public Shared __ReturnType As List(Of Types.TypeParameter)
    Public Class __Production0
      <Term(0)>
      Friend Shared __Term0 As CSharpModule.OAngle
      <Term(1, "tparams")>
      Friend Shared __Term1 As CSharpModule.TypeParameters
      <Term(2)>
      Friend Shared __Term2 As CSharpModule.CAngle
      Public Shared Function __Action(tparams As List(Of Types.TypeParameter)) As List(Of Types.TypeParameter)
        Return tparams
      End Function
    End Class
  End Class

  ' TypeParameters : TypeParameter <item>;
  <Syntax>
  Public Class TypeParameters
    ''' <summary>
    ''' Lists are built left-recursively: the first production starts the list and the second
    ''' extends it.
    ''' </summary>
    Public Shared __ReturnType As List(Of Types.TypeParameter)
    ' TypeParameters : TypeParameter <item>;
    Public Class __Production0
      <Term(0, "item")>
      Friend Shared __Term0 As CSharpModule.TypeParameter
      ''' <summary>
      ''' The first type parameter becomes a one-element list.
      ''' </summary>
      Public Shared Function __Action(item As Types.TypeParameter) As List(Of Types.TypeParameter)
        Return RuntimeUtilities.MakeList(item)
      End Function
    End Class
    ' TypeParameters : TypeParameters <list> Comma TypeParameter <item>;
    Public Class __Production1
      ''' <summary>
      ''' The rule refers to itself at position 0, so each comma and parameter adds to the list
      ''' built so far.
      ''' </summary>
      <Term(0, "list")>
      Friend Shared __Term0 As CSharpModule.TypeParameters
      <Term(1)>
      Friend Shared __Term1 As CSharpModule.Comma
      <Term(2, "item")>
      Friend Shared __Term2 As CSharpModule.TypeParameter
      ''' <summary>
      ''' Appending keeps source order: for &lt;T, U, V&gt; the list grows from [T] to [T, U] and
      ''' then to [T, U, V].
      ''' </summary>
      Public Shared Function __Action(list As List(Of Types.TypeParameter), item As Types.TypeParameter) As List(Of Types.TypeParameter)
        Return RuntimeUtilities.ListAppend(list, item)
      End Function
    End Class
  End Class

  ' TypeParameter : ICollection<lit0, lit1, Attributes> <attr> Identifier <id>;
  <Syntax>
  Public Class TypeParameter
    ''' <summary>
    ''' A type parameter may carry an optional set of attribute sections before its name.
    ''' </summary>
    Public Shared __ReturnType As Types.TypeParameter
    ' TypeParameter : ICollection<lit0, lit1, Attributes> <attr> Identifier <id>;
    Public Class __Production0
      <Term(0, "attr")>
      Friend Shared __Term0 As ICollection(Of lit0, lit1, CSharpModule.Attributes)
      <Term(1, "id")>
      Friend Shared __Term1 As Identifier
      ''' <summary>
      ''' The attribute list and the name token are handed to the Types factory.
      ''' </summary>
      Public Shared Function __Action(attr As List(Of AttributeSection), id As ParseTokenReference) As Types.TypeParameter
        Return Types.CreateTypeParameter(attr, id)
      End Function
    End Class
  End Class

  ' TypeParameterConstraintsClauses : TypeParameterConstraintsClause <item>;
  <Syntax>
  Public Class TypeParameterConstraintsClauses
    ''' <summary>
    ''' Successive where clauses follow one another without a separator, each adding one constraint.
    ''' </summary>
    Public Shared __ReturnType As List(Of Types.TypeParameterConstraint)
    ' TypeParameterConstraintsClauses : <item>;
    Public Class __Production0
      <Term(0, "item")>
      Friend Shared __Term0 As CSharpModule.TypeParameterConstraintsClause
      ''' <summary>
      ''' The first where clause starts a one-element list.
      ''' </summary>
      Public Shared Function __Action(item As Types.TypeParameterConstraint) As List(Of Types.TypeParameterConstraint)
        Return RuntimeUtilities.MakeList(item)
      End Function
    End Class
    ' TypeParameterConstraintsClauses : <list> <item>;
    Public Class __Production1
      <Term(0, "list")>
      Friend Shared __Term0 As CSharpModule.TypeParameterConstraintsClauses
      <Term(1, "item")>
      Friend Shared __Term1 As CSharpModule.TypeParameterConstraintsClause
      ''' <summary>
      ''' Each later clause is appended, so two where clauses give a two-element list in source
      ''' order.
      ''' </summary>
      Public Shared Function __Action(list As List(Of Types.TypeParameterConstraint), item As Types.TypeParameterConstraint) As List(Of Types.TypeParameterConstraint)
        Return RuntimeUtilities.ListAppend(list, item)
      End Function
    End Class
  End Class

  ' TypeParameterConstraintsClause : 
  ' - WhereKeyword 
  ' - Identifier <id>
  ' - Colon 
  ' - TypeParameterConstraints <tcons>;
  <Syntax>
  Public Class TypeParameterConstraintsClause
    ''' <summary>
    ''' One clause names the constrained type parameter after where, then its constraints after the
    ''' colon.
    ''' </summary>
    Public Shared __ReturnType As Types.TypeParameterConstraint
    Public Class __Production0
      <Term(0)>
      Friend Shared __Term0 As CSharpModule.WhereKeyword
      <Term(1, "id")>
      Friend Shared __Term1 As Identifier
      <Term(2)>
      Friend Shared __Term2 As CSharpModule.Colon
      <Term(3, "tcons")>
      Friend Shared __Term3 As CSharpModule.TypeParameterConstraints
      ''' <summary>
      ''' The parameter's name token and its constraint list are combined into one constraint entry.
      ''' </summary>
      Public Shared Function __Action(id As ParseTokenReference, tcons As List(Of IScopeExpression)) As Types.TypeParameterConstraint
        Return Types.CreateTypeParameterConstraint(id, tcons)
      End Function
    End Class
  End Class

  ' TypeParameterConstraints : ClassConstraint <ccons>;
  <Syntax>
  Public Class TypeParameterConstraints
    ''' <summary>
    ''' Six alternatives cover the accepted mixes, and each result keeps the order class constraint,
    ''' then interfaces, then new.
    ''' </summary>
    Public Shared __ReturnType As List(Of IScopeExpression)
    ' TypeParameterConstraints : ClassConstraint <ccons>;
    Public Class __Production0
      <Term(0, "ccons")>
      Friend Shared __Term0 As CSharpModule.ClassConstraint
      ''' <summary>
      ''' A lone class constraint becomes a one-element list.
      ''' </summary>
      Public Shared Function __Action(ccons As IScopeExpression) As List(Of IScopeExpression)
        Return RuntimeUtilities.MakeList(ccons)
      End Function
    End Class
    ' TypeParameterConstraints : NewConstraint <ncons>;
    Public Class __Production1
      <Term(0, "ncons")>
      Friend Shared __Term0 As CSharpModule.NewConstraint
      ''' <summary>
      ''' The new constraint is converted to IScopeExpression to match the list's element type, as
      ''' done for the access constraint below.
      ''' </summary>
      Public Shared Function __Action(ncons As TypeConstraint) As List(Of IScopeExpression)
        Return RuntimeUtilities.MakeList(CType(ncons, IScopeExpression))
      End Function
    End Class
    ' TypeParameterConstraints : AccessConstraint <accessConstraint>;
    Public Class __Production2
      <Term(0, "accessConstraint")>
      Friend Shared __Term0 As CSharpModule.AccessConstraint
      ''' <summary>
      ''' An access constraint on its own is likewise converted and wrapped in a one-element list.
      ''' </summary>
      Public Shared Function __Action(accessConstraint As TypeAccessConstraint) As List(Of IScopeExpression)
        Return RuntimeUtilities.MakeList(CType(accessConstraint, IScopeExpression))
      End Function
    End Class
    ' TypeParameterConstraints : InterfaceConstraints <icons> Comma NewConstraint <ncons>;
    Public Class __Production3
      <Term(0, "icons")>
      Friend Shared __Term0 As CSharpModule.InterfaceConstraints
      <Term(1)>
      Friend Shared __Term1 As CSharpModule.Comma
      <Term(2, "ncons")>
      Friend Shared __Term2 As CSharpModule.NewConstraint
      ''' <summary>
      ''' With interfaces followed by new, the new constraint is appended last, after all interface
      ''' entries.
      ''' </summary>
      Public Shared Function __Action(icons As List(Of IScopeExpression), ncons As TypeConstraint) As List(Of IScopeExpression)
        Return RuntimeUtilities.ListAppend(icons, CType(ncons, IScopeExpression))
      End Function
    End Class
    ' TypeParameterConstraints : ClassConstraint <ccons> Comma InterfaceConstraints <icons>;
    Public Class __Production4
      <Term(0, "ccons")>
      Friend Shared __Term0 As CSharpModule.ClassConstraint
      <Term(1)>
      Friend Shared __Term1 As CSharpModule.Comma
      <Term(2, "icons")>
      Friend Shared __Term2 As CSharpModule.InterfaceConstraints
      ''' <summary>
      ''' The class constraint is put in a list first so the interface list can be concatenated
      ''' after it, keeping it at the front.
      ''' </summary>
      Public Shared Function __Action(ccons As IScopeExpression, icons As List(Of IScopeExpression)) As List(Of IScopeExpression)
        Return RuntimeUtilities.ListConcatenate(RuntimeUtilities.MakeList(ccons), icons)
      End Function
    End Class
    ' TypeParameterConstraints : ClassConstraint <ccons> Comma InterfaceConstraints <icons> Comma NewConstraint <ncons>;
    Public Class __Production5
      <Term(0, "ccons")>
      Friend Shared __Term0 As CSharpModule.ClassConstraint
      <Term(1)>
      Friend Shared __Term1 As CSharpModule.Comma
      <Term(2, "icons")>
      Friend Shared __Term2 As CSharpModule.InterfaceConstraints
      <Term(3)>
      Friend Shared __Term3 As CSharpModule.Comma
      <Term(4, "ncons")>
      Friend Shared __Term4 As CSharpModule.NewConstraint
      ''' <summary>
      ''' Everything combined: for Base, IA, IB, new() the class gives [Base], concatenation gives
      ''' [Base, IA, IB], and appending new gives four entries.
      ''' </summary>
      Public Shared Function __Action(ccons As IScopeExpression, icons As List(Of IScopeExpression), ncons As TypeConstraint) As List(Of IScopeExpression)
        Return RuntimeUtilities.ListAppend(RuntimeUtilities.ListConcatenate(RuntimeUtilities.MakeList(ccons), icons), CType(ncons, IScopeExpression))
      End Function
    End Class
  End Class

End Class
End Namespace
