' Supplies the semantic actions a C# parser runs when it reduces grammar productions 250 through
' 360. These cover statements, catch and finally clauses, parameter lists, attributes, object
' creation, initializers, arguments and literals. Each ExecProductionN reads already built values
' from the parse stack with Peek, where Peek(0) is the rightmost symbol of the rule. It casts each
' value to the type its action expects and passes it to the matching __Production action in
' CSharpModule, CSharp30Module or ListDef. The node and the rule's symbol count go to the base
' class SetSourceInfo, whose result is returned; the values read come from earlier reductions, so
' what a child rule leaves on the stack must match the cast its parent applies.
Imports Microsoft.Languages
Imports Microsoft.Languages.CSharp30Module
Imports Microsoft.Languages.CSharpModule
Imports VariableProperty = Microsoft.Languages.CommonModule.VariableProperty

Namespace Modeling.Languages
Partial Public Class CCSharp30Parser
   Inherits ParserBase

#Region "ExecProduction methods"
   ''' <summary>
   ''' Every method in this region follows one pattern: read values with stack.Peek(k), counting
   ''' down from the rule's last symbol, cast them, build the node through the rule's action, then
   ''' pass the node and the rule's symbol count to SetSourceInfo. The productionId argument is
   ''' never read; each method is bound to its production by its own body alone.
   ''' </summary>
   Private Function ExecProduction250(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      ' Two symbols are counted, but only the block at Peek(0) is read; the leading symbol carries
      ' no value this action needs.
      Return MyBase.SetSourceInfo(2, stack, _
         CSharpModule.FinallyClause.__Production0.__Action( _
               CType(stack.Peek(0), Statements.Block)))
   End Function

   ''' <summary>
   ''' Six-symbol catch rule, counted down from the block at Peek(0): the optional name is at
   ''' Peek(2) and the exception type at Peek(3), while Peek(1), Peek(4) and Peek(5) hold symbols
   ''' with nothing to pass.
   ''' </summary>
   Private Function ExecProduction251(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      ' The name slot is cast to Nullable(Of ParseTokenReference), so Nothing in that slot becomes
      ' an empty Nullable instead of failing; a non-Nothing value of another type makes CType
      ' throw InvalidCastException.
      Return MyBase.SetSourceInfo(6, stack, _
         CSharpModule.SpecificCatchClause.__Production0.__Action( _
               CType(stack.Peek(3), IScopeExpression), _
               CType(stack.Peek(2), System.Nullable(Of ParseTokenReference)), _
               CType(stack.Peek(0), Statements.Block)))
   End Function

   ''' <summary>
   ''' Two-symbol rule whose only value is the block on top; unlike rule 251 it passes no type or
   ''' name.
   ''' </summary>
   Private Function ExecProduction252(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(2, stack, _
         CSharpModule.GeneralCatchClause.__Production0.__Action( _
               CType(stack.Peek(0), Statements.Block)))
   End Function

   ''' <summary>
   ''' Single-symbol rule with no dedicated action, so ExecDefault handles it; the literal 253
   ''' repeats this method's production number and must stay equal to it.
   ''' </summary>
   Private Function ExecProduction253(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      ' Every ExecDefault call in this region passes a span of 1 and the same one-element string
      ' array holding Nothing.
      Return MyBase.SetSourceInfo(1, stack, _
         ExecDefault(253, stack, New String() {Nothing}))
   End Function

   Private Function ExecProduction254(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         ExecDefault(254, stack, New String() {Nothing}))
   End Function

   ''' <summary>
   ''' Break and continue need no child values, so their two-symbol span is recorded and nothing is
   ''' peeked.
   ''' </summary>
   Private Function ExecProduction255(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(2, stack, _
         CSharpModule.BreakStatement.__Production0.__Action())
   End Function

   Private Function ExecProduction256(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(2, stack, _
         CSharpModule.ContinueStatement.__Production0.__Action())
   End Function

   ''' <summary>
   ''' Three goto forms follow: this one reads a token at Peek(1), the middle of three symbols; rule
   ''' 258 reads an expression at Peek(1) of four symbols; rule 259 reads nothing.
   ''' </summary>
   Private Function ExecProduction257(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(3, stack, _
         CSharpModule.GotoStatement.__Production0.__Action( _
               CType(stack.Peek(1), ParseTokenReference)))
   End Function

   ''' <summary>
   ''' A span of 4 with the expression at Peek(1) leaves Peek(2) and Peek(3) as value-less leading
   ''' symbols and Peek(0) as the one trailing symbol.
   ''' </summary>
   Private Function ExecProduction258(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(4, stack, _
         CSharpModule.GotoStatement.__Production1.__Action( _
               CType(stack.Peek(1), IExpression)))
   End Function

   Private Function ExecProduction259(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(3, stack, _
         CSharpModule.GotoStatement.__Production2.__Action())
   End Function

   ''' <summary>
   ''' Four symbols with the yielded expression one slot below the top, against three symbols for
   ''' the plain return rule 262.
   ''' </summary>
   Private Function ExecProduction260(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(4, stack, _
         CSharpModule.YieldReturnStatement.__Production0.__Action( _
               CType(stack.Peek(1), IExpression)))
   End Function

   ''' <summary>
   ''' No values are read; three symbols are counted for the source span.
   ''' </summary>
   Private Function ExecProduction261(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(3, stack, _
         CSharpModule.YieldBreakStatement.__Production0.__Action())
   End Function

   ''' <summary>
   ''' Return and throw share one shape: three symbols with the expression at Peek(1). If that slot
   ''' holds Nothing, CType passes Nothing on to the action without error.
   ''' </summary>
   Private Function ExecProduction262(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(3, stack, _
         CSharpModule.ReturnStatement.__Production0.__Action( _
               CType(stack.Peek(1), IExpression)))
   End Function

   Private Function ExecProduction263(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(3, stack, _
         CSharpModule.ThrowStatement.__Production0.__Action( _
               CType(stack.Peek(1), IExpression)))
   End Function

   ''' <summary>
   ''' Another single-symbol pass-through routed to ExecDefault with its own number.
   ''' </summary>
   Private Function ExecProduction264(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         ExecDefault(264, stack, New String() {Nothing}))
   End Function

   ''' <summary>
   ''' Five symbols with the condition at Peek(2) and the body at Peek(0); for while ( x ) body the
   ''' stack from the top holds body, ), x, (, while.
   ''' </summary>
   Private Function ExecProduction265(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(5, stack, _
         CSharpModule.WhileStatement.__Production0.__Action( _
               CType(stack.Peek(2), IExpression), _
               CType(stack.Peek(0), IStatement)))
   End Function

   ''' <summary>
   ''' Six symbols: the body lies deep at Peek(4) because it precedes the condition in this rule,
   ''' and the condition sits at Peek(1), so the body is read from further down yet passed first.
   ''' </summary>
   Private Function ExecProduction266(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(6, stack, _
         CSharpModule.DoStatement.__Production0.__Action( _
               CType(stack.Peek(4), IStatement), _
               CType(stack.Peek(1), IExpression)))
   End Function

   ''' <summary>
   ''' Nine-symbol for rule, traced from the top: body at Peek(0), iterator list at Peek(2),
   ''' condition at Peek(4), initializer at Peek(6); the symbols at 1, 3, 5 and 7 and the leading
   ''' one at 8 are counted in the span but never read.
   ''' </summary>
   Private Function ExecProduction267(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      ' The initializer slot is cast only to Object, so any value the initializer rule left
      ' reaches the action unchecked here, whereas the iterator slot must be a List(Of
      ' IExpression) or the cast throws.
      Return MyBase.SetSourceInfo(9, stack, _
         CSharpModule.ForStatement.__Production0.__Action( _
               CType(stack.Peek(6), Object), _
               CType(stack.Peek(4), IExpression), _
               CType(stack.Peek(2), System.Collections.Generic.List(Of IExpression)), _
               CType(stack.Peek(0), IStatement)))
   End Function

   ''' <summary>
   ''' Five-symbol alternative that reads a single value, cast to Object, at Peek(2) and passes
   ''' nothing else.
   ''' </summary>
   Private Function ExecProduction268(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(5, stack, _
         CSharpModule.ForStatement.__Production1.__Action( _
               CType(stack.Peek(2), Object)))
   End Function

   ''' <summary>
   ''' Eight symbols: the element type at Peek(5) and the loop variable token at Peek(4) are
   ''' adjacent, the collection expression is at Peek(2) and the body at Peek(0); slots 1, 3, 6 and
   ''' 7 carry no value.
   ''' </summary>
   Private Function ExecProduction269(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(8, stack, _
         CSharpModule.ForeachStatement.__Production0.__Action( _
               CType(stack.Peek(5), IScopeExpression), _
               CType(stack.Peek(4), ParseTokenReference), _
               CType(stack.Peek(2), IExpression), _
               CType(stack.Peek(0), IStatement)))
   End Function

   ''' <summary>
   ''' Rules 270 through 273 are consecutive single-symbol pass-throughs, each deferring to
   ''' ExecDefault.
   ''' </summary>
   Private Function ExecProduction270(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         ExecDefault(270, stack, New String() {Nothing}))
   End Function

   Private Function ExecProduction271(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         ExecDefault(271, stack, New String() {Nothing}))
   End Function

   Private Function ExecProduction272(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         ExecDefault(272, stack, New String() {Nothing}))
   End Function

   Private Function ExecProduction273(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         ExecDefault(273, stack, New String() {Nothing}))
   End Function

   ''' <summary>
   ''' Lists are built left-recursively: rule 274 starts a list from one expression, and rule 275
   ''' combines the list at Peek(2) with the next item at Peek(0), skipping the separator at
   ''' Peek(1). For a, b, c the parser runs 274 on a, then 275 with b, then 275 with c.
   ''' </summary>
   Private Function ExecProduction274(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharpModule.StatementExpressionList.__Production0.__Action( _
               CType(stack.Peek(0), IExpression)))
   End Function

   ''' <summary>
   ''' Peek(2) must already be a List(Of IExpression), the kind of value an earlier reduction of
   ''' this same list rule supplies; anything else makes CType throw.
   ''' </summary>
   Private Function ExecProduction275(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(3, stack, _
         CSharpModule.StatementExpressionList.__Production1.__Action( _
               CType(stack.Peek(2), System.Collections.Generic.List(Of IExpression)), _
               CType(stack.Peek(0), IExpression)))
   End Function

   ''' <summary>
   ''' Three statement-expression alternatives; the first two accept any IExpression, while the
   ''' third demands an Assignment, so the grammar, not the cast, selects which one runs.
   ''' </summary>
   Private Function ExecProduction276(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharpModule.StatementExpression.__Production0.__Action( _
               CType(stack.Peek(0), IExpression)))
   End Function

   Private Function ExecProduction277(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharpModule.StatementExpression.__Production1.__Action( _
               CType(stack.Peek(0), IExpression)))
   End Function

   ''' <summary>
   ''' A value that is an IExpression but not an Expressions.Assignment would make this cast throw
   ''' InvalidCastException.
   ''' </summary>
   Private Function ExecProduction278(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharpModule.StatementExpression.__Production2.__Action( _
               CType(stack.Peek(0), Expressions.Assignment)))
   End Function

   ''' <summary>
   ''' Rules 279 through 281 are single-symbol pass-throughs handled by ExecDefault.
   ''' </summary>
   Private Function ExecProduction279(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         ExecDefault(279, stack, New String() {Nothing}))
   End Function

   Private Function ExecProduction280(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         ExecDefault(280, stack, New String() {Nothing}))
   End Function

   Private Function ExecProduction281(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         ExecDefault(281, stack, New String() {Nothing}))
   End Function

   ''' <summary>
   ''' Short if form: five symbols with the condition at Peek(2) and the then-branch at Peek(0).
   ''' </summary>
   Private Function ExecProduction282(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(5, stack, _
         CSharpModule.IfStatement.__Production0.__Action( _
               CType(stack.Peek(2), IExpression), _
               CType(stack.Peek(0), IStatement)))
   End Function

   ''' <summary>
   ''' Seven-symbol if-else form: condition at Peek(4), then-branch at Peek(2), else-branch at
   ''' Peek(0), with the symbol between the branches skipped at Peek(1).
   ''' </summary>
   Private Function ExecProduction283(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(7, stack, _
         CSharpModule.IfStatement.__Production1.__Action( _
               CType(stack.Peek(4), IExpression), _
               CType(stack.Peek(2), IStatement), _
               CType(stack.Peek(0), IStatement)))
   End Function

   ''' <summary>
   ''' The value at Peek(0) must be a List(Of SwitchSection), the same type rule 285 reads from its
   ''' middle slot; any other value left there would make this cast throw.
   ''' </summary>
   Private Function ExecProduction284(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(5, stack, _
         CSharpModule.SwitchStatement.__Production0.__Action( _
               CType(stack.Peek(2), IExpression), _
               CType(stack.Peek(0), System.Collections.Generic.List(Of Statements.SwitchSection))))
   End Function

   ''' <summary>
   ''' Three symbols with the section list at Peek(1), between two value-less symbols.
   ''' </summary>
   Private Function ExecProduction285(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(3, stack, _
         CSharpModule.SwitchBlock.__Production0.__Action( _
               CType(stack.Peek(1), System.Collections.Generic.List(Of Statements.SwitchSection))))
   End Function

   ''' <summary>
   ''' A section is two adjacent values with no separator counted between them: its label list at
   ''' Peek(1) and its statement list at Peek(0).
   ''' </summary>
   Private Function ExecProduction286(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(2, stack, _
         CSharpModule.SwitchSection.__Production0.__Action( _
               CType(stack.Peek(1), System.Collections.Generic.List(Of IExpression)), _
               CType(stack.Peek(0), System.Collections.Generic.List(Of IStatement))))
   End Function

   ''' <summary>
   ''' Two label forms: three symbols with an expression at Peek(1) here, or two symbols carrying no
   ''' value in rule 288.
   ''' </summary>
   Private Function ExecProduction287(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(3, stack, _
         CSharpModule.SwitchLabel.__Production0.__Action( _
               CType(stack.Peek(1), IExpression)))
   End Function

   Private Function ExecProduction288(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(2, stack, _
         CSharpModule.SwitchLabel.__Production1.__Action())
   End Function

   ''' <summary>
   ''' Rules 289 and 290 have identical shapes, four symbols with the statement list at Peek(1);
   ''' they differ only in which Block action builds the result.
   ''' </summary>
   Private Function ExecProduction289(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(4, stack, _
         CSharpModule.Block.__Production0.__Action( _
               CType(stack.Peek(1), System.Collections.Generic.List(Of IStatement))))
   End Function

   Private Function ExecProduction290(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(4, stack, _
         CSharpModule.Block.__Production1.__Action( _
               CType(stack.Peek(1), System.Collections.Generic.List(Of IStatement))))
   End Function

   ''' <summary>
   ''' Three symbols: the leading one at Peek(2) is counted but not read, the type is at Peek(1) and
   ''' the declarator list at Peek(0).
   ''' </summary>
   Private Function ExecProduction291(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(3, stack, _
         CSharpModule.LocalConstantDeclaration.__Production0.__Action( _
               CType(stack.Peek(1), IScopeExpression), _
               CType(stack.Peek(0), System.Collections.Generic.List(Of TypeMembers.ConstantDeclarator))))
   End Function

   ''' <summary>
   ''' Same left-recursive list scheme as rules 274 and 275: one declarator starts the list, and
   ''' rule 293 joins the list at Peek(2) with the declarator at Peek(0).
   ''' </summary>
   Private Function ExecProduction292(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharpModule.ConstantDeclarators.__Production0.__Action( _
               CType(stack.Peek(0), TypeMembers.ConstantDeclarator)))
   End Function

   Private Function ExecProduction293(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(3, stack, _
         CSharpModule.ConstantDeclarators.__Production1.__Action( _
               CType(stack.Peek(2), System.Collections.Generic.List(Of TypeMembers.ConstantDeclarator)), _
               CType(stack.Peek(0), TypeMembers.ConstantDeclarator)))
   End Function

   ''' <summary>
   ''' A declarator pairs a name token at Peek(2) with its value expression at Peek(0); the symbol
   ''' between them is skipped.
   ''' </summary>
   Private Function ExecProduction294(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(3, stack, _
         CSharpModule.ConstantDeclarator.__Production0.__Action( _
               CType(stack.Peek(2), ParseTokenReference), _
               CType(stack.Peek(0), IExpression)))
   End Function

   ''' <summary>
   ''' Three parameter-list forms: fixed parameters only (295), fixed parameters then a parameter
   ''' array with a separator at Peek(1) (296), or a parameter array alone (297).
   ''' </summary>
   Private Function ExecProduction295(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharpModule.FormalParameterList.__Production0.__Action( _
               CType(stack.Peek(0), System.Collections.Generic.List(Of TypeMembers.FixedParameter))))
   End Function

   Private Function ExecProduction296(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(3, stack, _
         CSharpModule.FormalParameterList.__Production1.__Action( _
               CType(stack.Peek(2), System.Collections.Generic.List(Of TypeMembers.FixedParameter)), _
               CType(stack.Peek(0), TypeMembers.ParameterArray)))
   End Function

   Private Function ExecProduction297(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharpModule.FormalParameterList.__Production2.__Action( _
               CType(stack.Peek(0), TypeMembers.ParameterArray)))
   End Function

   ''' <summary>
   ''' Fixed parameters use the usual pair of rules: a single parameter starts the list, and rule
   ''' 299 extends it past a separator.
   ''' </summary>
   Private Function ExecProduction298(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharpModule.FixedParameters.__Production0.__Action( _
               CType(stack.Peek(0), TypeMembers.FixedParameter)))
   End Function

   Private Function ExecProduction299(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(3, stack, _
         CSharpModule.FixedParameters.__Production1.__Action( _
               CType(stack.Peek(2), System.Collections.Generic.List(Of TypeMembers.FixedParameter)), _
               CType(stack.Peek(0), TypeMembers.FixedParameter)))
   End Function

   ''' <summary>
   ''' Four symbols: attributes at Peek(3), array type at Peek(1), name token at Peek(0), with a
   ''' value-less symbol at Peek(2); the type must be a Types.ArrayTypeExpression, not just any
   ''' scope expression.
   ''' </summary>
   Private Function ExecProduction300(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(4, stack, _
         CSharpModule.ParameterArray.__Production0.__Action( _
               CType(stack.Peek(3), System.Collections.Generic.List(Of AttributeSection)), _
               CType(stack.Peek(1), Types.ArrayTypeExpression), _
               CType(stack.Peek(0), ParseTokenReference)))
   End Function

   ''' <summary>
   ''' Wraps the attribute-section list through the CSharp30Module action rather than a CSharpModule
   ''' one.
   ''' </summary>
   Private Function ExecProduction301(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharp30Module.Attributes.__Production0.__Action( _
               CType(stack.Peek(0), System.Collections.Generic.List(Of AttributeSection))))
   End Function

   ''' <summary>
   ''' Single-symbol pass-through handled by ExecDefault.
   ''' </summary>
   Private Function ExecProduction302(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         ExecDefault(302, stack, New String() {Nothing}))
   End Function

   ''' <summary>
   ''' Five symbols with the optional target at Peek(3) and the attribute list at Peek(2); Peek(0),
   ''' Peek(1) and Peek(4) hold nothing used here, and an absent target becomes an empty Nullable(Of
   ''' EAttributeTargets).
   ''' </summary>
   Private Function ExecProduction303(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(5, stack, _
         CSharpModule.AttributeSectionDef.__Production0.__Action( _
               CType(stack.Peek(3), System.Nullable(Of EAttributeTargets)), _
               CType(stack.Peek(2), System.Collections.Generic.List(Of AttributeBase))))
   End Function

   ''' <summary>
   ''' Two symbols; the target value at Peek(1) is cast to the non-nullable EAttributeTargets and
   ''' the trailing symbol is ignored.
   ''' </summary>
   Private Function ExecProduction304(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(2, stack, _
         CSharpModule.AttributeTarget.__Production0.__Action( _
               CType(stack.Peek(1), EAttributeTargets)))
   End Function

   ''' <summary>
   ''' Rules 305 through 311 are each one symbol long and each call a different AttributeTargetName
   ''' action with no arguments, so the target chosen comes entirely from which rule the parser
   ''' reduces.
   ''' </summary>
   Private Function ExecProduction305(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharpModule.AttributeTargetName.__Production0.__Action())
   End Function

   Private Function ExecProduction306(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharpModule.AttributeTargetName.__Production1.__Action())
   End Function

   Private Function ExecProduction307(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharpModule.AttributeTargetName.__Production2.__Action())
   End Function

   Private Function ExecProduction308(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharpModule.AttributeTargetName.__Production3.__Action())
   End Function

   Private Function ExecProduction309(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharpModule.AttributeTargetName.__Production4.__Action())
   End Function

   Private Function ExecProduction310(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharpModule.AttributeTargetName.__Production5.__Action())
   End Function

   Private Function ExecProduction311(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharpModule.AttributeTargetName.__Production6.__Action())
   End Function

   ''' <summary>
   ''' Four adjacent values, every symbol of the rule carrying one: attributes at Peek(3), optional
   ''' modifier at Peek(2), type at Peek(1), name at Peek(0).
   ''' </summary>
   Private Function ExecProduction312(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(4, stack, _
         CSharpModule.FixedParameter.__Production0.__Action( _
               CType(stack.Peek(3), System.Collections.Generic.List(Of AttributeSection)), _
               CType(stack.Peek(2), System.Nullable(Of VariableProperty)), _
               CType(stack.Peek(1), IScopeExpression), _
               CType(stack.Peek(0), ParseTokenReference)))
   End Function

   ''' <summary>
   ''' Two CSharp30Module modifier rules: 313 takes no value, while 314 passes on the
   ''' VariableProperty already on the stack.
   ''' </summary>
   Private Function ExecProduction313(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharp30Module.ParameterModifier.__Production0.__Action())
   End Function

   Private Function ExecProduction314(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharp30Module.ParameterModifier.__Production1.__Action( _
               CType(stack.Peek(0), VariableProperty)))
   End Function

   ''' <summary>
   ''' Two further modifier rules, backed by CSharpModule, that read no values.
   ''' </summary>
   Private Function ExecProduction315(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharpModule.ParameterModifier.__Production0.__Action())
   End Function

   Private Function ExecProduction316(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharpModule.ParameterModifier.__Production1.__Action())
   End Function

   ''' <summary>
   ''' Two symbols: the invoked expression at Peek(1) and its argument list at Peek(0), which must
   ''' be a List(Of IExpression) like the one rule 350 reads between its outer symbols.
   ''' </summary>
   Private Function ExecProduction317(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(2, stack, _
         CSharpModule.InvocationExpression.__Production0.__Action( _
               CType(stack.Peek(1), IExpression), _
               CType(stack.Peek(0), System.Collections.Generic.List(Of IExpression))))
   End Function

   ''' <summary>
   ''' Six-symbol creation with arguments and initializer: type at Peek(4), argument list at
   ''' Peek(2), initializer at Peek(0), and value-less symbols at Peek(1), Peek(3) and Peek(5).
   ''' </summary>
   Private Function ExecProduction318(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(6, stack, _
         CSharp30Module.ObjectDelegateCreationExpression.__Production0.__Action( _
               CType(stack.Peek(4), IScopeExpression), _
               CType(stack.Peek(2), System.Collections.Generic.List(Of IExpression)), _
               CType(stack.Peek(0), Expressions.AllocInitializer)))
   End Function

   ''' <summary>
   ''' Three-symbol creation with no argument list: type at Peek(1) and initializer at Peek(0).
   ''' </summary>
   Private Function ExecProduction319(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(3, stack, _
         CSharp30Module.ObjectDelegateCreationExpression.__Production1.__Action( _
               CType(stack.Peek(1), IScopeExpression), _
               CType(stack.Peek(0), Expressions.AllocInitializer)))
   End Function

   ''' <summary>
   ''' Single-symbol form that forwards an AllocExpression built by an earlier reduction.
   ''' </summary>
   Private Function ExecProduction320(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharp30Module.ObjectDelegateCreationExpression.__Production2.__Action( _
               CType(stack.Peek(0), Expressions.AllocExpression)))
   End Function

   ''' <summary>
   ''' Postfix increment and decrement both read the operand at Peek(1), beneath the operator symbol
   ''' at the top.
   ''' </summary>
   Private Function ExecProduction321(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(2, stack, _
         CSharpModule.PostIncrementExpression.__Production0.__Action( _
               CType(stack.Peek(1), IExpression)))
   End Function

   Private Function ExecProduction322(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(2, stack, _
         CSharpModule.PostDecrementExpression.__Production0.__Action( _
               CType(stack.Peek(1), IExpression)))
   End Function

   ''' <summary>
   ''' ArgumentList uses the same one-item start and list-plus-item extension as the other list
   ''' rules here.
   ''' </summary>
   Private Function ExecProduction323(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharpModule.ArgumentList.__Production0.__Action( _
               CType(stack.Peek(0), IExpression)))
   End Function

   Private Function ExecProduction324(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(3, stack, _
         CSharpModule.ArgumentList.__Production1.__Action( _
               CType(stack.Peek(2), System.Collections.Generic.List(Of IExpression)), _
               CType(stack.Peek(0), IExpression)))
   End Function

   ''' <summary>
   ''' The two initializer alternatives are told apart by element type: member initializers in 325,
   ''' element initializers in 326.
   ''' </summary>
   Private Function ExecProduction325(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharp30Module.ObjectOrCollectionInitializer.__Production0.__Action( _
               CType(stack.Peek(0), System.Collections.Generic.List(Of Expressions.MemberInitializer))))
   End Function

   Private Function ExecProduction326(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharp30Module.ObjectOrCollectionInitializer.__Production1.__Action( _
               CType(stack.Peek(0), System.Collections.Generic.List(Of Expressions.ElementInitializer))))
   End Function

   ''' <summary>
   ''' Creation rule from CSharpModule without an initializer: five symbols, type at Peek(3),
   ''' argument list at Peek(1).
   ''' </summary>
   Private Function ExecProduction327(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(5, stack, _
         CSharpModule.ObjectDelegateCreationExpression.__Production0.__Action( _
               CType(stack.Peek(3), IScopeExpression), _
               CType(stack.Peek(1), System.Collections.Generic.List(Of IExpression))))
   End Function

   ''' <summary>
   ''' Three object-initializer forms: the list sits at Peek(1) in the three-symbol rules 328 and
   ''' 330, and at Peek(2) in the four-symbol rule 329, which has one extra symbol after the list.
   ''' </summary>
   Private Function ExecProduction328(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(3, stack, _
         CSharp30Module.ObjectInitializer.__Production0.__Action( _
               CType(stack.Peek(1), System.Collections.Generic.List(Of Expressions.MemberInitializer))))
   End Function

   Private Function ExecProduction329(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(4, stack, _
         CSharp30Module.ObjectInitializer.__Production1.__Action( _
               CType(stack.Peek(2), System.Collections.Generic.List(Of Expressions.MemberInitializer))))
   End Function

   Private Function ExecProduction330(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(3, stack, _
         CSharp30Module.ObjectInitializer.__Production2.__Action( _
               CType(stack.Peek(1), System.Collections.Generic.List(Of Expressions.MemberInitializer))))
   End Function

   ''' <summary>
   ''' Collection initializers mirror the three object-initializer forms, with element initializers
   ''' in place of member initializers.
   ''' </summary>
   Private Function ExecProduction331(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(3, stack, _
         CSharp30Module.CollectionInitializer.__Production0.__Action( _
               CType(stack.Peek(1), System.Collections.Generic.List(Of Expressions.ElementInitializer))))
   End Function

   Private Function ExecProduction332(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(4, stack, _
         CSharp30Module.CollectionInitializer.__Production1.__Action( _
               CType(stack.Peek(2), System.Collections.Generic.List(Of Expressions.ElementInitializer))))
   End Function

   Private Function ExecProduction333(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(3, stack, _
         CSharp30Module.CollectionInitializer.__Production2.__Action( _
               CType(stack.Peek(1), System.Collections.Generic.List(Of Expressions.ElementInitializer))))
   End Function

   ''' <summary>
   ''' Single-symbol pass-through handled by ExecDefault.
   ''' </summary>
   Private Function ExecProduction334(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         ExecDefault(334, stack, New String() {Nothing}))
   End Function

   ''' <summary>
   ''' ListDef actions are generic, so the element is named twice: as the CSharp30Module rule type
   ''' given to ListDef and as the item type given to __Action.
   ''' </summary>
   Private Function ExecProduction335(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         ListDef(Of CSharp30Module.ElementInitializer).__Production0.__Action(Of Expressions.ElementInitializer)( _
               CType(stack.Peek(0), Expressions.ElementInitializer)))
   End Function

   ''' <summary>
   ''' Extends an element-initializer list at Peek(2) with the item at Peek(0), skipping the
   ''' separator.
   ''' </summary>
   Private Function ExecProduction336(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(3, stack, _
         ListDef(Of CSharp30Module.ElementInitializer).__Production1.__Action(Of Expressions.ElementInitializer)( _
               CType(stack.Peek(2), System.Collections.Generic.List(Of Expressions.ElementInitializer)), _
               CType(stack.Peek(0), Expressions.ElementInitializer)))
   End Function

   ''' <summary>
   ''' An element initializer is a single expression here, or in rule 338 an expression list at
   ''' Peek(1) inside three symbols.
   ''' </summary>
   Private Function ExecProduction337(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharp30Module.ElementInitializer.__Production0.__Action( _
               CType(stack.Peek(0), IExpression)))
   End Function

   Private Function ExecProduction338(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(3, stack, _
         CSharp30Module.ElementInitializer.__Production1.__Action( _
               CType(stack.Peek(1), System.Collections.Generic.List(Of IExpression))))
   End Function

   ''' <summary>
   ''' Generic expression list built with the same start-then-extend pair of rules.
   ''' </summary>
   Private Function ExecProduction339(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         ListDef(Of CSharp30Module.Expression).__Production0.__Action(Of IExpression)( _
               CType(stack.Peek(0), IExpression)))
   End Function

   Private Function ExecProduction340(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(3, stack, _
         ListDef(Of CSharp30Module.Expression).__Production1.__Action(Of IExpression)( _
               CType(stack.Peek(2), System.Collections.Generic.List(Of IExpression)), _
               CType(stack.Peek(0), IExpression)))
   End Function

   ''' <summary>
   ''' Single-symbol pass-through handled by ExecDefault.
   ''' </summary>
   Private Function ExecProduction341(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         ExecDefault(341, stack, New String() {Nothing}))
   End Function

   ''' <summary>
   ''' Member initializer list built with the same start-then-extend pair of rules.
   ''' </summary>
   Private Function ExecProduction342(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         ListDef(Of CSharp30Module.MemberInitializer).__Production0.__Action(Of Expressions.MemberInitializer)( _
               CType(stack.Peek(0), Expressions.MemberInitializer)))
   End Function

   Private Function ExecProduction343(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(3, stack, _
         ListDef(Of CSharp30Module.MemberInitializer).__Production1.__Action(Of Expressions.MemberInitializer)( _
               CType(stack.Peek(2), System.Collections.Generic.List(Of Expressions.MemberInitializer)), _
               CType(stack.Peek(0), Expressions.MemberInitializer)))
   End Function

   ''' <summary>
   ''' A member initializer is a name token at Peek(2) followed, past one skipped symbol, by either
   ''' a plain expression (344) or a nested AllocInitializer (345).
   ''' </summary>
   Private Function ExecProduction344(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(3, stack, _
         CSharp30Module.MemberInitializer.__Production0.__Action( _
               CType(stack.Peek(2), ParseTokenReference), _
               CType(stack.Peek(0), IExpression)))
   End Function

   Private Function ExecProduction345(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(3, stack, _
         CSharp30Module.MemberInitializer.__Production1.__Action( _
               CType(stack.Peek(2), ParseTokenReference), _
               CType(stack.Peek(0), Expressions.AllocInitializer)))
   End Function

   ''' <summary>
   ''' Single-symbol pass-through handled by ExecDefault.
   ''' </summary>
   Private Function ExecProduction346(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         ExecDefault(346, stack, New String() {Nothing}))
   End Function

   ''' <summary>
   ''' Two argument forms of two symbols each, reading the variable reference on top and skipping
   ''' the leading symbol; they call __Production1 and __Production2, and no rule in this region
   ''' calls Argument.__Production0.
   ''' </summary>
   Private Function ExecProduction347(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(2, stack, _
         CSharpModule.Argument.__Production1.__Action( _
               CType(stack.Peek(0), Expressions.VariableReference)))
   End Function

   Private Function ExecProduction348(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(2, stack, _
         CSharpModule.Argument.__Production2.__Action( _
               CType(stack.Peek(0), Expressions.VariableReference)))
   End Function

   ''' <summary>
   ''' Wraps a plain expression as a variable reference, the type that rules 347 and 348 then
   ''' require at Peek(0).
   ''' </summary>
   Private Function ExecProduction349(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharpModule.VariableReference.__Production0.__Action( _
               CType(stack.Peek(0), IExpression)))
   End Function

   ''' <summary>
   ''' Three symbols with the argument list at Peek(1).
   ''' </summary>
   Private Function ExecProduction350(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(3, stack, _
         CSharpModule.InvocationArguments.__Production0.__Action( _
               CType(stack.Peek(1), System.Collections.Generic.List(Of IExpression))))
   End Function

   ''' <summary>
   ''' Two boolean literal rules with no arguments; which value results depends only on which action
   ''' runs.
   ''' </summary>
   Private Function ExecProduction351(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharpModule.BooleanLiteral.__Production0.__Action())
   End Function

   Private Function ExecProduction352(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharpModule.BooleanLiteral.__Production1.__Action())
   End Function

   ''' <summary>
   ''' Two string literal rules, each passing the single token on the stack to its own action.
   ''' </summary>
   Private Function ExecProduction353(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharpModule.StringLiteral.__Production0.__Action( _
               CType(stack.Peek(0), ParseTokenReference)))
   End Function

   Private Function ExecProduction354(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharpModule.StringLiteral.__Production1.__Action( _
               CType(stack.Peek(0), ParseTokenReference)))
   End Function

   Private Function ExecProduction355(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharpModule.NullLiteral.__Production0.__Action())
   End Function

   ''' <summary>
   ''' Single-symbol pass-through handled by ExecDefault.
   ''' </summary>
   Private Function ExecProduction356(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         ExecDefault(356, stack, New String() {Nothing}))
   End Function

   ''' <summary>
   ''' Member declarator list built with the same start-then-extend pair of rules.
   ''' </summary>
   Private Function ExecProduction357(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         ListDef(Of CSharp30Module.MemberDeclarator).__Production0.__Action(Of Expressions.MemberDeclarator)( _
               CType(stack.Peek(0), Expressions.MemberDeclarator)))
   End Function

   Private Function ExecProduction358(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(3, stack, _
         ListDef(Of CSharp30Module.MemberDeclarator).__Production1.__Action(Of Expressions.MemberDeclarator)( _
               CType(stack.Peek(2), System.Collections.Generic.List(Of Expressions.MemberDeclarator)), _
               CType(stack.Peek(0), Expressions.MemberDeclarator)))
   End Function

   ''' <summary>
   ''' A member declarator comes from either a simple name (359) or a member access (360); each cast
   ''' demands that exact expression type on the stack.
   ''' </summary>
   Private Function ExecProduction359(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharp30Module.MemberDeclarator.__Production0.__Action( _
               CType(stack.Peek(0), Expressions.SimpleName)))
   End Function

   Private Function ExecProduction360(ByVal productionId As Integer, _
                                      ByVal stack As IStackState) As Object
      Return MyBase.SetSourceInfo(1, stack, _
         CSharp30Module.MemberDeclarator.__Production1.__Action( _
               CType(stack.Peek(0), Expressions.MemberAccess)))
   End Function
#End Region

End Class
End Namespace
