' Turns each grammar reduction into a syntax-tree node. Each ExecProduction method reads values
' from fixed depths of the parser's value stack and casts them to the parameter types of one
' __Action method in CSharp30Module, CSharpModule or a ListDef instantiation. The arguments always
' go in order of decreasing depth. The action's result and a symbol count go to
' ParserBase.SetSourceInfo, whose return value is the method's result. Productions without a
' dedicated action go through ExecDefault with their own number instead. The methods share no
' fields; they touch only the stack they are given, and DirectCast throws if a peeked slot holds
' an incompatible type.
#Region "Imports"
Imports Microsoft.Languages.Compiler
Imports Microsoft.Languages.Compiler.Parser
Imports Microsoft.Modeling
Imports Microsoft.Languages
Imports Microsoft.Languages.CSharp30Module
Imports Microsoft.Languages.CSharpModule
#End Region

Namespace Modeling.Languages
Partial Public Class CCSharp30Parser
    Inherits ParserBase

#Region "Parser Actions"
''' <summary>
''' Peek(0) is the top of the stack, so Peek(2) is two slots below it. The token at depth 2 and the
''' expression at depth 0 are passed to the MemberDeclarator action. The slot at depth 1 lies inside
''' the count of 3 but goes to no parameter.
''' </summary>
Private Function ExecProduction361(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharp30Module.MemberDeclarator.__Production2.__Action(DirectCast(stack.Peek(2), ParseTokenReference), DirectCast(stack.Peek(0), IExpression))
' Keep this count in step with the Peek depths: every method here passes a count at least one more
' than its deepest Peek index. Here that is 2 + 1 = 3, covering slots 0 through 2.
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

''' <summary>
''' This lambda form takes a parameter list as a Pair of a FixedParameter list and a Boolean at
''' depth 3, and a Block at depth 0. The count of 5 spans slots 0 to 4, so slots 4, 2 and 1 are
''' covered but not passed.
''' </summary>
Private Function ExecProduction362(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharp30Module.LambdaExpression.__Production0.__Action(DirectCast(stack.Peek(3), Microsoft.Modeling.Pair(Of List(Of TypeMembers.FixedParameter), Boolean)), DirectCast(stack.Peek(0), Statements.Block))
Return MyBase.SetSourceInfo(5, stack, last_)
End Function

Private Function ExecProduction363(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' This form differs from ExecProduction362 in its left operand. It has a single FixedParameter at
' depth 2 instead of a Pair-wrapped list, and it uses a shorter count of 3. Both forms feed a
' Statements.Block from depth 0 to LambdaExpression, each through its own production.
last_ = Microsoft.Languages.CSharp30Module.LambdaExpression.__Production1.__Action(DirectCast(stack.Peek(2), TypeMembers.FixedParameter), DirectCast(stack.Peek(0), Statements.Block))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction364(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' A query expression is built from exactly two stack values: the FromClause at depth 1 and the
' QueryBody at depth 0. Neither is optional in this production.
last_ = Microsoft.Languages.CSharp30Module.QueryExpression.__Production0.__Action(DirectCast(stack.Peek(1), Queries.FromClause), DirectCast(stack.Peek(0), Queries.QueryBody))
Return MyBase.SetSourceInfo(2, stack, last_)
End Function

Private Function ExecProduction365(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' A single expression is passed through the NonAssignmentExpression action, so the count is 1.
last_ = Microsoft.Languages.CSharpModule.NonAssignmentExpression.__Production0.__Action(DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction366(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' With no dedicated action, the production number 366 and a one-element string array holding
' Nothing go to ExecDefault. Its result still passes through SetSourceInfo with a count of 1, like
' every other single-symbol reduction here.
last_ = ExecDefault(366, stack, New String() {Nothing})
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction367(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' The three operands sit at depths 4, 2 and 0 of a five-slot reduction. The slots at depths 3 and
' 1 are spanned by the count but are not passed. Changing the count without moving these depths
' would misalign the source range.
last_ = Microsoft.Languages.CSharpModule.ConditionalExpression.__Production1.__Action(DirectCast(stack.Peek(4), IExpression), DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(5, stack, last_)
End Function

Private Function ExecProduction368(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' This two-operand ConditionalExpression form reads depths 2 and 0 with a count of 3, so it uses
' the same layout as the binary productions that follow.
last_ = Microsoft.Languages.CSharpModule.ConditionalExpression.__Production2.__Action(DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction369(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' This is the default handling for production 369, following the same pattern as
' ExecProduction366.
last_ = ExecDefault(369, stack, New String() {Nothing})
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction370(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' RelationalExpression productions 1 to 13 all read the left operand at depth 2 and the right at
' depth 0, with a count of 3. They differ only in which production's action builds the node.
last_ = Microsoft.Languages.CSharpModule.RelationalExpression.__Production1.__Action(DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction371(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.RelationalExpression.__Production2.__Action(DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction372(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.RelationalExpression.__Production3.__Action(DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction373(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.RelationalExpression.__Production4.__Action(DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction374(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' Unlike the other relational forms, the right operand here is cast to IScopeExpression. If that
' slot holds an expression that does not implement it, DirectCast throws.
last_ = Microsoft.Languages.CSharpModule.RelationalExpression.__Production5.__Action(DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IScopeExpression))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction375(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' This is the second relational form whose right-hand slot must be an IScopeExpression. It has the
' same depths and count as ExecProduction374.
last_ = Microsoft.Languages.CSharpModule.RelationalExpression.__Production6.__Action(DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IScopeExpression))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction376(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.RelationalExpression.__Production7.__Action(DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction377(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.RelationalExpression.__Production8.__Action(DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction378(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.RelationalExpression.__Production9.__Action(DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction379(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.RelationalExpression.__Production10.__Action(DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction380(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.RelationalExpression.__Production11.__Action(DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction381(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.RelationalExpression.__Production12.__Action(DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction382(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.RelationalExpression.__Production13.__Action(DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction383(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' This is the default handling for production 383, with a single-symbol count.
last_ = ExecDefault(383, stack, New String() {Nothing})
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction384(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' The left and right operands are at depths 2 and 0, and the single slot between them is not
' passed.
last_ = Microsoft.Languages.CSharpModule.ShiftExpression.__Production1.__Action(DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction385(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' This ShiftExpression form spans four slots. The operands are at depths 3 and 0, and the two
' slots between them, at depths 2 and 1, are covered by the count of 4 but not passed.
last_ = Microsoft.Languages.CSharpModule.ShiftExpression.__Production2.__Action(DirectCast(stack.Peek(3), IExpression), DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(4, stack, last_)
End Function

Private Function ExecProduction386(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' This is the default handling for production 386.
last_ = ExecDefault(386, stack, New String() {Nothing})
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction387(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' ArithmeticExpression productions 1 to 5 share one shape: the left operand is at depth 2, the
' right at depth 0, and the count is 3.
last_ = Microsoft.Languages.CSharpModule.ArithmeticExpression.__Production1.__Action(DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction388(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.ArithmeticExpression.__Production2.__Action(DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction389(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.ArithmeticExpression.__Production3.__Action(DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction390(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.ArithmeticExpression.__Production4.__Action(DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction391(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.ArithmeticExpression.__Production5.__Action(DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction392(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' The FromClause takes an IScopeExpression at depth 3, an identifier token at depth 2 and an
' expression at depth 0. Its count of 5 leaves depths 4 and 1 unpassed.
last_ = Microsoft.Languages.CSharp30Module.FromClause.__Production0.__Action(DirectCast(stack.Peek(3), IScopeExpression), DirectCast(stack.Peek(2), ParseTokenReference), DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(5, stack, last_)
End Function

Private Function ExecProduction393(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' The body's clause list is at depth 2, the SelectClause at depth 1 and the IntoClause at depth 0.
' ExecProduction394 has the same layout with a GroupClause at depth 1, so the two productions
' differ only by that cast.
last_ = Microsoft.Languages.CSharp30Module.QueryBody.__Production0.__Action(DirectCast(stack.Peek(2), List(Of Queries.IQueryBodyClause)), DirectCast(stack.Peek(1), Queries.SelectClause), DirectCast(stack.Peek(0), Queries.IntoClause))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction394(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' This is the group-ending counterpart of ExecProduction393. A SelectClause found at depth 1 would
' fail this cast.
last_ = Microsoft.Languages.CSharp30Module.QueryBody.__Production1.__Action(DirectCast(stack.Peek(2), List(Of Queries.IQueryBodyClause)), DirectCast(stack.Peek(1), Queries.GroupClause), DirectCast(stack.Peek(0), Queries.IntoClause))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction395(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' The clause list is built up left-recursively: the list already on the stack at depth 1 and the
' next clause at depth 0 go to the action. ExecProduction396 is the form that starts from a lone
' clause with no list beneath it.
last_ = Microsoft.Languages.CSharp30Module.QueryBodyClauses.__Production0.__Action(DirectCast(stack.Peek(1), List(Of Queries.IQueryBodyClause)), DirectCast(stack.Peek(0), Queries.IQueryBodyClause))
Return MyBase.SetSourceInfo(2, stack, last_)
End Function

Private Function ExecProduction396(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' This form starts the body-clause sequence from one IQueryBodyClause at the top of the stack.
last_ = Microsoft.Languages.CSharp30Module.QueryBodyClauses.__Production1.__Action(DirectCast(stack.Peek(0), Queries.IQueryBodyClause))
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction397(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' Only the expression at depth 0 is passed. The count of 2 also covers the slot just below it.
last_ = Microsoft.Languages.CSharp30Module.SelectClause.__Production0.__Action(DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(2, stack, last_)
End Function

Private Function ExecProduction398(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' The token at depth 1 and a whole QueryBody at depth 0 form the IntoClause. Because QueryBody
' takes an IntoClause at depth 0, the two rules nest: a body can end in an into clause that holds
' another body.
last_ = Microsoft.Languages.CSharp30Module.IntoClause.__Production0.__Action(DirectCast(stack.Peek(1), ParseTokenReference), DirectCast(stack.Peek(0), Queries.QueryBody))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction399(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' The two expressions are at depths 2 and 0 of a four-slot reduction, so depths 3 and 1 are
' spanned but not passed.
last_ = Microsoft.Languages.CSharp30Module.GroupClause.__Production0.__Action(DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(4, stack, last_)
End Function

''' <summary>
''' Productions 400 through 405 are all handled by default. Each passes its own number to
''' ExecDefault and then reports a count of 1.
''' </summary>
Private Function ExecProduction400(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = ExecDefault(400, stack, New String() {Nothing})
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction401(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = ExecDefault(401, stack, New String() {Nothing})
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction402(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = ExecDefault(402, stack, New String() {Nothing})
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction403(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = ExecDefault(403, stack, New String() {Nothing})
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction404(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = ExecDefault(404, stack, New String() {Nothing})
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction405(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = ExecDefault(405, stack, New String() {Nothing})
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction406(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' The LetClause receives the token at depth 2 and the expression at depth 0. Its count of 4 also
' covers depths 3 and 1.
last_ = Microsoft.Languages.CSharp30Module.LetClause.__Production0.__Action(DirectCast(stack.Peek(2), ParseTokenReference), DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(4, stack, last_)
End Function

Private Function ExecProduction407(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' The WhereClause receives only its expression at depth 0, within a two-slot reduction.
last_ = Microsoft.Languages.CSharp30Module.WhereClause.__Production0.__Action(DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(2, stack, last_)
End Function

Private Function ExecProduction408(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' The JoinClause spans nine slots. It passes the IScopeExpression at depth 7, the token at depth 6
' and expressions at depths 4, 2 and 0. Depths 8, 5, 3 and 1 are covered by the count of 9 but not
' passed.
last_ = Microsoft.Languages.CSharp30Module.JoinClause.__Production0.__Action(DirectCast(stack.Peek(7), IScopeExpression), DirectCast(stack.Peek(6), ParseTokenReference), DirectCast(stack.Peek(4), IExpression), DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(9, stack, last_)
End Function

Private Function ExecProduction409(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' JoinIntoClause repeats the JoinClause layout shifted down by two, so 7, 6, 4, 2 and 0 become 9,
' 8, 6, 4 and 2. It adds a trailing token at depth 0, and its count grows from 9 to 11.
last_ = Microsoft.Languages.CSharp30Module.JoinIntoClause.__Production0.__Action(DirectCast(stack.Peek(9), IScopeExpression), DirectCast(stack.Peek(8), ParseTokenReference), DirectCast(stack.Peek(6), IExpression), DirectCast(stack.Peek(4), IExpression), DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), ParseTokenReference))
Return MyBase.SetSourceInfo(11, stack, last_)
End Function

Private Function ExecProduction410(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' The whole ordering list at depth 0 becomes the OrderByClause, and the count of 2 includes the
' slot beneath it.
last_ = Microsoft.Languages.CSharp30Module.OrderByClause.__Production0.__Action(DirectCast(stack.Peek(0), List(Of Queries.Ordering)))
Return MyBase.SetSourceInfo(2, stack, last_)
End Function

Private Function ExecProduction411(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' The ListDef type argument names the grammar element, CSharp30Module.Ordering, while the generic
' method argument, Queries.Ordering, is the element type the list holds. This form starts a list
' from one ordering.
last_ = Microsoft.Languages.ListDef(Of Microsoft.Languages.CSharp30Module.Ordering).__Production0.__Action(Of Queries.Ordering)(DirectCast(stack.Peek(0), Queries.Ordering))
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction412(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' This form extends the list: the list at depth 2 and the next ordering at depth 0 are passed, and
' the separating slot at depth 1 is not.
last_ = Microsoft.Languages.ListDef(Of Microsoft.Languages.CSharp30Module.Ordering).__Production1.__Action(Of Queries.Ordering)(DirectCast(stack.Peek(2), List(Of Queries.Ordering)), DirectCast(stack.Peek(0), Queries.Ordering))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction413(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' This ordering form has just an expression on top of the stack, with a count of 1.
last_ = Microsoft.Languages.CSharp30Module.Ordering.__Production0.__Action(DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction414(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' The expression is at depth 1, so one slot above it, at depth 0, belongs to the reduction but is
' not passed. ExecProduction415 has the same layout and differs only in the production whose
' action runs.
last_ = Microsoft.Languages.CSharp30Module.Ordering.__Production1.__Action(DirectCast(stack.Peek(1), IExpression))
Return MyBase.SetSourceInfo(2, stack, last_)
End Function

Private Function ExecProduction415(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharp30Module.Ordering.__Production2.__Action(DirectCast(stack.Peek(1), IExpression))
Return MyBase.SetSourceInfo(2, stack, last_)
End Function

Private Function ExecProduction416(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' LambdaParameterList productions 0 and 1 both take a FixedParameter list at depth 0. The lists
' come from the implicitly typed (423, 424) and explicitly typed (425, 426) ListDef builders.
last_ = Microsoft.Languages.CSharp30Module.LambdaParameterList.__Production0.__Action(DirectCast(stack.Peek(0), List(Of TypeMembers.FixedParameter)))
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction417(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharp30Module.LambdaParameterList.__Production1.__Action(DirectCast(stack.Peek(0), List(Of TypeMembers.FixedParameter)))
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction418(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharp30Module.LambdaExpressionBody.__Production0.__Action(DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction419(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharp30Module.LambdaExpressionBody.__Production1.__Action(DirectCast(stack.Peek(0), Statements.Block))
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction420(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' A single identifier token becomes an implicitly typed lambda parameter.
last_ = Microsoft.Languages.CSharp30Module.ImplicitlyTypedLambdaParameter.__Production0.__Action(DirectCast(stack.Peek(0), ParseTokenReference))
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction421(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' Productions 421 and 422 use the default handling with a count of 1.
last_ = ExecDefault(421, stack, New String() {Nothing})
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction422(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = ExecDefault(422, stack, New String() {Nothing})
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction423(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' This starts a list of implicitly typed lambda parameters from one FixedParameter.
last_ = Microsoft.Languages.ListDef(Of Microsoft.Languages.CSharp30Module.ImplicitlyTypedLambdaParameter).__Production0.__Action(Of TypeMembers.FixedParameter)(DirectCast(stack.Peek(0), TypeMembers.FixedParameter))
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction424(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' This appends to the implicitly typed parameter list: the list at depth 2 and the new parameter
' at depth 0, skipping the separator slot at depth 1.
last_ = Microsoft.Languages.ListDef(Of Microsoft.Languages.CSharp30Module.ImplicitlyTypedLambdaParameter).__Production1.__Action(Of TypeMembers.FixedParameter)(DirectCast(stack.Peek(2), List(Of TypeMembers.FixedParameter)), DirectCast(stack.Peek(0), TypeMembers.FixedParameter))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction425(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' These are the explicitly typed counterparts of 423 and 424. A separate ListDef type argument
' keeps the two grammar lists apart, although both hold FixedParameter.
last_ = Microsoft.Languages.ListDef(Of Microsoft.Languages.CSharp30Module.ExplicitlyTypedLambdaParameter).__Production0.__Action(Of TypeMembers.FixedParameter)(DirectCast(stack.Peek(0), TypeMembers.FixedParameter))
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction426(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.ListDef(Of Microsoft.Languages.CSharp30Module.ExplicitlyTypedLambdaParameter).__Production1.__Action(Of TypeMembers.FixedParameter)(DirectCast(stack.Peek(2), List(Of TypeMembers.FixedParameter)), DirectCast(stack.Peek(0), TypeMembers.FixedParameter))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction427(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' The optional property at depth 2 is cast to Nullable(Of VariableProperty). If that slot holds
' Nothing, the cast yields a Nullable with no value rather than throwing. The type is at depth 1
' and the name token at depth 0.
last_ = Microsoft.Languages.CSharp30Module.ExplicitlyTypedLambdaParameter.__Production0.__Action(DirectCast(stack.Peek(2), System.Nullable(Of VariableProperty)), DirectCast(stack.Peek(1), IScopeExpression), DirectCast(stack.Peek(0), ParseTokenReference))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction428(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' A positional argument wraps the single expression on top of the stack.
last_ = Microsoft.Languages.CSharpModule.PositionalArgument.__Production0.__Action(DirectCast(stack.Peek(0), IExpression))
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction429(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' ScopeType has three forms: a single token, two tokens at depths 2 and 0, and an existing
' IScopeExpression at depth 2 followed by a token at depth 0.
last_ = Microsoft.Languages.CSharpModule.ScopeType.__Production0.__Action(DirectCast(stack.Peek(0), ParseTokenReference))
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction430(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.ScopeType.__Production1.__Action(DirectCast(stack.Peek(2), ParseTokenReference), DirectCast(stack.Peek(0), ParseTokenReference))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction431(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' The left side of this form is an IScopeExpression that is already built, not a token. This lets
' one more trailing token be added to an earlier result.
last_ = Microsoft.Languages.CSharpModule.ScopeType.__Production2.__Action(DirectCast(stack.Peek(2), IScopeExpression), DirectCast(stack.Peek(0), ParseTokenReference))
Return MyBase.SetSourceInfo(3, stack, last_)
End Function

Private Function ExecProduction432(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' This is the default handling for production 432.
last_ = ExecDefault(432, stack, New String() {Nothing})
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction433(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' The GlobalAttributeTarget actions take no arguments, so the node depends only on which
' production, 0 or 1, is reduced.
last_ = Microsoft.Languages.CSharpModule.[GlobalAttributeTarget].__Production0.__Action()
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction434(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.[GlobalAttributeTarget].__Production1.__Action()
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction435(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' ClassDeclaration's long form spans ten slots. It reads depths 9, 8, 7, 5, 4, 3, 2 and 1, leaving
' 6 and 0 unpassed. Depth 7 is cast to Nullable(Of ParseTokenReference), so Nothing there arrives
' as an empty value.
last_ = Microsoft.Languages.CSharpModule.ClassDeclaration.__Production0.__Action(DirectCast(stack.Peek(9), List(Of AttributeSection)), DirectCast(stack.Peek(8), List(Of MemberModifierCode)), DirectCast(stack.Peek(7), System.Nullable(Of ParseTokenReference)), DirectCast(stack.Peek(5), ParseTokenReference), DirectCast(stack.Peek(4), List(Of Types.TypeParameter)), DirectCast(stack.Peek(3), List(Of IScopeExpression)), DirectCast(stack.Peek(2), List(Of Types.TypeParameterConstraint)), DirectCast(stack.Peek(1), List(Of IMemberDeclaration)))
Return MyBase.SetSourceInfo(10, stack, last_)
End Function

Private Function ExecProduction436(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' The short class form keeps the first three kinds of argument but shifts them down by four (9, 8,
' 7 become 5, 4, 3). The name token moves from 5 to 1, and the count drops to 6.
last_ = Microsoft.Languages.CSharpModule.ClassDeclaration.__Production1.__Action(DirectCast(stack.Peek(5), List(Of AttributeSection)), DirectCast(stack.Peek(4), List(Of MemberModifierCode)), DirectCast(stack.Peek(3), System.Nullable(Of ParseTokenReference)), DirectCast(stack.Peek(1), ParseTokenReference))
Return MyBase.SetSourceInfo(6, stack, last_)
End Function

Private Function ExecProduction437(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' StructDeclaration uses exactly the depth layout and count of the long ClassDeclaration form.
last_ = Microsoft.Languages.CSharpModule.StructDeclaration.__Production0.__Action(DirectCast(stack.Peek(9), List(Of AttributeSection)), DirectCast(stack.Peek(8), List(Of MemberModifierCode)), DirectCast(stack.Peek(7), System.Nullable(Of ParseTokenReference)), DirectCast(stack.Peek(5), ParseTokenReference), DirectCast(stack.Peek(4), List(Of Types.TypeParameter)), DirectCast(stack.Peek(3), List(Of IScopeExpression)), DirectCast(stack.Peek(2), List(Of Types.TypeParameterConstraint)), DirectCast(stack.Peek(1), List(Of IMemberDeclaration)))
Return MyBase.SetSourceInfo(10, stack, last_)
End Function

Private Function ExecProduction438(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' InterfaceDeclaration matches that layout too. The only difference is that the member list at
' depth 1 must be a List(Of TypeMembers.IInterfaceMemberDecl) instead of IMemberDeclaration.
last_ = Microsoft.Languages.CSharpModule.InterfaceDeclaration.__Production0.__Action(DirectCast(stack.Peek(9), List(Of AttributeSection)), DirectCast(stack.Peek(8), List(Of MemberModifierCode)), DirectCast(stack.Peek(7), System.Nullable(Of ParseTokenReference)), DirectCast(stack.Peek(5), ParseTokenReference), DirectCast(stack.Peek(4), List(Of Types.TypeParameter)), DirectCast(stack.Peek(3), List(Of IScopeExpression)), DirectCast(stack.Peek(2), List(Of Types.TypeParameterConstraint)), DirectCast(stack.Peek(1), List(Of TypeMembers.IInterfaceMemberDecl)))
Return MyBase.SetSourceInfo(10, stack, last_)
End Function

Private Function ExecProduction439(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' The delegate reduction spans eleven slots. It passes depths 10, 9, 7, 6, 5, 3 and 1, while
' depths 8, 4, 2 and 0 are covered by the count but not passed. It has no Nullable slot, unlike
' the class, struct and interface forms.
last_ = Microsoft.Languages.CSharpModule.DelegateDeclaration.__Production0.__Action(DirectCast(stack.Peek(10), List(Of AttributeSection)), DirectCast(stack.Peek(9), List(Of MemberModifierCode)), DirectCast(stack.Peek(7), IScopeExpression), DirectCast(stack.Peek(6), ParseTokenReference), DirectCast(stack.Peek(5), List(Of Types.TypeParameter)), DirectCast(stack.Peek(3), TypeMembers.SignatureDeclaration), DirectCast(stack.Peek(1), List(Of Types.TypeParameterConstraint)))
Return MyBase.SetSourceInfo(11, stack, last_)
End Function

Private Function ExecProduction440(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' EnumDeclaration passes depths 6, 5, 3, 2 and 1 out of seven slots. The IScopeExpression at depth
' 2 and the member list at depth 1 are the last two values passed.
last_ = Microsoft.Languages.CSharpModule.EnumDeclaration.__Production0.__Action(DirectCast(stack.Peek(6), List(Of AttributeSection)), DirectCast(stack.Peek(5), List(Of MemberModifierCode)), DirectCast(stack.Peek(3), ParseTokenReference), DirectCast(stack.Peek(2), IScopeExpression), DirectCast(stack.Peek(1), List(Of TypeMembers.EnumMemberDeclaration)))
Return MyBase.SetSourceInfo(7, stack, last_)
End Function

Private Function ExecProduction441(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' MemberModifier productions 0 through 16 (methods 441 to 457) take no arguments and differ only
' in which production's action runs. Each has a count of 1.
last_ = Microsoft.Languages.CSharpModule.[MemberModifier].__Production0.__Action()
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction442(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.[MemberModifier].__Production1.__Action()
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction443(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.[MemberModifier].__Production2.__Action()
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction444(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.[MemberModifier].__Production3.__Action()
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction445(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.[MemberModifier].__Production4.__Action()
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction446(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.[MemberModifier].__Production5.__Action()
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction447(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.[MemberModifier].__Production6.__Action()
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction448(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.[MemberModifier].__Production7.__Action()
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction449(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.[MemberModifier].__Production8.__Action()
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction450(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.[MemberModifier].__Production9.__Action()
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction451(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.[MemberModifier].__Production10.__Action()
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction452(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.[MemberModifier].__Production11.__Action()
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction453(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.[MemberModifier].__Production12.__Action()
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction454(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.[MemberModifier].__Production13.__Action()
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction455(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.[MemberModifier].__Production14.__Action()
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction456(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.[MemberModifier].__Production15.__Action()
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction457(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
last_ = Microsoft.Languages.CSharpModule.[MemberModifier].__Production16.__Action()
Return MyBase.SetSourceInfo(1, stack, last_)
End Function

Private Function ExecProduction458(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' The EnumBase action receives the IScopeExpression at depth 0, within a two-slot reduction.
last_ = Microsoft.Languages.CSharpModule.EnumBase.__Production0.__Action(DirectCast(stack.Peek(0), IScopeExpression))
Return MyBase.SetSourceInfo(2, stack, last_)
End Function

Private Function ExecProduction459(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' The member list sits at depth 2 of a four-slot EnumBody reduction, so depths 3, 1 and 0 are
' covered but not passed.
last_ = Microsoft.Languages.CSharpModule.EnumBody.__Production0.__Action(DirectCast(stack.Peek(2), List(Of TypeMembers.EnumMemberDeclaration)))
Return MyBase.SetSourceInfo(4, stack, last_)
End Function

Private Function ExecProduction460(ByVal productionId As Integer, ByVal stack As IStackState) As Object
Dim last_ As Object
' This form builds the enum member sequence from a single EnumMemberDeclaration on top of the
' stack.
last_ = Microsoft.Languages.CSharpModule.EnumMemberDeclarations.__Production0.__Action(DirectCast(stack.Peek(0), TypeMembers.EnumMemberDeclaration))
Return MyBase.SetSourceInfo(1, stack, last_)
End Function
#End Region

End Class
End Namespace
