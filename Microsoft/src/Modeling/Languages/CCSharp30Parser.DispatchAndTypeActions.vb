' Turns each grammar reduction of the C# 3.0 parser into a semantic value. ExecuteAction looks up
' a delegate in actionTable by production id and calls it with that id and the parse stack. Each
' ExecProductionN reads the values it needs with stack.Peek, casts them to the types its rule
' action expects, and passes them to that rule's __Action or to ExecDefault. It then wraps the
' result with SetSourceInfo. Peek(0) is read as the last symbol of a production and higher offsets
' as earlier ones, as the list productions show with the list at offset 2 and the new element at
' offset 0. GetBindings serves a shared per-production string table, while ExecuteMatch and
' ExecutePredicate give the same answer for every production.
Imports Microsoft.Languages
Imports Microsoft.Languages.Compiler.Sea
Imports Microsoft.Modeling.Text
Imports Microsoft.Languages.Compiler.Parser

Imports Microsoft.Languages.CSharp30Module.Expressions
Imports Microsoft.Languages.CSharp30Module.Types
Imports Microsoft.Languages.CSharp30Module.Modules
Imports Microsoft.Languages.CSharp30Module.Declarations

Imports Microsoft.Languages.CSharpModule.Expressions
Imports Microsoft.Languages.CSharpModule.Namespaces


