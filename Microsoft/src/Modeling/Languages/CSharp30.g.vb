Option Strict On
Option Explicit On

Imports System
Imports System.Collections.Generic
Imports Microsoft.Modeling
Imports Microsoft.Languages
Imports Microsoft.Languages.CSharp30
Imports Microsoft.Modeling.Languages
Imports Microsoft.Modeling.Languages.CSharp30
Imports Expressions = Microsoft.Languages.CSharpModule.Expressions
Imports TypeMembers = Microsoft.Languages.CSharpModule.TypeMembers
Imports Types = Microsoft.Languages.CSharpModule.Types
Imports Statements = Microsoft.Languages.CSharpModule.Statements
Imports GenericType = Microsoft.Languages.CSharpModule.GenericType
Imports MethodBodyModule = Microsoft.Languages.CSharpModule

Namespace Modeling.Languages
Partial Public Class CCSharp30Parser
    Inherits ParserBase
#Region "Parse Table"
    Private Function ExecProduction124(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(6, stack, GenericType.__Production0.__Action( _
            DirectCast(stack.Peek(5), IScopeExpression), _
            DirectCast(stack.Peek(3), ParseTokenReference), _
            DirectCast(stack.Peek(1), System.Collections.Generic.List(Of IScopeExpression)) _
                            ) _
            )
    End Function
    Private Function ExecProduction125(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(3, stack, GenericType.__Production1.__Action( _
            DirectCast(stack.Peek(0), ParseTokenReference) _
                            ) _
            )
    End Function
    Private Function ExecProduction126(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(6, stack, GenericType.__Production2.__Action( _
            DirectCast(stack.Peek(3), ParseTokenReference), _
            DirectCast(stack.Peek(1), System.Collections.Generic.List(Of IScopeExpression)) _
                            ) _
            )
    End Function
    Private Function ExecProduction127(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(4, stack, GenericType.__Production3.__Action( _
            DirectCast(stack.Peek(3), ParseTokenReference), _
            DirectCast(stack.Peek(1), System.Collections.Generic.List(Of IScopeExpression)) _
                            ) _
            )
    End Function
    Private Function ExecProduction128(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(128, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction129(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(129, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction130(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(3, stack, CSharp30Module.ArrayCreationExpression.__Production0.__Action( _
            DirectCast(stack.Peek(1), System.Collections.Generic.List(Of String)), _
            DirectCast(stack.Peek(0), Expressions.ArrayInitializer) _
                            ) _
            )
    End Function
    Private Function ExecProduction131(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharp30Module.ArrayCreationExpression.__Production1.__Action( _
            DirectCast(stack.Peek(0), Expressions.ArrayCreationExpression) _
                            ) _
            )
    End Function
    Private Function ExecProduction132(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(3, stack, CSharpModule.ArrayInitializer.__Production0.__Action( _
            DirectCast(stack.Peek(1), System.Collections.Generic.List(Of IExpression)) _
                            ) _
            )
    End Function
    Private Function ExecProduction133(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(4, stack, CSharpModule.ArrayInitializer.__Production1.__Action( _
            DirectCast(stack.Peek(2), System.Collections.Generic.List(Of IExpression)) _
                            ) _
            )
    End Function
    Private Function ExecProduction134(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(7, stack, CSharpModule.ArrayCreationExpression.__Production0.__Action( _
            DirectCast(stack.Peek(5), IScopeExpression), _
            DirectCast(stack.Peek(3), System.Collections.Generic.List(Of IExpression)), _
            DirectCast(stack.Peek(1), System.Collections.Generic.List(Of System.Collections.Generic.List(Of String))), _
            DirectCast(stack.Peek(0), Expressions.ArrayInitializer) _
                            ) _
            )
    End Function
    Private Function ExecProduction135(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(3, stack, CSharpModule.ArrayCreationExpression.__Production1.__Action( _
            DirectCast(stack.Peek(1), Types.ArrayTypeExpression), _
            DirectCast(stack.Peek(0), Expressions.ArrayInitializer) _
                            ) _
            )
    End Function
    Private Function ExecProduction136(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.ExpressionList.__Production0.__Action( _
            DirectCast(stack.Peek(0), IExpression) _
                            ) _
            )
    End Function
    Private Function ExecProduction137(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(3, stack, CSharpModule.ExpressionList.__Production1.__Action( _
            DirectCast(stack.Peek(2), System.Collections.Generic.List(Of IExpression)), _
            DirectCast(stack.Peek(0), IExpression) _
                            ) _
            )
    End Function
    Private Function ExecProduction138(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.VariableInitializerList.__Production0.__Action( _
            DirectCast(stack.Peek(0), IExpression) _
                            ) _
            )
    End Function
    Private Function ExecProduction139(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(3, stack, CSharpModule.VariableInitializerList.__Production1.__Action( _
            DirectCast(stack.Peek(2), System.Collections.Generic.List(Of IExpression)), _
            DirectCast(stack.Peek(0), IExpression) _
                            ) _
            )
    End Function
    Private Function ExecProduction140(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(140, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction141(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(141, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction142(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(4, stack, CSharp30Module.AnonymousObjectCreationExpression.__Production0.__Action( _
            DirectCast(stack.Peek(1), System.Collections.Generic.List(Of Expressions.MemberDeclarator)) _
                            ) _
            )
    End Function
    Private Function ExecProduction143(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(5, stack, CSharp30Module.AnonymousObjectCreationExpression.__Production1.__Action( _
            DirectCast(stack.Peek(2), System.Collections.Generic.List(Of Expressions.MemberDeclarator)) _
                            ) _
            )
    End Function
    Private Function ExecProduction144(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(144, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction145(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(145, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction146(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(146, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction147(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(147, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction148(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(148, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction149(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(149, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction150(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(150, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction151(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(151, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction152(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(152, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction153(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(153, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction154(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(154, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction155(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(155, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction156(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(156, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction157(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(157, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction158(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.Literal.__Production0.__Action( _
            DirectCast(stack.Peek(0), String) _
                            ) _
            )
    End Function
    Private Function ExecProduction159(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.Literal.__Production1.__Action( _
            DirectCast(stack.Peek(0), ParseTokenReference) _
                            ) _
            )
    End Function
    Private Function ExecProduction160(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.Literal.__Production2.__Action( _
            DirectCast(stack.Peek(0), ParseTokenReference) _
                            ) _
            )
    End Function
    Private Function ExecProduction161(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.Literal.__Production3.__Action( _
            DirectCast(stack.Peek(0), ParseTokenReference) _
                            ) _
            )
    End Function
    Private Function ExecProduction162(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.Literal.__Production4.__Action( _
            DirectCast(stack.Peek(0), ParseTokenReference) _
                            ) _
            )
    End Function
    Private Function ExecProduction163(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.Literal.__Production5.__Action( _
            DirectCast(stack.Peek(0), String) _
                            ) _
            )
    End Function
    Private Function ExecProduction164(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(3, stack, CSharpModule.ParenthesizedExpression.__Production0.__Action( _
            DirectCast(stack.Peek(1), IExpression) _
                            ) _
            )
    End Function
    Private Function ExecProduction165(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(165, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction166(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(166, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction167(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(167, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction168(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(168, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction169(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(3, stack, CSharpModule.PointerMemberAccess.__Production0.__Action( _
            DirectCast(stack.Peek(2), IExpression), _
            DirectCast(stack.Peek(0), ParseTokenReference) _
                            ) _
            )
    End Function
    Private Function ExecProduction170(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(4, stack, CSharpModule.SizeofExpression.__Production0.__Action( _
            DirectCast(stack.Peek(1), IScopeExpression) _
                            ) _
            )
    End Function
    Private Function ExecProduction171(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(4, stack, CSharpModule.ElementAccess.__Production0.__Action( _
            DirectCast(stack.Peek(3), IExpression), _
            DirectCast(stack.Peek(1), System.Collections.Generic.List(Of IExpression)) _
                            ) _
            )
    End Function
    Private Function ExecProduction172(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.ThisAccess.__Production0.__Action() _
                            )
    End Function
    Private Function ExecProduction173(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.BaseAccess.__Production0.__Action() _
                            )
    End Function
    Private Function ExecProduction174(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(3, stack, CSharpModule.AnonymousDelegateExpression.__Production0.__Action( _
            DirectCast(stack.Peek(1), TypeMembers.SignatureDeclaration), _
            DirectCast(stack.Peek(0), Statements.Block) _
                            ) _
            )
    End Function
    Private Function ExecProduction175(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(4, stack, CSharpModule.DefaultValueExpression.__Production0.__Action( _
            DirectCast(stack.Peek(1), IScopeExpression) _
                            ) _
            )
    End Function
    Private Function ExecProduction176(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(4, stack, CSharpModule.TypeofExpression.__Production0.__Action( _
            DirectCast(stack.Peek(1), IScopeExpression) _
                            ) _
            )
    End Function
    Private Function ExecProduction177(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(4, stack, CSharpModule.TypeofExpression.__Production1.__Action( _
            DirectCast(stack.Peek(1), IScopeExpression) _
                            ) _
            )
    End Function
    Private Function ExecProduction178(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(4, stack, CSharpModule.TypeofExpression.__Production2.__Action() _
                            )
    End Function
    Private Function ExecProduction179(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(4, stack, CSharpModule.OverflowControlExpression.__Production0.__Action( _
            DirectCast(stack.Peek(1), IExpression) _
                            ) _
            )
    End Function
    Private Function ExecProduction180(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(4, stack, CSharpModule.OverflowControlExpression.__Production1.__Action( _
            DirectCast(stack.Peek(1), IExpression) _
                            ) _
            )
    End Function
    Private Function ExecProduction181(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(2, stack, CSharpModule.UnboundTypeName.__Production0.__Action( _
            DirectCast(stack.Peek(1), ParseTokenReference), _
            DirectCast(stack.Peek(0), System.Collections.Generic.List(Of IScopeExpression)) _
                            ) _
            )
    End Function
    Private Function ExecProduction182(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(4, stack, CSharpModule.UnboundTypeName.__Production1.__Action( _
            DirectCast(stack.Peek(3), IScopeExpression), _
            DirectCast(stack.Peek(1), ParseTokenReference), _
            DirectCast(stack.Peek(0), System.Collections.Generic.List(Of IScopeExpression)) _
                            ) _
            )
    End Function
    Private Function ExecProduction183(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(4, stack, CSharpModule.UnboundTypeName.__Production2.__Action( _
            DirectCast(stack.Peek(3), IScopeExpression), _
            DirectCast(stack.Peek(1), ParseTokenReference), _
            DirectCast(stack.Peek(0), System.Collections.Generic.List(Of IScopeExpression)) _
                            ) _
            )
    End Function
    Private Function ExecProduction184(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(3, stack, CSharpModule.GenericDimensionSpecifier.__Production0.__Action( _
            DirectCast(stack.Peek(1), System.Nullable(Of Integer)) _
                            ) _
            )
    End Function
    Private Function ExecProduction185(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.Commas.__Production0.__Action() _
                            )
    End Function
    Private Function ExecProduction186(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(2, stack, CSharpModule.Commas.__Production1.__Action( _
            DirectCast(stack.Peek(1), Integer) _
                            ) _
            )
    End Function
    Private Function ExecProduction187(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(3, stack, CSharpModule.AnonymousMethodSignature.__Production0.__Action( _
            DirectCast(stack.Peek(1), TypeMembers.SignatureDeclaration) _
                            ) _
            )
    End Function
    Private Function ExecProduction188(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(3, stack, CSharpModule.TopLevelBlock.__Production0.__Action( _
            DirectCast(stack.Peek(1), System.Collections.Generic.List(Of IStatement)) _
                            ) _
            )
    End Function
    Private Function ExecProduction189(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(189, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction190(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(190, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction191(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(191, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction192(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(2, stack, CSharpModule.Statement.__Production3.__Action() _
                            )
    End Function
    Private Function ExecProduction193(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(3, stack, CSharpModule.LabeledStatement.__Production0.__Action( _
            DirectCast(stack.Peek(2), ParseTokenReference), _
            DirectCast(stack.Peek(0), IStatement) _
                            ) _
            )
    End Function
    Private Function ExecProduction194(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(2, stack, CSharpModule.DeclarationStatement.__Production0.__Action( _
            DirectCast(stack.Peek(1), Statements.LocalVariableDeclaration) _
                            ) _
            )
    End Function
    Private Function ExecProduction195(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(2, stack, CSharpModule.DeclarationStatement.__Production1.__Action( _
            DirectCast(stack.Peek(1), Statements.LocalConstantDeclaration) _
                            ) _
            )
    End Function
    Private Function ExecProduction196(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(196, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction197(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(197, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction198(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(198, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction199(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(199, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction200(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(200, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction201(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(201, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction202(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(202, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction203(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(203, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction204(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(204, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction205(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(205, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction206(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(206, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction207(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(207, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction208(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharp30Module.Block.__Production0.__Action( _
            DirectCast(stack.Peek(0), Statements.Block) _
                            ) _
            )
    End Function
    Private Function ExecProduction209(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.EpsStatement.__Production0.__Action() _
                            )
    End Function
    Private Function ExecProduction210(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(2, stack, CSharpModule.ExpressionStatement.__Production0.__Action( _
            DirectCast(stack.Peek(1), IExpression) _
                            ) _
            )
    End Function
    Private Function ExecProduction211(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(2, stack, CSharpModule.ExpressionStatement.__Production1.__Action( _
            DirectCast(stack.Peek(1), IExpression) _
                            ) _
            )
    End Function
    Private Function ExecProduction212(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(2, stack, CSharpModule.ExpressionStatement.__Production2.__Action( _
            DirectCast(stack.Peek(1), Expressions.Assignment) _
                            ) _
            )
    End Function
    Private Function ExecProduction213(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(213, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction214(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(214, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction215(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(215, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction216(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(216, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction217(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(217, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction218(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(218, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction219(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(219, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction220(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(220, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction221(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(221, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction222(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(222, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction223(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(223, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction224(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(224, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction225(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(225, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction226(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(3, stack, CSharpModule.TryStatement.__Production0.__Action( _
            DirectCast(stack.Peek(1), Statements.Block), _
            DirectCast(stack.Peek(0), Statements.CatchClauses) _
                            ) _
            )
    End Function
    Private Function ExecProduction227(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(3, stack, CSharpModule.TryStatement.__Production1.__Action( _
            DirectCast(stack.Peek(1), Statements.Block), _
            DirectCast(stack.Peek(0), Statements.FinallyClause) _
                            ) _
            )
    End Function
    Private Function ExecProduction228(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(4, stack, CSharpModule.TryStatement.__Production2.__Action( _
            DirectCast(stack.Peek(2), Statements.Block), _
            DirectCast(stack.Peek(1), Statements.CatchClauses), _
            DirectCast(stack.Peek(0), Statements.FinallyClause) _
                            ) _
            )
    End Function
    Private Function ExecProduction229(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(2, stack, CSharpModule.OverflowControlStatement.__Production0.__Action( _
            DirectCast(stack.Peek(0), Statements.Block) _
                            ) _
            )
    End Function
    Private Function ExecProduction230(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(2, stack, CSharpModule.OverflowControlStatement.__Production1.__Action( _
            DirectCast(stack.Peek(0), Statements.Block) _
                            ) _
            )
    End Function
    Private Function ExecProduction231(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(5, stack, CSharpModule.LockStatement.__Production0.__Action( _
            DirectCast(stack.Peek(2), IExpression), _
            DirectCast(stack.Peek(0), IStatement) _
                            ) _
            )
    End Function
    Private Function ExecProduction232(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(5, stack, CSharpModule.UsingStatement.__Production0.__Action( _
            DirectCast(stack.Peek(2), IAst), _
            DirectCast(stack.Peek(0), IStatement) _
                            ) _
            )
    End Function
    Private Function ExecProduction233(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(8, stack, CSharpModule.FixedStatement.__Production0.__Action( _
            DirectCast(stack.Peek(5), Types.UnmanagedPointerTypeExpression), _
            DirectCast(stack.Peek(4), ParseTokenReference), _
            DirectCast(stack.Peek(2), IExpression), _
            DirectCast(stack.Peek(0), IStatement) _
                            ) _
            )
    End Function
    Private Function ExecProduction234(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(4, stack, CSharpModule.InterleaveStatement.__Production0.__Action( _
            DirectCast(stack.Peek(1), System.Collections.Generic.List(Of IStatement)) _
                            ) _
            )
    End Function
    Private Function ExecProduction235(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(8, stack, CSharpModule.InterleaveStatement.__Production1.__Action( _
            DirectCast(stack.Peek(5), IScopeExpression), _
            DirectCast(stack.Peek(4), ParseTokenReference), _
            DirectCast(stack.Peek(2), IExpression), _
            DirectCast(stack.Peek(0), IStatement) _
                            ) _
            )
    End Function
    Private Function ExecProduction236(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharp30Module.TypeInferenceType.__Production0.__Action() _
                            )
    End Function
    Private Function ExecProduction237(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharp30Module.TypeInferenceType.__Production1.__Action( _
            DirectCast(stack.Peek(0), IScopeExpression) _
                            ) _
            )
    End Function
    Private Function ExecProduction238(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(238, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction239(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(239, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction240(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(240, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction241(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(2, stack, CSharpModule.LocalVariableDeclaration.__Production0.__Action( _
            DirectCast(stack.Peek(1), IScopeExpression), _
            DirectCast(stack.Peek(0), System.Collections.Generic.List(Of Statements.LocalVariableDeclarator)) _
                            ) _
            )
    End Function
    Private Function ExecProduction242(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.LocalVariableDeclarators.__Production0.__Action( _
            DirectCast(stack.Peek(0), Statements.LocalVariableDeclarator) _
                            ) _
            )
    End Function
    Private Function ExecProduction243(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(3, stack, CSharpModule.LocalVariableDeclarators.__Production1.__Action( _
            DirectCast(stack.Peek(2), System.Collections.Generic.List(Of Statements.LocalVariableDeclarator)), _
            DirectCast(stack.Peek(0), Statements.LocalVariableDeclarator) _
                            ) _
            )
    End Function
    Private Function ExecProduction244(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.LocalVariableDeclarator.__Production0.__Action( _
            DirectCast(stack.Peek(0), ParseTokenReference) _
                            ) _
            )
    End Function
    Private Function ExecProduction245(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(3, stack, CSharpModule.LocalVariableDeclarator.__Production1.__Action( _
            DirectCast(stack.Peek(2), ParseTokenReference), _
            DirectCast(stack.Peek(0), IExpression) _
                            ) _
            )
    End Function
    Private Function ExecProduction246(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(246, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction247(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, ExecDefault(247, stack, New String() { _
         Nothing} _
                            ) _
            )
    End Function
    Private Function ExecProduction248(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.CatchClauses.__Production0.__Action( _
            DirectCast(stack.Peek(0), System.Collections.Generic.List(Of Statements.CatchClause)) _
                            ) _
            )
    End Function
    Private Function ExecProduction249(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(2, stack, CSharpModule.CatchClauses.__Production1.__Action( _
            DirectCast(stack.Peek(1), System.Collections.Generic.List(Of Statements.CatchClause)), _
            DirectCast(stack.Peek(0), Statements.CatchClause) _
                            ) _
            )
    End Function
#End Region
End Class
End Namespace
