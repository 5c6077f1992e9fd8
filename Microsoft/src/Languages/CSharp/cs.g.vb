Imports Microsoft.Modeling.Languages
Imports Microsoft.Modeling.Languages.Expressions
Imports Microsoft.Modeling.Languages.Statements
Imports Microsoft.Modeling.Languages.Types
Imports Microsoft.Modeling.Languages.TypeMembers

Namespace Languages.CSharp


Partial Public Class CCSharp20Parser
	Inherits ParserBase

#Region " Parser actions "

	 Private Function ExecProduction215(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, ExecDefault(215, stack, New String() {Nothing}))
					End Function

	 Private Function ExecProduction216(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, ExecDefault(216, stack, New String() {Nothing}))
					End Function

	 Private Function ExecProduction217(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, ExecDefault(217, stack, New String() {Nothing}))
					End Function

	 Private Function ExecProduction218(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, ExecDefault(218, stack, New String() {Nothing}))
					End Function

	 Private Function ExecProduction219(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(3, stack, CSharpModule.TryStatement.__Production0.__Action(DirectCast(stack.Peek(1), Statements.Block), DirectCast(stack.Peek(0), Statements.CatchClauses)))
					End Function

	 Private Function ExecProduction220(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(3, stack, CSharpModule.TryStatement.__Production1.__Action(DirectCast(stack.Peek(1), Statements.Block), DirectCast(stack.Peek(0), Statements.FinallyClause)))
					End Function

	 Private Function ExecProduction221(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(4, stack, CSharpModule.TryStatement.__Production2.__Action(DirectCast(stack.Peek(2), Statements.Block), DirectCast(stack.Peek(1), Statements.CatchClauses), DirectCast(stack.Peek(0), Statements.FinallyClause)))
					End Function

	 Private Function ExecProduction222(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(2, stack, CSharpModule.OverflowControlStatement.__Production0.__Action(DirectCast(stack.Peek(0), Statements.Block)))
					End Function

	 Private Function ExecProduction223(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(2, stack, CSharpModule.OverflowControlStatement.__Production1.__Action(DirectCast(stack.Peek(0), Statements.Block)))
					End Function

	 Private Function ExecProduction224(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(5, stack, CSharpModule.LockStatement.__Production0.__Action(DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IStatement)))
					End Function

	 Private Function ExecProduction225(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(5, stack, CSharpModule.UsingStatement.__Production0.__Action(DirectCast(stack.Peek(2), IAst), DirectCast(stack.Peek(0), IStatement)))
					End Function

	 Private Function ExecProduction226(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(8, stack, CSharpModule.FixedStatement.__Production0.__Action(DirectCast(stack.Peek(5), UnmanagedPointerTypeExpression), DirectCast(stack.Peek(4), ParseTokenReference), DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IStatement)))
					End Function

	 Private Function ExecProduction227(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(4, stack, CSharpModule.InterleaveStatement.__Production0.__Action(DirectCast(stack.Peek(1), List(Of IStatement))))
					End Function

	 Private Function ExecProduction228(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(8, stack, CSharpModule.InterleaveStatement.__Production1.__Action(DirectCast(stack.Peek(5), IScopeExpression), DirectCast(stack.Peek(4), ParseTokenReference), DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IStatement)))
					End Function

	 Private Function ExecProduction229(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, ExecDefault(229, stack, New String() {Nothing}))
					End Function

	 Private Function ExecProduction230(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, ExecDefault(230, stack, New String() {Nothing}))
					End Function

	 Private Function ExecProduction231(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, ExecDefault(231, stack, New String() {Nothing}))
					End Function

	 Private Function ExecProduction232(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(2, stack, CSharpModule.LocalVariableDeclaration.__Production0.__Action(DirectCast(stack.Peek(1), IScopeExpression), DirectCast(stack.Peek(0), List(Of Statements.LocalVariableDeclarator))))
					End Function

	 Private Function ExecProduction233(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, CSharpModule.LocalVariableDeclarators.__Production0.__Action(DirectCast(stack.Peek(0), Statements.LocalVariableDeclarator)))
					End Function

	 Private Function ExecProduction234(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(3, stack, CSharpModule.LocalVariableDeclarators.__Production1.__Action(DirectCast(stack.Peek(2), List(Of Statements.LocalVariableDeclarator)), DirectCast(stack.Peek(0), Statements.LocalVariableDeclarator)))
					End Function

	 Private Function ExecProduction235(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, CSharpModule.LocalVariableDeclarator.__Production0.__Action(DirectCast(stack.Peek(0), ParseTokenReference)))
					End Function

	 Private Function ExecProduction236(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(3, stack, CSharpModule.LocalVariableDeclarator.__Production1.__Action(DirectCast(stack.Peek(2), ParseTokenReference), DirectCast(stack.Peek(0), IExpression)))
					End Function

	 Private Function ExecProduction237(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, ExecDefault(237, stack, New String() {Nothing}))
					End Function

	 Private Function ExecProduction238(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, ExecDefault(238, stack, New String() {Nothing}))
					End Function

	 Private Function ExecProduction239(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, CSharpModule.CatchClauses.__Production0.__Action(DirectCast(stack.Peek(0), List(Of Statements.CatchClause))))
					End Function

	 Private Function ExecProduction240(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(2, stack, CSharpModule.CatchClauses.__Production1.__Action(DirectCast(stack.Peek(1), List(Of Statements.CatchClause)), DirectCast(stack.Peek(0), Statements.CatchClause)))
					End Function

	 Private Function ExecProduction241(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(2, stack, CSharpModule.FinallyClause.__Production0.__Action(DirectCast(stack.Peek(0), Statements.Block)))
					End Function

	 Private Function ExecProduction242(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(6, stack, CSharpModule.SpecificCatchClause.__Production0.__Action(DirectCast(stack.Peek(3), IScopeExpression), DirectCast(stack.Peek(2), Nullable(Of ParseTokenReference)), DirectCast(stack.Peek(0), Statements.Block)))
					End Function

	 Private Function ExecProduction243(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(2, stack, CSharpModule.GeneralCatchClause.__Production0.__Action(DirectCast(stack.Peek(0), Statements.Block)))
					End Function

	 Private Function ExecProduction244(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, ExecDefault(244, stack, New String() {Nothing}))
					End Function

	 Private Function ExecProduction245(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, ExecDefault(245, stack, New String() {Nothing}))
					End Function

	 Private Function ExecProduction246(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(2, stack, CSharpModule.BreakStatement.__Production0.__Action())
					End Function

	 Private Function ExecProduction247(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(2, stack, CSharpModule.ContinueStatement.__Production0.__Action())
					End Function

	 Private Function ExecProduction248(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(3, stack, CSharpModule.GotoStatement.__Production0.__Action(DirectCast(stack.Peek(1), ParseTokenReference)))
					End Function

	 Private Function ExecProduction249(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(4, stack, CSharpModule.GotoStatement.__Production1.__Action(DirectCast(stack.Peek(1), IExpression)))
					End Function

	 Private Function ExecProduction250(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(3, stack, CSharpModule.GotoStatement.__Production2.__Action())
					End Function

	 Private Function ExecProduction251(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(4, stack, CSharpModule.YieldReturnStatement.__Production0.__Action(DirectCast(stack.Peek(1), IExpression)))
					End Function

	 Private Function ExecProduction252(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(3, stack, CSharpModule.YieldBreakStatement.__Production0.__Action())
					End Function

	 Private Function ExecProduction253(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(3, stack, CSharpModule.ReturnStatement.__Production0.__Action(DirectCast(stack.Peek(1), IExpression)))
					End Function

	 Private Function ExecProduction254(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(3, stack, CSharpModule.ThrowStatement.__Production0.__Action(DirectCast(stack.Peek(1), IExpression)))
					End Function

	 Private Function ExecProduction255(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, ExecDefault(255, stack, New String() {Nothing}))
					End Function

	 Private Function ExecProduction256(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(5, stack, CSharpModule.WhileStatement.__Production0.__Action(DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IStatement)))
					End Function

	 Private Function ExecProduction257(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(6, stack, CSharpModule.DoStatement.__Production0.__Action(DirectCast(stack.Peek(4), IStatement), DirectCast(stack.Peek(1), IExpression)))
					End Function

	 Private Function ExecProduction258(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(9, stack, CSharpModule.ForStatement.__Production0.__Action(stack.Peek(6), DirectCast(stack.Peek(4), IExpression), DirectCast(stack.Peek(2), List(Of IExpression)), DirectCast(stack.Peek(0), IStatement)))
					End Function

	 Private Function ExecProduction259(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(5, stack, CSharpModule.ForStatement.__Production1.__Action(stack.Peek(2)))
					End Function

	 Private Function ExecProduction260(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(8, stack, CSharpModule.ForeachStatement.__Production0.__Action(DirectCast(stack.Peek(5), IScopeExpression), DirectCast(stack.Peek(4), ParseTokenReference), DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IStatement)))
					End Function

	 Private Function ExecProduction261(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, ExecDefault(261, stack, New String() {Nothing}))
					End Function

	 Private Function ExecProduction262(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, ExecDefault(262, stack, New String() {Nothing}))
					End Function

	 Private Function ExecProduction263(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, ExecDefault(263, stack, New String() {Nothing}))
					End Function

	 Private Function ExecProduction264(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, ExecDefault(264, stack, New String() {Nothing}))
					End Function

	 Private Function ExecProduction265(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, CSharpModule.StatementExpressionList.__Production0.__Action(DirectCast(stack.Peek(0), IExpression)))
					End Function

	 Private Function ExecProduction266(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(3, stack, CSharpModule.StatementExpressionList.__Production1.__Action(DirectCast(stack.Peek(2), List(Of IExpression)), DirectCast(stack.Peek(0), IExpression)))
					End Function

	 Private Function ExecProduction267(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, CSharpModule.StatementExpression.__Production0.__Action(DirectCast(stack.Peek(0), IExpression)))
					End Function

	 Private Function ExecProduction268(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, CSharpModule.StatementExpression.__Production1.__Action(DirectCast(stack.Peek(0), IExpression)))
					End Function

	 Private Function ExecProduction269(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, CSharpModule.StatementExpression.__Production2.__Action(DirectCast(stack.Peek(0), Assignment)))
					End Function

	 Private Function ExecProduction270(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, ExecDefault(270, stack, New String() {Nothing}))
					End Function

	 Private Function ExecProduction271(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, ExecDefault(271, stack, New String() {Nothing}))
					End Function

	 Private Function ExecProduction272(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, ExecDefault(272, stack, New String() {Nothing}))
					End Function

	 Private Function ExecProduction273(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(5, stack, CSharpModule.IfStatement.__Production0.__Action(DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), IStatement)))
					End Function

	 Private Function ExecProduction274(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(7, stack, CSharpModule.IfStatement.__Production1.__Action(DirectCast(stack.Peek(4), IExpression), DirectCast(stack.Peek(2), IStatement), DirectCast(stack.Peek(0), IStatement)))
					End Function

	 Private Function ExecProduction275(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(5, stack, CSharpModule.SwitchStatement.__Production0.__Action(DirectCast(stack.Peek(2), IExpression), DirectCast(stack.Peek(0), List(Of Statements.SwitchSection))))
					End Function

	 Private Function ExecProduction276(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(3, stack, CSharpModule.SwitchBlock.__Production0.__Action(DirectCast(stack.Peek(1), List(Of Statements.SwitchSection))))
					End Function

	 Private Function ExecProduction277(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(2, stack, CSharpModule.SwitchSection.__Production0.__Action(DirectCast(stack.Peek(1), List(Of IExpression)), DirectCast(stack.Peek(0), List(Of IStatement))))
					End Function

	 Private Function ExecProduction278(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(3, stack, CSharpModule.SwitchLabel.__Production0.__Action(DirectCast(stack.Peek(1), IExpression)))
					End Function

	 Private Function ExecProduction279(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(2, stack, CSharpModule.SwitchLabel.__Production1.__Action())
					End Function

	 Private Function ExecProduction280(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(3, stack, CSharpModule.LocalConstantDeclaration.__Production0.__Action(DirectCast(stack.Peek(1), IScopeExpression), DirectCast(stack.Peek(0), List(Of TypeMembers.ConstantDeclarator))))
					End Function

	 Private Function ExecProduction281(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, CSharpModule.ConstantDeclarators.__Production0.__Action(DirectCast(stack.Peek(0), TypeMembers.ConstantDeclarator)))
					End Function

	 Private Function ExecProduction282(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(3, stack, CSharpModule.ConstantDeclarators.__Production1.__Action(DirectCast(stack.Peek(2), List(Of TypeMembers.ConstantDeclarator)), DirectCast(stack.Peek(0), TypeMembers.ConstantDeclarator)))
					End Function

	 Private Function ExecProduction283(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(3, stack, CSharpModule.ConstantDeclarator.__Production0.__Action(DirectCast(stack.Peek(2), ParseTokenReference), DirectCast(stack.Peek(0), IExpression)))
					End Function

	 Private Function ExecProduction284(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, CSharpModule.FormalParameterList.__Production0.__Action(DirectCast(stack.Peek(0), List(Of TypeMembers.FixedParameter))))
					End Function

	 Private Function ExecProduction285(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(3, stack, CSharpModule.FormalParameterList.__Production1.__Action(DirectCast(stack.Peek(2), List(Of TypeMembers.FixedParameter)), DirectCast(stack.Peek(0), TypeMembers.ParameterArray)))
					End Function

	 Private Function ExecProduction286(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, CSharpModule.FormalParameterList.__Production2.__Action(DirectCast(stack.Peek(0), TypeMembers.ParameterArray)))
					End Function

	 Private Function ExecProduction287(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, CSharpModule.FixedParameters.__Production0.__Action(DirectCast(stack.Peek(0), TypeMembers.FixedParameter)))
					End Function

	 Private Function ExecProduction288(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(3, stack, CSharpModule.FixedParameters.__Production1.__Action(DirectCast(stack.Peek(2), List(Of TypeMembers.FixedParameter)), DirectCast(stack.Peek(0), TypeMembers.FixedParameter)))
					End Function

	 Private Function ExecProduction289(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(4, stack, CSharpModule.ParameterArray.__Production0.__Action(DirectCast(stack.Peek(3), List(Of AttributeSection)), DirectCast(stack.Peek(1), ArrayTypeExpression), DirectCast(stack.Peek(0), ParseTokenReference)))
					End Function

	 Private Function ExecProduction290(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, ExecDefault(290, stack, New String() {Nothing}))
					End Function

	 Private Function ExecProduction291(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(5, stack, CSharpModule.AttributeSectionDef.__Production0.__Action(DirectCast(stack.Peek(3), Nullable(Of EAttributeTargets)), DirectCast(stack.Peek(2), List(Of AttributeBase))))
					End Function

	 Private Function ExecProduction292(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(2, stack, CSharpModule.AttributeTarget.__Production0.__Action(DirectCast(stack.Peek(1), EAttributeTargets)))
					End Function

	 Private Function ExecProduction293(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, CSharpModule.AttributeTargetName.__Production0.__Action())
					End Function

	 Private Function ExecProduction294(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, CSharpModule.AttributeTargetName.__Production1.__Action())
					End Function

	 Private Function ExecProduction295(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, CSharpModule.AttributeTargetName.__Production2.__Action())
					End Function

	 Private Function ExecProduction296(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, CSharpModule.AttributeTargetName.__Production3.__Action())
					End Function

	 Private Function ExecProduction297(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, CSharpModule.AttributeTargetName.__Production4.__Action())
					End Function

	 Private Function ExecProduction298(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, CSharpModule.AttributeTargetName.__Production5.__Action())
					End Function

	 Private Function ExecProduction299(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, CSharpModule.AttributeTargetName.__Production6.__Action())
					End Function

	 Private Function ExecProduction300(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(4, stack, CSharpModule.FixedParameter.__Production0.__Action(DirectCast(stack.Peek(3), List(Of AttributeSection)), DirectCast(stack.Peek(2), Nullable(Of VariableProperty)), DirectCast(stack.Peek(1), IScopeExpression), DirectCast(stack.Peek(0), ParseTokenReference)))
					End Function

	 Private Function ExecProduction301(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, CSharpModule.ParameterModifier.__Production0.__Action())
					End Function

	 Private Function ExecProduction302(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, CSharpModule.ParameterModifier.__Production1.__Action())
					End Function

	 Private Function ExecProduction303(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(2, stack, CSharpModule.InvocationExpression.__Production0.__Action(DirectCast(stack.Peek(1), IExpression), DirectCast(stack.Peek(0), List(Of IExpression))))
					End Function

	 Private Function ExecProduction304(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(5, stack, CSharpModule.ObjectDelegateCreationExpression.__Production0.__Action(DirectCast(stack.Peek(3), IScopeExpression), DirectCast(stack.Peek(1), List(Of IExpression))))
					End Function

	 Private Function ExecProduction305(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(2, stack, CSharpModule.PostIncrementExpression.__Production0.__Action(DirectCast(stack.Peek(1), IExpression)))
					End Function

	 Private Function ExecProduction306(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(2, stack, CSharpModule.PostDecrementExpression.__Production0.__Action(DirectCast(stack.Peek(1), IExpression)))
					End Function

	 Private Function ExecProduction307(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, CSharpModule.ArgumentList.__Production0.__Action(DirectCast(stack.Peek(0), IExpression)))
					End Function

	 Private Function ExecProduction308(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(3, stack, CSharpModule.ArgumentList.__Production1.__Action(DirectCast(stack.Peek(2), List(Of IExpression)), DirectCast(stack.Peek(0), IExpression)))
					End Function

	 Private Function ExecProduction309(ByVal productionId As Integer, ByVal stack As IStackState) As Object
						Return MyBase.SetSourceInfo(1, stack, ExecDefault(309, stack, New String() {Nothing}))
					End Function


#End Region

End Class


End Namespace