Namespace Modeling.Languages
Partial Public Class CCSharp30Parser
    Inherits ParserBase

    ''' <summary>
    ''' One delegate per production, indexed by production id. ExecuteAction calls entry
    ''' productionId directly, so the array must hold a delegate for every id the parser can reduce
    ''' before the first action runs. A table that is Nothing, or an empty entry, throws
    ''' NullReferenceException. An id past the end throws IndexOutOfRangeException.
    ''' </summary>
    Private actionTable As ActionExecHandler()
    ''' <summary>
    ''' Shared, so every CCSharp30Parser instance reads the same jagged array: one string array per
    ''' production id, returned by GetBindings.
    ''' </summary>
    Private Shared productionBindings As String()()

    ''' <summary>
    ''' Returns the inner array stored for productionId, not a copy, so a caller that writes into it
    ''' changes the bindings every instance sees. An id with no entry yields Nothing, and an id
    ''' outside the outer array throws IndexOutOfRangeException.
    ''' </summary>
    Protected Overrides Function GetBindings(ByVal productionId As Integer) As String()
        Dim bindings As String() = CCSharp30Parser.productionBindings(productionId)
        Return bindings
    End Function

    ''' <summary>
    ''' Dispatch by index: the delegate stored at actionTable(productionId) receives the same id
    ''' plus the stack, and its return value, Nothing included, is passed back unchanged. Each
    ''' ExecProductionN below has the matching (Integer, IStackState) As Object shape.
    ''' </summary>
    Protected Overrides Function ExecuteAction(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = actionTable(productionId)(productionId, stack)
        Return result
    End Function

    ''' <summary>
    ''' Returns Nothing whatever the production id or stack, so no production gets a match
    ''' environment through this override.
    ''' </summary>
    Protected Overrides Function ExecuteMatch(ByVal productionId As Integer, ByVal stack As IStackState) As IEnvironment
        Dim result As IEnvironment = Nothing
        Return result
    End Function

    ''' <summary>
    ''' Returns True for every production without looking at the stack, so this override never
    ''' rejects a reduction.
    ''' </summary>
    Protected Overrides Function ExecutePredicate(ByVal productionId As Integer, ByVal stack As IStackState) As Boolean
        Dim result As Boolean = True
        Return result
    End Function

    ''' <summary>
    ''' Production 0 covers one stack entry: the Namespaces.CompilationUnit on top, passed to the
    ''' CompilationUnit action nested in this parser class. Productions 1 and 2 use the same cast
    ''' and the same span and differ only in which module's action runs.
    ''' </summary>
    Private Function ExecProduction0(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' SetSourceInfo takes a span count first (1 here), then the stack, then the action's
        ' result. This three-argument form is used by every method below. DirectCast throws
        ' InvalidCastException if the entry has another runtime type, before the action is
        ' reached.
        Dim result As Object = SetSourceInfo(1, stack, CCSharp30Parser.CompilationUnit.__Production0.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.Namespaces.CompilationUnit)))
        Return result
    End Function

    Private Function ExecProduction1(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' Same value and span as production 0, routed to the C# 3.0 module's CompilationUnit
        ' action instead of the nested one.
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharp30Module.CompilationUnit.__Production0.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.Namespaces.CompilationUnit)))
        Return result
    End Function

    Private Function ExecProduction2(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' The base C# module's CompilationUnit action, with the same one-entry span and cast as
        ' productions 0 and 1.
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.CompilationUnit.__Production0.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.Namespaces.CompilationUnit)))
        Return result
    End Function

    Private Function ExecProduction3(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' A span of two: the using-directive list at offset 1 and the declaration list at offset 0
        ' both reach NamespacesCompilationUnit's first action, in that order.
        Dim result As Object = SetSourceInfo(2, stack, Microsoft.Languages.CSharpModule.NamespacesCompilationUnit.__Production0.__Action(DirectCast(stack.Peek(1), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.Namespaces.UsingDirective)), DirectCast(stack.Peek(0), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.IDeclaration))))
        Return result
    End Function

    ''' <summary>
    ''' Same two lists as production 3 but a span of three, read from offsets 2 and 1. The entry at
    ''' offset 0 is covered by the span but is not passed to the action.
    ''' </summary>
    Private Function ExecProduction4(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.NamespacesCompilationUnit.__Production1.__Action(DirectCast(stack.Peek(2), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.Namespaces.UsingDirective)), DirectCast(stack.Peek(1), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.IDeclaration))))
        Return result
    End Function

    ''' <summary>
    ''' Productions 5 and 6 cast the same UsingDirective at offset 0 but call different
    ''' UsingDirective actions. Which action runs depends only on which production was reduced, not
    ''' on the value.
    ''' </summary>
    Private Function ExecProduction5(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.UsingDirective.__Production0.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.Namespaces.UsingDirective)))
        Return result
    End Function

    Private Function ExecProduction6(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.UsingDirective.__Production1.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.Namespaces.UsingDirective)))
        Return result
    End Function

    ''' <summary>
    ''' Both NamespaceMemberDeclaration forms take one entry. Production 7 needs a concrete
    ''' NamespaceDeclaration, while production 8 accepts any IDeclaration. A value of the wrong type
    ''' for the production reduced fails the cast.
    ''' </summary>
    Private Function ExecProduction7(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.NamespaceMemberDeclaration.__Production0.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.Namespaces.NamespaceDeclaration)))
        Return result
    End Function

    Private Function ExecProduction8(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.NamespaceMemberDeclaration.__Production1.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.IDeclaration)))
        Return result
    End Function

    Private Function ExecProduction9(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' A span of four with the scope expression at offset 2 and the NamespaceBody at offset 1;
        ' offsets 3 and 0 are only spanned. In every method here the count given to SetSourceInfo
        ' is greater than the deepest offset peeked, so covered entries can be left out of the
        ' action.
        Dim result As Object = SetSourceInfo(4, stack, Microsoft.Languages.CSharpModule.NamespaceDeclaration.__Production0.__Action(DirectCast(stack.Peek(2), Microsoft.Modeling.Languages.IScopeExpression), DirectCast(stack.Peek(1), Microsoft.Modeling.Languages.Namespaces.NamespaceBody)))
        Return result
    End Function

    ''' <summary>
    ''' ExecDefault receives the production number as a literal (10), equal to this method's number,
    ''' rather than the productionId parameter. It also gets a one-element string array whose only
    ''' entry is Nothing, and its result is wrapped with a span of 1 like the typed actions.
    ''' Productions 11 to 16 and each later ExecDefault method follow this form, so the literal must
    ''' be kept equal to the method's number when methods are added or renumbered.
    ''' </summary>
    Private Function ExecProduction10(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(10, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction11(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(11, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction12(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(12, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction13(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(13, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction14(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(14, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction15(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(15, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction16(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(16, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction17(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' A span of five: the EAttributeTargets value at offset 3 and the AttributeBase list at
        ' offset 2 reach the action; offsets 4, 1 and 0 are spanned only.
        Dim result As Object = SetSourceInfo(5, stack, Microsoft.Languages.CSharpModule.GlobalAttributeSection.__Production0.__Action(DirectCast(stack.Peek(3), Microsoft.Modeling.Languages.EAttributeTargets), DirectCast(stack.Peek(2), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.AttributeBase))))
        Return result
    End Function

    Private Function ExecProduction18(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' Two entries, with the EAttributeTargets value at offset 1 passed and offset 0 spanned
        ' only.
        Dim result As Object = SetSourceInfo(2, stack, Microsoft.Languages.CSharpModule.GlobalAttributeTargetSpecifier.__Production0.__Action(DirectCast(stack.Peek(1), Microsoft.Modeling.Languages.EAttributeTargets)))
        Return result
    End Function

    Private Function ExecProduction19(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' Starts an attribute list from a single EAttribute at offset 0. Production 20 is the form
        ' that takes an existing list.
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.AttributeList.__Production0.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.EAttribute)))
        Return result
    End Function

    Private Function ExecProduction20(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' Takes the list from an earlier AttributeList reduction at offset 2 and the next
        ' EAttribute at offset 0. The entry at offset 1 between them is spanned but not passed.
        Dim result As Object = SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.AttributeList.__Production1.__Action(DirectCast(stack.Peek(2), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.AttributeBase)), DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.EAttribute)))
        Return result
    End Function

    Private Function ExecProduction21(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' Both covered entries reach the Attribute action: the scope expression naming the
        ' attribute at offset 1 and the AttributeArgument list at offset 0.
        Dim result As Object = SetSourceInfo(2, stack, Microsoft.Languages.CSharpModule.Attribute.__Production0.__Action(DirectCast(stack.Peek(1), Microsoft.Modeling.Languages.IScopeExpression), DirectCast(stack.Peek(0), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.AttributeArgument))))
        Return result
    End Function

    Private Function ExecProduction22(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' One IScopeExpression passed to the C# 3.0 module's ScopeType action.
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharp30Module.ScopeType.__Production0.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.IScopeExpression)))
        Return result
    End Function

    Private Function ExecProduction23(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' AttributeArguments has three forms. Productions 23 and 25 both span three entries and
        ' pass only the list at offset 1, differing only in the action called. Production 24 spans
        ' five entries and passes two lists.
        Dim result As Object = SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.AttributeArguments.__Production0.__Action(DirectCast(stack.Peek(1), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.AttributeArgument))))
        Return result
    End Function

    Private Function ExecProduction24(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' Both lists are List(Of AttributeArgument), read from offsets 3 and 1. Swapping the
        ' offsets would still pass both casts and hand the action its lists in the opposite order,
        ' so the order here must be kept.
        Dim result As Object = SetSourceInfo(5, stack, Microsoft.Languages.CSharpModule.AttributeArguments.__Production1.__Action(DirectCast(stack.Peek(3), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.AttributeArgument)), DirectCast(stack.Peek(1), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.AttributeArgument))))
        Return result
    End Function

    Private Function ExecProduction25(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.AttributeArguments.__Production2.__Action(DirectCast(stack.Peek(1), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.AttributeArgument))))
        Return result
    End Function

    Private Function ExecProduction26(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' Starts a positional argument list from one AttributeArgument at offset 0.
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.PositionalArgumentList.__Production0.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.AttributeArgument)))
        Return result
    End Function

    Private Function ExecProduction27(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' The positional list from offset 2 plus the next AttributeArgument from offset 0. Offset
        ' 1 is spanned only, the same shape as the attribute and named lists.
        Dim result As Object = SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.PositionalArgumentList.__Production1.__Action(DirectCast(stack.Peek(2), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.AttributeArgument)), DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.AttributeArgument)))
        Return result
    End Function

    Private Function ExecProduction28(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' Starts a named argument list from one AttributeArgument, mirroring production 26 but
        ' with the NamedArgumentList action.
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.NamedArgumentList.__Production0.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.AttributeArgument)))
        Return result
    End Function

    Private Function ExecProduction29(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' The named list at offset 2 and the next argument at offset 0, with offset 1 skipped.
        Dim result As Object = SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.NamedArgumentList.__Production1.__Action(DirectCast(stack.Peek(2), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.AttributeArgument)), DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.AttributeArgument)))
        Return result
    End Function

    Private Function ExecProduction30(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' A named argument: the name token, a ParseTokenReference, at offset 2 and the value
        ' expression at offset 0. Offset 1 is covered by the span of three but not passed.
        Dim result As Object = SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.NamedArgument.__Production0.__Action(DirectCast(stack.Peek(2), Microsoft.Modeling.Languages.ParseTokenReference), DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)))
        Return result
    End Function

    Private Function ExecProduction31(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(31, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction32(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' Productions 32 and 33 pass an IExpression through the C# 3.0 and base module Expression
        ' actions respectively. Production 34 requires a concrete Expressions.Assignment at offset
        ' 0 and fails the cast otherwise.
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharp30Module.Expression.__Production0.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)))
        Return result
    End Function

    Private Function ExecProduction33(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.Expression.__Production0.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)))
        Return result
    End Function

    Private Function ExecProduction34(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.Expression.__Production1.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.Expressions.Assignment)))
        Return result
    End Function

    Private Function ExecProduction35(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(35, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction36(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(36, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction37(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(37, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction38(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' All three spanned entries are passed: the target expression at offset 2, the
        ' PrimitiveOperator at offset 1, and the assigned expression at offset 0. The two
        ' IExpression casts accept each other's values, so an offset mix-up here would not be
        ' caught by a cast.
        Dim result As Object = SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.Assignment.__Production0.__Action(DirectCast(stack.Peek(2), Microsoft.Modeling.Languages.IExpression), DirectCast(stack.Peek(1), Microsoft.Modeling.Languages.PrimitiveOperator), DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)))
        Return result
    End Function

    Private Function ExecProduction39(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' The one-entry UnaryExpression form; the operand at offset 0 is the whole span.
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.UnaryExpression.__Production0.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)))
        Return result
    End Function

    Private Function ExecProduction40(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' Productions 40 to 45 span two entries but pass only the operand at offset 0. The entry
        ' at offset 1 never reaches any of these six UnaryExpression actions, so which one runs is
        ' fixed by the production reduced.
        Dim result As Object = SetSourceInfo(2, stack, Microsoft.Languages.CSharpModule.UnaryExpression.__Production1.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)))
        Return result
    End Function

    Private Function ExecProduction41(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(2, stack, Microsoft.Languages.CSharpModule.UnaryExpression.__Production2.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)))
        Return result
    End Function

    Private Function ExecProduction42(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(2, stack, Microsoft.Languages.CSharpModule.UnaryExpression.__Production3.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)))
        Return result
    End Function

    Private Function ExecProduction43(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(2, stack, Microsoft.Languages.CSharpModule.UnaryExpression.__Production4.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)))
        Return result
    End Function

    Private Function ExecProduction44(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(2, stack, Microsoft.Languages.CSharpModule.UnaryExpression.__Production5.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)))
        Return result
    End Function

    Private Function ExecProduction45(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(2, stack, Microsoft.Languages.CSharpModule.UnaryExpression.__Production6.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)))
        Return result
    End Function

    Private Function ExecProduction46(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(46, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction47(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(47, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction48(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(48, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction49(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' Productions 49 to 59 call AssignmentOperatorDef actions with no arguments and read
        ' nothing from the stack. Each result depends only on which production is reduced.
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.AssignmentOperatorDef.__Production0.__Action())
        Return result
    End Function

    Private Function ExecProduction50(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.AssignmentOperatorDef.__Production1.__Action())
        Return result
    End Function

    Private Function ExecProduction51(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.AssignmentOperatorDef.__Production2.__Action())
        Return result
    End Function

    Private Function ExecProduction52(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.AssignmentOperatorDef.__Production3.__Action())
        Return result
    End Function

    Private Function ExecProduction53(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.AssignmentOperatorDef.__Production4.__Action())
        Return result
    End Function

    Private Function ExecProduction54(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.AssignmentOperatorDef.__Production5.__Action())
        Return result
    End Function

    Private Function ExecProduction55(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.AssignmentOperatorDef.__Production6.__Action())
        Return result
    End Function

    Private Function ExecProduction56(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.AssignmentOperatorDef.__Production7.__Action())
        Return result
    End Function

    Private Function ExecProduction57(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.AssignmentOperatorDef.__Production8.__Action())
        Return result
    End Function

    Private Function ExecProduction58(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.AssignmentOperatorDef.__Production9.__Action())
        Return result
    End Function

    Private Function ExecProduction59(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' The one AssignmentOperatorDef form with a span of three; its action still receives
        ' nothing.
        Dim result As Object = SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.AssignmentOperatorDef.__Production10.__Action())
        Return result
    End Function

    Private Function ExecProduction60(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(60, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction61(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(61, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction62(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' Pre-increment spans two entries and passes only the operand at offset 0, as does
        ' pre-decrement in production 63.
        Dim result As Object = SetSourceInfo(2, stack, Microsoft.Languages.CSharpModule.PreIncrementExpression.__Production0.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)))
        Return result
    End Function

    Private Function ExecProduction63(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(2, stack, Microsoft.Languages.CSharpModule.PreDecrementExpression.__Production0.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)))
        Return result
    End Function

    Private Function ExecProduction64(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' A cast spans four entries. The target type at offset 2 and the operand at offset 0 are
        ' passed; offsets 3 and 1 are spanned only.
        Dim result As Object = SetSourceInfo(4, stack, Microsoft.Languages.CSharpModule.CastExpression.__Production0.__Action(DirectCast(stack.Peek(2), Microsoft.Modeling.Languages.IScopeExpression), DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)))
        Return result
    End Function

    Private Function ExecProduction65(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' One IScopeExpression through the C# 3.0 module's Type action.
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharp30Module.Type.__Production0.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.IScopeExpression)))
        Return result
    End Function

    Private Function ExecProduction66(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(66, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction67(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(67, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction68(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(68, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction69(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(69, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction70(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(70, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction71(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(71, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction72(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(72, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction73(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(73, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction74(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' The element type at offset 1 and the rank list, a list of string lists, at offset 0.
        ' Productions 74 and 75 have identical offsets and casts and differ only in the ArrayType
        ' action called.
        Dim result As Object = SetSourceInfo(2, stack, Microsoft.Languages.CSharpModule.ArrayType.__Production0.__Action(DirectCast(stack.Peek(1), Microsoft.Modeling.Languages.IScopeExpression), DirectCast(stack.Peek(0), System.Collections.Generic.List(Of System.Collections.Generic.List(Of System.String)))))
        Return result
    End Function

    Private Function ExecProduction75(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(2, stack, Microsoft.Languages.CSharpModule.ArrayType.__Production1.__Action(DirectCast(stack.Peek(1), Microsoft.Modeling.Languages.IScopeExpression), DirectCast(stack.Peek(0), System.Collections.Generic.List(Of System.Collections.Generic.List(Of System.String)))))
        Return result
    End Function

    Private Function ExecProduction76(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' Production 76 passes the scope expression at offset 1 and skips offset 0. Production 77
        ' spans the same two entries but passes nothing.
        Dim result As Object = SetSourceInfo(2, stack, Microsoft.Languages.CSharpModule.UPointerType.__Production0.__Action(DirectCast(stack.Peek(1), Microsoft.Modeling.Languages.IScopeExpression)))
        Return result
    End Function

    Private Function ExecProduction77(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(2, stack, Microsoft.Languages.CSharpModule.UPointerType.__Production1.__Action())
        Return result
    End Function

    Private Function ExecProduction78(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' A nullable type: the underlying type at offset 1 is passed and offset 0 is spanned only.
        Dim result As Object = SetSourceInfo(2, stack, Microsoft.Languages.CSharpModule.NullableType.__Production0.__Action(DirectCast(stack.Peek(1), Microsoft.Modeling.Languages.IScopeExpression)))
        Return result
    End Function

    Private Function ExecProduction79(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' The type at offset 2 and the AccessModifier at offset 0 over a span of three.
        ' Productions 92 and 93 repeat this shape for AccessModifiedNonArrayType.
        Dim result As Object = SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.AccessModifiedType.__Production0.__Action(DirectCast(stack.Peek(2), Microsoft.Modeling.Languages.IScopeExpression), DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.Types.AccessModifier)))
        Return result
    End Function

    Private Function ExecProduction80(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' Productions 80 and 81 accept any IScopeExpression, while production 82 requires an
        ' ArrayTypeExpression at offset 0.
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.ReferenceType.__Production0.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.IScopeExpression)))
        Return result
    End Function

    Private Function ExecProduction81(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.ReferenceType.__Production1.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.IScopeExpression)))
        Return result
    End Function

    Private Function ExecProduction82(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.ReferenceType.__Production2.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.Types.ArrayTypeExpression)))
        Return result
    End Function

    Private Function ExecProduction83(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' Productions 83 to 85 call parameterless AccessModifier actions with a span of one. Like
        ' the other zero-argument forms, the value depends only on the production reduced.
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.AccessModifier.__Production0.__Action())
        Return result
    End Function

    Private Function ExecProduction84(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.AccessModifier.__Production1.__Action())
        Return result
    End Function

    Private Function ExecProduction85(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.AccessModifier.__Production2.__Action())
        Return result
    End Function

    Private Function ExecProduction86(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' Parameterless PredefinedClassType actions for productions 86 and 87, each spanning one
        ' entry.
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.PredefinedClassType.__Production0.__Action())
        Return result
    End Function

    Private Function ExecProduction87(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.PredefinedClassType.__Production1.__Action())
        Return result
    End Function

    Private Function ExecProduction88(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(88, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction89(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(89, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction90(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(90, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction91(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' A span of three with the string list in the middle, at offset 1; offsets 2 and 0 are not
        ' passed.
        Dim result As Object = SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.RankSpecifier.__Production0.__Action(DirectCast(stack.Peek(1), System.Collections.Generic.List(Of System.String))))
        Return result
    End Function

    Private Function ExecProduction92(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' Productions 92 and 93 share offsets and casts and differ only in the
        ' AccessModifiedNonArrayType action invoked.
        Dim result As Object = SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.AccessModifiedNonArrayType.__Production0.__Action(DirectCast(stack.Peek(2), Microsoft.Modeling.Languages.IScopeExpression), DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.Types.AccessModifier)))
        Return result
    End Function

    Private Function ExecProduction93(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.AccessModifiedNonArrayType.__Production1.__Action(DirectCast(stack.Peek(2), Microsoft.Modeling.Languages.IScopeExpression), DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.Types.AccessModifier)))
        Return result
    End Function

    Private Function ExecProduction94(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' DimSeparator's action takes no arguments and spans one entry.
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.DimSeparator.__Production0.__Action())
        Return result
    End Function

    Private Function ExecProduction95(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(95, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction96(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(96, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction97(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(97, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction98(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(98, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction99(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' Calls NumericType's __Production2 with no arguments. Productions 95 to 98 before it go
        ' through ExecDefault instead.
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.NumericType.__Production2.__Action())
        Return result
    End Function

    Private Function ExecProduction100(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.BooleanType.__Production0.__Action())
        Return result
    End Function

    Private Function ExecProduction101(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' Productions 101 to 109 map in order onto IntegralType's __Production0 to __Production8,
        ' for example 105 to __Production4. Each takes no arguments and spans one entry; 110 and
        ' 111 do the same for FloatingPointType.
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.IntegralType.__Production0.__Action())
        Return result
    End Function

    Private Function ExecProduction102(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.IntegralType.__Production1.__Action())
        Return result
    End Function

    Private Function ExecProduction103(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.IntegralType.__Production2.__Action())
        Return result
    End Function

    Private Function ExecProduction104(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.IntegralType.__Production3.__Action())
        Return result
    End Function

    Private Function ExecProduction105(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.IntegralType.__Production4.__Action())
        Return result
    End Function

    Private Function ExecProduction106(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.IntegralType.__Production5.__Action())
        Return result
    End Function

    Private Function ExecProduction107(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.IntegralType.__Production6.__Action())
        Return result
    End Function

    Private Function ExecProduction108(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.IntegralType.__Production7.__Action())
        Return result
    End Function

    Private Function ExecProduction109(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.IntegralType.__Production8.__Action())
        Return result
    End Function

    Private Function ExecProduction110(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.FloatingPointType.__Production0.__Action())
        Return result
    End Function

    Private Function ExecProduction111(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.FloatingPointType.__Production1.__Action())
        Return result
    End Function

    Private Function ExecProduction112(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(112, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction113(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(113, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction114(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' A span of four with a SimpleName at offset 3 and the type-argument list at offset 1;
        ' offsets 2 and 0 are spanned only.
        Dim result As Object = SetSourceInfo(4, stack, Microsoft.Languages.CSharpModule.GenericMethodExpression.__Production0.__Action(DirectCast(stack.Peek(3), Microsoft.Modeling.Languages.Expressions.SimpleName), DirectCast(stack.Peek(1), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.IScopeExpression))))
        Return result
    End Function

    Private Function ExecProduction115(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' Same shape as production 114, but offset 3 must hold a MemberAccess; any other value
        ' fails the cast before the action runs.
        Dim result As Object = SetSourceInfo(4, stack, Microsoft.Languages.CSharpModule.GenericMethodExpression.__Production1.__Action(DirectCast(stack.Peek(3), Microsoft.Modeling.Languages.Expressions.MemberAccess), DirectCast(stack.Peek(1), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.IScopeExpression))))
        Return result
    End Function

    Private Function ExecProduction116(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' Wraps the identifier token at offset 0 through the SimpleName action.
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.SimpleName.__Production0.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.ParseTokenReference)))
        Return result
    End Function

    Private Function ExecProduction117(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' Starts a type-argument list from one IScopeExpression.
        Dim result As Object = SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.TypeArguments.__Production0.__Action(DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.IScopeExpression)))
        Return result
    End Function

    Private Function ExecProduction118(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' The type-argument list at offset 2 and the next type at offset 0, with offset 1 skipped,
        ' the same list shape as the attribute lists.
        Dim result As Object = SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.TypeArguments.__Production1.__Action(DirectCast(stack.Peek(2), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.IScopeExpression)), DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.IScopeExpression)))
        Return result
    End Function

    Private Function ExecProduction119(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' Member access spans three entries and always takes the member's name token at offset 0
        ' and skips offset 1. Production 119 accepts any IExpression on the left, while 120 and
        ' 121 need an IScopeExpression there.
        Dim result As Object = SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.MemberAccess.__Production0.__Action(DirectCast(stack.Peek(2), Microsoft.Modeling.Languages.IExpression), DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.ParseTokenReference)))
        Return result
    End Function

    Private Function ExecProduction120(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.MemberAccess.__Production1.__Action(DirectCast(stack.Peek(2), Microsoft.Modeling.Languages.IScopeExpression), DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.ParseTokenReference)))
        Return result
    End Function

    Private Function ExecProduction121(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.MemberAccess.__Production2.__Action(DirectCast(stack.Peek(2), Microsoft.Modeling.Languages.IScopeExpression), DirectCast(stack.Peek(0), Microsoft.Modeling.Languages.ParseTokenReference)))
        Return result
    End Function

    Private Function ExecProduction122(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' Another ExecDefault form; as with production 10, the literal passed must match the
        ' method's number.
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(122, stack, New String() {Nothing}))
        Return result
    End Function

    Private Function ExecProduction123(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Dim result As Object = SetSourceInfo(1, stack, ExecDefault(123, stack, New String() {Nothing}))
        Return result
    End Function

End Class
End Namespace
