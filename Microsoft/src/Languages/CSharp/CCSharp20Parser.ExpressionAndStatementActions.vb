' Supplies the reduce actions for C# parser productions 106 to 214, with one private function per
' production. Each function reads the values of the rule's symbols from the parser stack by
' offset. It casts each value to the type the action expects and calls either the matching action
' under CSharpModule or, for pass-through rules, ExecDefault. It then passes the result through
' SetSourceInfo together with a symbol count, and returns it as Object. No function keeps any
' state, so all input arrives through the stack argument and all output leaves through the return
' value. List-shaped rules come in pairs: one rule starts the list from a single element, and the
' other combines a list built earlier with one more element.
Imports Microsoft.Modeling.Languages.Expressions
Imports Microsoft.Modeling.Languages.Statements
Imports Microsoft.Modeling.Languages.Types
Imports Microsoft.Modeling.Languages.TypeMembers
Imports Microsoft.Modeling.Languages

Namespace Languages.CSharp
    Partial Public Class CCSharp20Parser
        Inherits ParserBase
        ''' <summary>
        ''' Productions 106 to 109 read nothing from the stack. Each covers one symbol, so
        ''' SetSourceInfo gets a count of 1, and the CSharpModule action is called with no arguments
        ''' whatever token was matched.
        ''' </summary>
        Private Function ExecProduction106(productionId As Integer, stack As IStackState) As Object
            ' In every function here, the first argument to SetSourceInfo is larger than the
            ' highest Peek offset the function reads. For example, ExecProduction112 passes 4 and
            ' reads offsets 3 and 1. If a rule's length changes, this count and every offset in
            ' the function must be changed together.
            Dim value = SetSourceInfo(1, stack, CSharpModule.IntegralType.__Production7.__Action())
            Return value
        End Function
        Private Function ExecProduction107(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, CSharpModule.IntegralType.__Production8.__Action())
            Return value
        End Function
        Private Function ExecProduction108(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, CSharpModule.FloatingPointType.__Production0.__Action())
            Return value
        End Function
        Private Function ExecProduction109(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, CSharpModule.FloatingPointType.__Production1.__Action())
            Return value
        End Function
        ''' <summary>
        ''' First of the pass-through reductions. Instead of a CSharpModule action, ExecDefault
        ''' receives the production number as a literal and a one-element String array whose only
        ''' entry is Nothing. Its result is then wrapped with a count of 1. The literal repeats the
        ''' method's own number, so renumbering the method means editing both places.
        ''' </summary>
        Private Function ExecProduction110(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(110, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction111(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(111, stack, New String() {Nothing}))
            Return value
        End Function
        ''' <summary>
        ''' Reads the leading name at offset 3 and the type-argument list at offset 1 of a
        ''' four-symbol rule, leaving offsets 2 and 0 unread. Higher offsets lie further back in the
        ''' rule. If a slot holds a value of another reference type, CType throws
        ''' InvalidCastException before the action runs.
        ''' </summary>
        Private Function ExecProduction112(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(4, stack, CSharpModule.GenericMethodExpression.__Production0.__Action(CType(stack.Peek(3), Expressions.SimpleName), CType(stack.Peek(1), List(Of IScopeExpression))))
            Return value
        End Function
        ''' <summary>
        ''' Same four-symbol shape and offsets as ExecProduction112. The only difference is that the
        ''' leading value must already be an Expressions.MemberAccess rather than an
        ''' Expressions.SimpleName, and a different action is called.
        ''' </summary>
        Private Function ExecProduction113(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(4, stack, CSharpModule.GenericMethodExpression.__Production1.__Action(CType(stack.Peek(3), Expressions.MemberAccess), CType(stack.Peek(1), List(Of IScopeExpression))))
            Return value
        End Function
        ''' <summary>
        ''' The only input is a single token reference at offset 0, which matches the count of 1.
        ''' </summary>
        Private Function ExecProduction114(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, CSharpModule.SimpleName.__Production0.__Action(CType(stack.Peek(0), ParseTokenReference)))
            Return value
        End Function
        ''' <summary>
        ''' Starts a type-argument list from one IScopeExpression. ExecProduction116 then takes the
        ''' list built so far at offset 2 and the next element at offset 0. For three arguments,
        ''' this rule reduces once and that one reduces twice, and each later reduction sees the
        ''' previous result at offset 2.
        ''' </summary>
        Private Function ExecProduction115(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, CSharpModule.TypeArguments.__Production0.__Action(CType(stack.Peek(0), IScopeExpression)))
            Return value
        End Function
        ''' <summary>
        ''' Offset 1, which sits between the earlier list and the new element, is never passed to
        ''' the action.
        ''' </summary>
        Private Function ExecProduction116(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(3, stack, CSharpModule.TypeArguments.__Production1.__Action(CType(stack.Peek(2), List(Of IScopeExpression)), CType(stack.Peek(0), IScopeExpression)))
            Return value
        End Function
        ''' <summary>
        ''' All three MemberAccess rules read the left operand at offset 2 and the member token at
        ''' offset 0. This one accepts any IExpression. ExecProduction118 and ExecProduction119
        ''' require an IScopeExpression, so how the left side was reduced decides which action
        ''' receives the same token.
        ''' </summary>
        Private Function ExecProduction117(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(3, stack, CSharpModule.MemberAccess.__Production0.__Action(CType(stack.Peek(2), IExpression), CType(stack.Peek(0), ParseTokenReference)))
            Return value
        End Function
        Private Function ExecProduction118(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(3, stack, CSharpModule.MemberAccess.__Production1.__Action(CType(stack.Peek(2), IScopeExpression), CType(stack.Peek(0), ParseTokenReference)))
            Return value
        End Function
        ''' <summary>
        ''' Same offsets and input types as ExecProduction118; only the action called differs.
        ''' </summary>
        Private Function ExecProduction119(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(3, stack, CSharpModule.MemberAccess.__Production2.__Action(CType(stack.Peek(2), IScopeExpression), CType(stack.Peek(0), ParseTokenReference)))
            Return value
        End Function
        ''' <summary>
        ''' Two more pass-through rules; each hands its own number to ExecDefault.
        ''' </summary>
        Private Function ExecProduction120(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(120, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction121(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(121, stack, New String() {Nothing}))
            Return value
        End Function
        ''' <summary>
        ''' The widest GenericType rule spans six symbols. It reads a scope at offset 5, a name
        ''' token at offset 3 and a type-argument list at offset 1, and skips offsets 4, 2 and 0.
        ''' </summary>
        Private Function ExecProduction122(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(6, stack, CSharpModule.GenericType.__Production0.__Action(CType(stack.Peek(5), IScopeExpression), CType(stack.Peek(3), ParseTokenReference), CType(stack.Peek(1), List(Of IScopeExpression))))
            Return value
        End Function
        ''' <summary>
        ''' Spans three symbols but hands only the token at offset 0 to the action. The two earlier
        ''' symbols influence only what SetSourceInfo records.
        ''' </summary>
        Private Function ExecProduction123(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(3, stack, CSharpModule.GenericType.__Production1.__Action(CType(stack.Peek(0), ParseTokenReference)))
            Return value
        End Function
        ''' <summary>
        ''' Reads the same token and list offsets as ExecProduction125 (3 and 1). Its count is 6
        ''' instead of 4, however, so the recorded range also covers two leading symbols whose
        ''' values are dropped.
        ''' </summary>
        Private Function ExecProduction124(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(6, stack, CSharpModule.GenericType.__Production2.__Action(CType(stack.Peek(3), ParseTokenReference), CType(stack.Peek(1), List(Of IScopeExpression))))
            Return value
        End Function
        Private Function ExecProduction125(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(4, stack, CSharpModule.GenericType.__Production3.__Action(CType(stack.Peek(3), ParseTokenReference), CType(stack.Peek(1), List(Of IScopeExpression))))
            Return value
        End Function
        ''' <summary>
        ''' Start of a run of pass-through reductions, productions 126 to 139, each with a count of
        ''' 1 and its own number passed to ExecDefault.
        ''' </summary>
        Private Function ExecProduction126(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(126, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction127(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(127, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction128(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(128, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction129(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(129, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction130(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(130, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction131(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(131, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction132(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(132, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction133(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(133, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction134(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(134, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction135(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(135, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction136(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(136, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction137(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(137, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction138(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(138, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction139(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(139, stack, New String() {Nothing}))
            Return value
        End Function
        ''' <summary>
        ''' Reads four of seven symbols: the element type at offset 5, the dimension expressions at
        ''' 3, a List(Of List(Of String)) at 1 and the initializer at 0. Offsets 6, 4 and 2 are
        ''' skipped. A wrong type in any of the four slots fails the cast before the action runs.
        ''' </summary>
        Private Function ExecProduction140(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(7, stack, CSharpModule.ArrayCreationExpression.__Production0.__Action(CType(stack.Peek(5), IScopeExpression), CType(stack.Peek(3), List(Of IExpression)), CType(stack.Peek(1), List(Of List(Of String))), CType(stack.Peek(0), Expressions.ArrayInitializer)))
            Return value
        End Function
        ''' <summary>
        ''' The second array-creation rule starts from an ArrayTypeExpression already reduced at
        ''' offset 1 and the initializer at offset 0. It never reads the first of its three symbols.
        ''' </summary>
        Private Function ExecProduction141(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(3, stack, CSharpModule.ArrayCreationExpression.__Production1.__Action(CType(stack.Peek(1), ArrayTypeExpression), CType(stack.Peek(0), Expressions.ArrayInitializer)))
            Return value
        End Function
        ''' <summary>
        ''' Starts an expression list from a single IExpression. ExecProduction143 extends it,
        ''' reading the list at offset 2 and the next expression at offset 0. For two expressions,
        ''' this rule reduces the first and ExecProduction143 then pairs that result with the
        ''' second.
        ''' </summary>
        Private Function ExecProduction142(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, CSharpModule.ExpressionList.__Production0.__Action(CType(stack.Peek(0), IExpression)))
            Return value
        End Function
        Private Function ExecProduction143(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(3, stack, CSharpModule.ExpressionList.__Production1.__Action(CType(stack.Peek(2), List(Of IExpression)), CType(stack.Peek(0), IExpression)))
            Return value
        End Function
        ''' <summary>
        ''' Reads the expression list at offset 1 of three symbols. ExecProduction145 reads it at
        ''' offset 2 of four, so that rule has one extra symbol after the list whose value is
        ''' dropped.
        ''' </summary>
        Private Function ExecProduction144(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(3, stack, CSharpModule.ArrayInitializer.__Production0.__Action(CType(stack.Peek(1), List(Of IExpression))))
            Return value
        End Function
        Private Function ExecProduction145(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(4, stack, CSharpModule.ArrayInitializer.__Production1.__Action(CType(stack.Peek(2), List(Of IExpression))))
            Return value
        End Function
        ''' <summary>
        ''' Same start-and-extend pair as ExecProduction142 and ExecProduction143. It yields a
        ''' List(Of IExpression), which is the type both ArrayInitializer rules cast their list slot
        ''' to.
        ''' </summary>
        Private Function ExecProduction146(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, CSharpModule.VariableInitializerList.__Production0.__Action(CType(stack.Peek(0), IExpression)))
            Return value
        End Function
        Private Function ExecProduction147(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(3, stack, CSharpModule.VariableInitializerList.__Production1.__Action(CType(stack.Peek(2), List(Of IExpression)), CType(stack.Peek(0), IExpression)))
            Return value
        End Function
        ''' <summary>
        ''' Two pass-through reductions between the initializer rules and the literal rules.
        ''' </summary>
        Private Function ExecProduction148(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(148, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction149(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(149, stack, New String() {Nothing}))
            Return value
        End Function
        ''' <summary>
        ''' Productions 150 and 155 read their single value as String, while 151 to 154 read a
        ''' ParseTokenReference. For 150 and 155, the symbol must therefore carry a string value
        ''' rather than a token reference.
        ''' </summary>
        Private Function ExecProduction150(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, CSharpModule.Literal.__Production0.__Action(CType(stack.Peek(0), String)))
            Return value
        End Function
        Private Function ExecProduction151(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, CSharpModule.Literal.__Production1.__Action(CType(stack.Peek(0), ParseTokenReference)))
            Return value
        End Function
        Private Function ExecProduction152(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, CSharpModule.Literal.__Production2.__Action(CType(stack.Peek(0), ParseTokenReference)))
            Return value
        End Function
        Private Function ExecProduction153(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, CSharpModule.Literal.__Production3.__Action(CType(stack.Peek(0), ParseTokenReference)))
            Return value
        End Function
        Private Function ExecProduction154(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, CSharpModule.Literal.__Production4.__Action(CType(stack.Peek(0), ParseTokenReference)))
            Return value
        End Function
        Private Function ExecProduction155(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, CSharpModule.Literal.__Production5.__Action(CType(stack.Peek(0), String)))
            Return value
        End Function
        ''' <summary>
        ''' Passes only the inner expression at offset 1 to the action. The count of 3 still makes
        ''' SetSourceInfo cover the two surrounding symbols as well.
        ''' </summary>
        Private Function ExecProduction156(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(3, stack, CSharpModule.ParenthesizedExpression.__Production0.__Action(CType(stack.Peek(1), IExpression)))
            Return value
        End Function
        ''' <summary>
        ''' Pass-through reductions for productions 157 to 160.
        ''' </summary>
        Private Function ExecProduction157(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(157, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction158(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(158, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction159(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(159, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction160(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(160, stack, New String() {Nothing}))
            Return value
        End Function
        ''' <summary>
        ''' Uses the same offsets as ExecProduction117, with the left operand at 2 and the token at
        ''' 0. Only the action differs.
        ''' </summary>
        Private Function ExecProduction161(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(3, stack, CSharpModule.PointerMemberAccess.__Production0.__Action(CType(stack.Peek(2), IExpression), CType(stack.Peek(0), ParseTokenReference)))
            Return value
        End Function
        ''' <summary>
        ''' SizeofExpression, DefaultValueExpression and the first two TypeofExpression rules all
        ''' read one IScopeExpression at offset 1 of four symbols, and skip offsets 3, 2 and 0.
        ''' </summary>
        Private Function ExecProduction162(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(4, stack, CSharpModule.SizeofExpression.__Production0.__Action(CType(stack.Peek(1), IScopeExpression)))
            Return value
        End Function
        ''' <summary>
        ''' Reads the target expression at offset 3 and the index expression list at offset 1, the
        ''' same list type that ExecProduction142 and ExecProduction143 build.
        ''' </summary>
        Private Function ExecProduction163(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(4, stack, CSharpModule.ElementAccess.__Production0.__Action(CType(stack.Peek(3), IExpression), CType(stack.Peek(1), List(Of IExpression))))
            Return value
        End Function
        ''' <summary>
        ''' ThisAccess and BaseAccess take no inputs. Each result depends only on which rule was
        ''' reduced.
        ''' </summary>
        Private Function ExecProduction164(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, CSharpModule.ThisAccess.__Production0.__Action())
            Return value
        End Function
        Private Function ExecProduction165(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, CSharpModule.BaseAccess.__Production0.__Action())
            Return value
        End Function
        ''' <summary>
        ''' Reads the signature at offset 1 and the block at offset 0 of three symbols, leaving the
        ''' leading symbol unread.
        ''' </summary>
        Private Function ExecProduction166(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(3, stack, CSharpModule.AnonymousDelegateExpression.__Production0.__Action(CType(stack.Peek(1), SignatureDeclaration), CType(stack.Peek(0), Statements.Block)))
            Return value
        End Function
        Private Function ExecProduction167(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(4, stack, CSharpModule.DefaultValueExpression.__Production0.__Action(CType(stack.Peek(1), IScopeExpression)))
            Return value
        End Function
        Private Function ExecProduction168(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(4, stack, CSharpModule.TypeofExpression.__Production0.__Action(CType(stack.Peek(1), IScopeExpression)))
            Return value
        End Function
        Private Function ExecProduction169(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(4, stack, CSharpModule.TypeofExpression.__Production1.__Action(CType(stack.Peek(1), IScopeExpression)))
            Return value
        End Function
        ''' <summary>
        ''' Unlike ExecProduction168 and ExecProduction169, this TypeofExpression rule passes
        ''' nothing to its action, although the count of 4 is kept.
        ''' </summary>
        Private Function ExecProduction170(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(4, stack, CSharpModule.TypeofExpression.__Production2.__Action())
            Return value
        End Function
        ''' <summary>
        ''' ExecProduction171 and ExecProduction172 share the same shape, an IExpression at offset 1
        ''' of four, and differ only in the action called.
        ''' </summary>
        Private Function ExecProduction171(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(4, stack, CSharpModule.OverflowControlExpression.__Production0.__Action(CType(stack.Peek(1), IExpression)))
            Return value
        End Function
        Private Function ExecProduction172(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(4, stack, CSharpModule.OverflowControlExpression.__Production1.__Action(CType(stack.Peek(1), IExpression)))
            Return value
        End Function
        ''' <summary>
        ''' The two-symbol form reads the name token at offset 1 and the list at offset 0.
        ''' ExecProduction174 and ExecProduction175 add a leading IScopeExpression at offset 3 and
        ''' skip offset 2.
        ''' </summary>
        Private Function ExecProduction173(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(2, stack, CSharpModule.UnboundTypeName.__Production0.__Action(CType(stack.Peek(1), ParseTokenReference), CType(stack.Peek(0), List(Of IScopeExpression))))
            Return value
        End Function
        Private Function ExecProduction174(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(4, stack, CSharpModule.UnboundTypeName.__Production1.__Action(CType(stack.Peek(3), IScopeExpression), CType(stack.Peek(1), ParseTokenReference), CType(stack.Peek(0), List(Of IScopeExpression))))
            Return value
        End Function
        Private Function ExecProduction175(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(4, stack, CSharpModule.UnboundTypeName.__Production2.__Action(CType(stack.Peek(3), IScopeExpression), CType(stack.Peek(1), ParseTokenReference), CType(stack.Peek(0), List(Of IScopeExpression))))
            Return value
        End Function
        ''' <summary>
        ''' The value at offset 1 is cast to Nullable(Of Integer). If the slot is Nothing, the
        ''' action receives a value without HasValue rather than a failed cast.
        ''' </summary>
        Private Function ExecProduction176(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(3, stack, CSharpModule.GenericDimensionSpecifier.__Production0.__Action(CType(stack.Peek(1), Nullable(Of Integer))))
            Return value
        End Function
        ''' <summary>
        ''' The first Commas rule reads nothing. ExecProduction178 reads an Integer at offset 1 of
        ''' two symbols. In Visual Basic, CType of Nothing to Integer gives 0, so an empty slot
        ''' reaches that action as 0 instead of throwing.
        ''' </summary>
        Private Function ExecProduction177(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, CSharpModule.Commas.__Production0.__Action())
            Return value
        End Function
        Private Function ExecProduction178(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(2, stack, CSharpModule.Commas.__Production1.__Action(CType(stack.Peek(1), Integer)))
            Return value
        End Function
        ''' <summary>
        ''' Reads the SignatureDeclaration at offset 1 of three symbols; the first and last symbols
        ''' are not read.
        ''' </summary>
        Private Function ExecProduction179(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(3, stack, CSharpModule.AnonymousMethodSignature.__Production0.__Action(CType(stack.Peek(1), SignatureDeclaration)))
            Return value
        End Function
        ''' <summary>
        ''' Reads the statement list at offset 1 of three symbols, whereas the Block rules read it
        ''' at offset 1 of four.
        ''' </summary>
        Private Function ExecProduction180(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(3, stack, CSharpModule.TopLevelBlock.__Production0.__Action(CType(stack.Peek(1), List(Of IStatement))))
            Return value
        End Function
        ''' <summary>
        ''' Pass-through reductions for productions 181 to 183.
        ''' </summary>
        Private Function ExecProduction181(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(181, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction182(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(182, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction183(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(183, stack, New String() {Nothing}))
            Return value
        End Function
        ''' <summary>
        ''' Covers two symbols but passes nothing to the action.
        ''' </summary>
        Private Function ExecProduction184(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(2, stack, CSharpModule.Statement.__Production3.__Action())
            Return value
        End Function
        ''' <summary>
        ''' Reads the label token at offset 2 and the labelled statement at offset 0, so the
        ''' statement is reduced before this rule runs.
        ''' </summary>
        Private Function ExecProduction185(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(3, stack, CSharpModule.LabeledStatement.__Production0.__Action(CType(stack.Peek(2), ParseTokenReference), CType(stack.Peek(0), IStatement)))
            Return value
        End Function
        ''' <summary>
        ''' Reads the declaration at offset 1 and leaves the final symbol unread. ExecProduction187
        ''' has the same shape but requires a LocalConstantDeclaration instead of a
        ''' LocalVariableDeclaration.
        ''' </summary>
        Private Function ExecProduction186(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(2, stack, CSharpModule.DeclarationStatement.__Production0.__Action(CType(stack.Peek(1), LocalVariableDeclaration)))
            Return value
        End Function
        Private Function ExecProduction187(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(2, stack, CSharpModule.DeclarationStatement.__Production1.__Action(CType(stack.Peek(1), LocalConstantDeclaration)))
            Return value
        End Function
        ''' <summary>
        ''' Pass-through reductions for productions 188 to 199, each with a count of 1.
        ''' </summary>
        Private Function ExecProduction188(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(188, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction189(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(189, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction190(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(190, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction191(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(191, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction192(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(192, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction193(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(193, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction194(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(194, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction195(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(195, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction196(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(196, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction197(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(197, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction198(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(198, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction199(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(199, stack, New String() {Nothing}))
            Return value
        End Function
        ''' <summary>
        ''' Both Block rules read a List(Of IStatement) at offset 1 of four symbols and skip offsets
        ''' 3, 2 and 0. They differ only in the action called.
        ''' </summary>
        Private Function ExecProduction200(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(4, stack, CSharpModule.Block.__Production0.__Action(CType(stack.Peek(1), List(Of IStatement))))
            Return value
        End Function
        Private Function ExecProduction201(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(4, stack, CSharpModule.Block.__Production1.__Action(CType(stack.Peek(1), List(Of IStatement))))
            Return value
        End Function
        ''' <summary>
        ''' A one-symbol statement rule that passes no value to its action.
        ''' </summary>
        Private Function ExecProduction202(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, CSharpModule.EpsStatement.__Production0.__Action())
            Return value
        End Function
        ''' <summary>
        ''' All three ExpressionStatement rules read offset 1 of two symbols. ExecProduction205
        ''' narrows the cast to Assignment, so any other expression type in that slot throws
        ''' InvalidCastException.
        ''' </summary>
        Private Function ExecProduction203(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(2, stack, CSharpModule.ExpressionStatement.__Production0.__Action(CType(stack.Peek(1), IExpression)))
            Return value
        End Function
        Private Function ExecProduction204(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(2, stack, CSharpModule.ExpressionStatement.__Production1.__Action(CType(stack.Peek(1), IExpression)))
            Return value
        End Function
        Private Function ExecProduction205(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(2, stack, CSharpModule.ExpressionStatement.__Production2.__Action(CType(stack.Peek(1), Assignment)))
            Return value
        End Function
        ''' <summary>
        ''' Last run of pass-through reductions, productions 206 to 214, each handing its own number
        ''' to ExecDefault with a count of 1.
        ''' </summary>
        Private Function ExecProduction206(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(206, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction207(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(207, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction208(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(208, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction209(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(209, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction210(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(210, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction211(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(211, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction212(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(212, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction213(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(213, stack, New String() {Nothing}))
            Return value
        End Function
        Private Function ExecProduction214(productionId As Integer, stack As IStackState) As Object
            Dim value = SetSourceInfo(1, stack, ExecDefault(214, stack, New String() {Nothing}))
            Return value
        End Function
    End Class
End Namespace
