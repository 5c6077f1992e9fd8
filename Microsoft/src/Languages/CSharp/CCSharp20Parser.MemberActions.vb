' Builds syntax-tree values for interface, struct and class member declarations each time the
' parser reduces one of these grammar productions. Each ExecProductionN method reads the values of
' the rule's symbols from the parse stack by their offset from the top, where a higher offset
' means an earlier symbol in the rule. It casts them to the types the CSharpModule action expects,
' calls that action, and passes the result to SetSourceInfo along with the number of stack entries
' the rule spans. Symbols the action does not need are counted in that span but never read. Rules
' with no action of their own go through ExecDefault. List rules depend on the shorter list having
' been reduced, and left on the stack, before the item that extends it.
Imports Microsoft.Modeling.Languages
Imports Microsoft.Modeling.Languages.Types
Imports Microsoft.Modeling.Languages.TypeMembers

Namespace Languages.CSharp

    Partial Public Class CCSharp20Parser
        Inherits ParserBase

        ''' <summary>
        ''' Starts an interface constraint list from the single scope expression on top of the
        ''' stack. The rule spans one entry, so SetSourceInfo receives 1.
        ''' </summary>
        Private Function ExecProduction395(productionId As Integer, stack As IStackState) As Object
            ' Visual Basic evaluates the arguments before the call, so the action always finishes
            ' before SetSourceInfo is entered. If a cast or the action throws, SetSourceInfo is
            ' never called.
            Dim res As Object = SetSourceInfo(1, stack, CSharpModule.InterfaceConstraints.__Production0.__Action(
                CType(stack.Peek(0), IScopeExpression)))
            Return res
        End Function
        ''' <summary>
        ''' Extends the list. Peek(2) is the list left by earlier reductions, Peek(0) is the next
        ''' expression, and the entry at Peek(1) between them is not read. For three expressions,
        ''' 395 runs once for the first one and this method runs twice, each time receiving the
        ''' value the previous step left on the stack.
        ''' </summary>
        Private Function ExecProduction396(productionId As Integer, stack As IStackState) As Object
            ' CType throws InvalidCastException if the entry at Peek(2) is not a List(Of
            ' IScopeExpression). A Nothing entry passes through to the action as Nothing.
            Dim res As Object = SetSourceInfo(3, stack, CSharpModule.InterfaceConstraints.__Production1.__Action(
                CType(stack.Peek(2), List(Of IScopeExpression)),
                CType(stack.Peek(0), IScopeExpression)))
            Return res
        End Function
        ''' <summary>
        ''' Productions 397 and 398 have no dedicated action. Each hands ExecDefault its own
        ''' production number as a literal, together with a one-element String array holding
        ''' Nothing, and records a span of one entry.
        ''' </summary>
        Private Function ExecProduction397(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(1, stack, ExecDefault(397, stack, New String() {
                Nothing}))
            Return res
        End Function
        Private Function ExecProduction398(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(1, stack, ExecDefault(398, stack, New String() {
                Nothing}))
            Return res
        End Function
        ''' <summary>
        ''' Type parameter lists use the same one-item start (399) and list-plus-item extension
        ''' (400) as the interface constraint lists above.
        ''' </summary>
        Private Function ExecProduction399(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(1, stack, CSharpModule.TypeParameters.__Production0.__Action(
                CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.Types.TypeParameter)))
            Return res
        End Function
        ''' <summary>
        ''' The list is at Peek(2) and the new parameter is at Peek(0). The entry at Peek(1) is
        ''' inside the span of 3 but is not passed.
        ''' </summary>
        Private Function ExecProduction400(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(3, stack, CSharpModule.TypeParameters.__Production1.__Action(
                CType(stack.Peek(2), List(Of Global.Microsoft.Modeling.Languages.Types.TypeParameter)),
                CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.Types.TypeParameter)))
            Return res
        End Function
        ''' <summary>
        ''' A type parameter spans two entries: its attribute sections at Peek(1) come before the
        ''' identifier token at Peek(0).
        ''' </summary>
        Private Function ExecProduction401(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(2, stack, CSharpModule.TypeParameter.__Production0.__Action(
                CType(stack.Peek(1), List(Of AttributeSection)),
                CType(stack.Peek(0), ParseTokenReference)))
            Return res
        End Function
        ''' <summary>
        ''' Wraps the single token on the stack as the Partial value.
        ''' </summary>
        Private Function ExecProduction402(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(1, stack, CSharpModule.Partial.__Production0.__Action(
                CType(stack.Peek(0), ParseTokenReference)))
            Return res
        End Function
        ''' <summary>
        ''' The span is 2, but only the interface type list at Peek(0) reaches the action. The entry
        ''' before it is counted by SetSourceInfo without being read.
        ''' </summary>
        Private Function ExecProduction403(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(2, stack, CSharpModule.InterfaceBase.__Production0.__Action(
                CType(stack.Peek(0), List(Of IScopeExpression))))
            Return res
        End Function
        ''' <summary>
        ''' The member list sits in the middle of a three-entry span at Peek(1). The entries at
        ''' Peek(2) and Peek(0) on either side are counted but not passed.
        ''' </summary>
        Private Function ExecProduction404(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(3, stack, CSharpModule.InterfaceBody.__Production0.__Action(
                CType(stack.Peek(1), List(Of IInterfaceMemberDecl))))
            Return res
        End Function
        ''' <summary>
        ''' Productions 405 through 408 all take the same ExecDefault route as 397, each passing its
        ''' own literal number.
        ''' </summary>
        Private Function ExecProduction405(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(1, stack, ExecDefault(405, stack, New String() {
                Nothing}))
            Return res
        End Function
        Private Function ExecProduction406(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(1, stack, ExecDefault(406, stack, New String() {
                Nothing}))
            Return res
        End Function
        Private Function ExecProduction407(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(1, stack, ExecDefault(407, stack, New String() {
                Nothing}))
            Return res
        End Function
        Private Function ExecProduction408(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(1, stack, ExecDefault(408, stack, New String() {
                Nothing}))
            Return res
        End Function
        ''' <summary>
        ''' An interface method spans ten entries. The offsets read are 9, 8, 7, 6, 5, 3 and 1, so
        ''' entries 4, 2 and 0 are skipped and the action gets seven arguments. Adding a symbol to
        ''' this rule shifts every offset above it and the span of 10 together.
        ''' </summary>
        Private Function ExecProduction409(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(10, stack, CSharpModule.InterfaceMethodDeclaration.__Production0.__Action(
                CType(stack.Peek(9), List(Of AttributeSection)),
                CType(stack.Peek(8), List(Of MemberModifierCode)),
                CType(stack.Peek(7), IScopeExpression),
                CType(stack.Peek(6), ParseTokenReference),
                CType(stack.Peek(5), List(Of Global.Microsoft.Modeling.Languages.Types.TypeParameter)),
                CType(stack.Peek(3), SignatureDeclaration),
                CType(stack.Peek(1), List(Of TypeParameterConstraint))))
            Return res
        End Function
        ''' <summary>
        ''' An interface property spans seven entries. The accessor list is at Peek(1), and entries
        ''' 2 and 0 are not passed. Its name is a plain token, whereas the class property rule (436)
        ''' uses a MemberName.
        ''' </summary>
        Private Function ExecProduction410(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(7, stack, CSharpModule.InterfacePropertyDeclaration.__Production0.__Action(
                CType(stack.Peek(6), List(Of AttributeSection)),
                CType(stack.Peek(5), List(Of MemberModifierCode)),
                CType(stack.Peek(4), IScopeExpression),
                CType(stack.Peek(3), ParseTokenReference),
                CType(stack.Peek(1), List(Of InterfaceAccessor))))
            Return res
        End Function
        ''' <summary>
        ''' An interface event spans six entries. One unread entry at Peek(3) separates the
        ''' modifiers at Peek(4) from the type at Peek(2), and the final entry at Peek(0) is not
        ''' read.
        ''' </summary>
        Private Function ExecProduction411(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(6, stack, CSharpModule.InterfaceEventDeclaration.__Production0.__Action(
                CType(stack.Peek(5), List(Of AttributeSection)),
                CType(stack.Peek(4), List(Of MemberModifierCode)),
                CType(stack.Peek(2), IScopeExpression),
                CType(stack.Peek(1), ParseTokenReference)))
            Return res
        End Function
        ''' <summary>
        ''' An interface indexer spans ten entries like the interface method, but it passes no name
        ''' token. Only offsets 9, 8, 7, 4 and 1 are read.
        ''' </summary>
        Private Function ExecProduction412(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(10, stack, CSharpModule.InterfaceIndexerDeclaration.__Production0.__Action(
                CType(stack.Peek(9), List(Of AttributeSection)),
                CType(stack.Peek(8), List(Of MemberModifierCode)),
                CType(stack.Peek(7), IScopeExpression),
                CType(stack.Peek(4), SignatureDeclaration),
                CType(stack.Peek(1), List(Of InterfaceAccessor))))
            Return res
        End Function
        ''' <summary>
        ''' Productions 413 to 416 pick between four accessor actions, Production0 to Production3.
        ''' 413 and 414 read one attribute list at Peek(2) within a span of 3. 415 and 416 read two
        ''' lists, at Peek(5) and Peek(2), within a span of 6. Paired productions have identical
        ''' argument shapes, so only the chosen action tells them apart.
        ''' </summary>
        Private Function ExecProduction413(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(3, stack, CSharpModule.InterfaceAccessors.__Production0.__Action(
                CType(stack.Peek(2), List(Of AttributeSection))))
            Return res
        End Function
        Private Function ExecProduction414(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(3, stack, CSharpModule.InterfaceAccessors.__Production1.__Action(
                CType(stack.Peek(2), List(Of AttributeSection))))
            Return res
        End Function
        Private Function ExecProduction415(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(6, stack, CSharpModule.InterfaceAccessors.__Production2.__Action(
                CType(stack.Peek(5), List(Of AttributeSection)),
                CType(stack.Peek(2), List(Of AttributeSection))))
            Return res
        End Function
        Private Function ExecProduction416(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(6, stack, CSharpModule.InterfaceAccessors.__Production3.__Action(
                CType(stack.Peek(5), List(Of AttributeSection)),
                CType(stack.Peek(2), List(Of AttributeSection))))
            Return res
        End Function
        ''' <summary>
        ''' Interface type lists follow the same start (417) and extend (418) pattern, with the
        ''' accumulated list at Peek(2) and the new type at Peek(0).
        ''' </summary>
        Private Function ExecProduction417(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(1, stack, CSharpModule.InterfaceTypeList.__Production0.__Action(
                CType(stack.Peek(0), IScopeExpression)))
            Return res
        End Function
        Private Function ExecProduction418(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(3, stack, CSharpModule.InterfaceTypeList.__Production1.__Action(
                CType(stack.Peek(2), List(Of IScopeExpression)),
                CType(stack.Peek(0), IScopeExpression)))
            Return res
        End Function
        ''' <summary>
        ''' Mirrors production 403: the span is two entries, but only the type list on top is
        ''' passed.
        ''' </summary>
        Private Function ExecProduction419(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(2, stack, CSharpModule.StructInterfaces.__Production0.__Action(
                CType(stack.Peek(0), List(Of IScopeExpression))))
            Return res
        End Function
        ''' <summary>
        ''' Mirrors the interface body (404): the member list sits at Peek(1) between two unread
        ''' entries. Here the elements are IMemberDeclaration rather than IInterfaceMemberDecl.
        ''' </summary>
        Private Function ExecProduction420(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(3, stack, CSharpModule.StructBody.__Production0.__Action(
                CType(stack.Peek(1), List(Of IMemberDeclaration))))
            Return res
        End Function
        ''' <summary>
        ''' Productions 421 through 429, nine in all, share the ExecDefault route and differ only in
        ''' the literal number they pass.
        ''' </summary>
        Private Function ExecProduction421(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(1, stack, ExecDefault(421, stack, New String() {
                Nothing}))
            Return res
        End Function
        Private Function ExecProduction422(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(1, stack, ExecDefault(422, stack, New String() {
                Nothing}))
            Return res
        End Function
        Private Function ExecProduction423(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(1, stack, ExecDefault(423, stack, New String() {
                Nothing}))
            Return res
        End Function
        Private Function ExecProduction424(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(1, stack, ExecDefault(424, stack, New String() {
                Nothing}))
            Return res
        End Function
        Private Function ExecProduction425(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(1, stack, ExecDefault(425, stack, New String() {
                Nothing}))
            Return res
        End Function
        Private Function ExecProduction426(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(1, stack, ExecDefault(426, stack, New String() {
                Nothing}))
            Return res
        End Function
        Private Function ExecProduction427(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(1, stack, ExecDefault(427, stack, New String() {
                Nothing}))
            Return res
        End Function
        Private Function ExecProduction428(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(1, stack, ExecDefault(428, stack, New String() {
                Nothing}))
            Return res
        End Function
        Private Function ExecProduction429(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(1, stack, ExecDefault(429, stack, New String() {
                Nothing}))
            Return res
        End Function
        ''' <summary>
        ''' A constant declaration spans six entries. It reads the attributes at Peek(5), the
        ''' modifiers at Peek(4), the type at Peek(2) and the declarator list at Peek(1). Entries 3
        ''' and 0 are skipped.
        ''' </summary>
        Private Function ExecProduction430(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(6, stack, CSharpModule.ConstantDeclaration.__Production0.__Action(
                CType(stack.Peek(5), List(Of AttributeSection)),
                CType(stack.Peek(4), List(Of MemberModifierCode)),
                CType(stack.Peek(2), IScopeExpression),
                CType(stack.Peek(1), List(Of ConstantDeclarator))))
            Return res
        End Function
        ''' <summary>
        ''' A field declaration spans five entries and reads offsets 4 through 1 in order. Only the
        ''' last entry, at Peek(0), is left out.
        ''' </summary>
        Private Function ExecProduction431(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(5, stack, CSharpModule.FieldDeclaration.__Production0.__Action(
                CType(stack.Peek(4), List(Of AttributeSection)),
                CType(stack.Peek(3), List(Of MemberModifierCode)),
                CType(stack.Peek(2), IScopeExpression),
                CType(stack.Peek(1), List(Of Global.Microsoft.Modeling.Languages.TypeMembers.VariableDeclarator))))
            Return res
        End Function
        Private Function ExecProduction432(productionId As Integer, stack As IStackState) As Object
            ' This action takes no arguments at all, although SetSourceInfo still counts two stack
            ' entries for the rule.
            Dim res As Object = SetSourceInfo(2, stack, CSharpModule.FieldDeclaration.__Production1.__Action(
                ))
            Return res
        End Function
        Private Function ExecProduction433(productionId As Integer, stack As IStackState) As Object
            ' The method header at Peek(1) and the body block at Peek(0) form a two-entry span.
            ' Production 434 has the same span but passes only the header, so its Peek(0) entry is
            ' never read as a Block.
            Dim res As Object = SetSourceInfo(2, stack, CSharpModule.MethodDeclaration.__Production0.__Action(
                CType(stack.Peek(1), MethodHeader),
                CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.Statements.Block)))
            Return res
        End Function
        Private Function ExecProduction434(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(2, stack, CSharpModule.MethodDeclaration.__Production1.__Action(
                CType(stack.Peek(1), MethodHeader)))
            Return res
        End Function
        Private Function ExecProduction435(productionId As Integer, stack As IStackState) As Object
            ' An operator declaration passes all four of its entries, from the attributes at
            ' Peek(3) down to the block at Peek(0).
            Dim res As Object = SetSourceInfo(4, stack, CSharpModule.OperatorDeclaration.__Production0.__Action(
                CType(stack.Peek(3), List(Of AttributeSection)),
                CType(stack.Peek(2), List(Of MemberModifierCode)),
                CType(stack.Peek(1), MethodHeader),
                CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.Statements.Block)))
            Return res
        End Function
        ''' <summary>
        ''' A class property spans seven entries. Its name comes from a MemberName, built by 458 or
        ''' 459, at Peek(3), and its accessor list, built by 448 to 451, at Peek(1). Entries 2 and 0
        ''' are not read.
        ''' </summary>
        Private Function ExecProduction436(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(7, stack, CSharpModule.PropertyDeclaration.__Production0.__Action(
                CType(stack.Peek(6), List(Of AttributeSection)),
                CType(stack.Peek(5), List(Of MemberModifierCode)),
                CType(stack.Peek(4), IScopeExpression),
                CType(stack.Peek(3), Global.Microsoft.Modeling.Languages.TypeMembers.MemberName),
                CType(stack.Peek(1), List(Of AccessorDeclaration))))
            Return res
        End Function
        ''' <summary>
        ''' Two event forms exist. 437 has a six-entry span with a variable declarator list at
        ''' Peek(1). 438 has an eight-entry span with a MemberName at Peek(3) and an event accessor
        ''' list at Peek(1).
        ''' </summary>
        Private Function ExecProduction437(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(6, stack, CSharpModule.EventDeclaration.__Production0.__Action(
                CType(stack.Peek(5), List(Of AttributeSection)),
                CType(stack.Peek(4), List(Of MemberModifierCode)),
                CType(stack.Peek(2), IScopeExpression),
                CType(stack.Peek(1), List(Of Global.Microsoft.Modeling.Languages.TypeMembers.VariableDeclarator))))
            Return res
        End Function
        Private Function ExecProduction438(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(8, stack, CSharpModule.EventDeclaration.__Production1.__Action(
                CType(stack.Peek(7), List(Of AttributeSection)),
                CType(stack.Peek(6), List(Of MemberModifierCode)),
                CType(stack.Peek(4), IScopeExpression),
                CType(stack.Peek(3), Global.Microsoft.Modeling.Languages.TypeMembers.MemberName),
                CType(stack.Peek(1), List(Of EventAccessorDeclaration))))
            Return res
        End Function
        Private Function ExecProduction439(productionId As Integer, stack As IStackState) As Object
            ' An indexer declaration spans six entries. It takes its declarator, built by 446 or
            ' 447, at Peek(3) and its accessor list at Peek(1).
            Dim res As Object = SetSourceInfo(6, stack, CSharpModule.IndexerDeclaration.__Production0.__Action(
                CType(stack.Peek(5), List(Of AttributeSection)),
                CType(stack.Peek(4), List(Of MemberModifierCode)),
                CType(stack.Peek(3), Global.Microsoft.Modeling.Languages.TypeMembers.IndexerDeclarator),
                CType(stack.Peek(1), List(Of AccessorDeclaration))))
            Return res
        End Function
        Private Function ExecProduction440(productionId As Integer, stack As IStackState) As Object
            ' A constructor declaration passes all four of its entries: the attributes, modifiers,
            ' declarator (from 441) and body block.
            Dim res As Object = SetSourceInfo(4, stack, CSharpModule.ConstructorDeclaration.__Production0.__Action(
                CType(stack.Peek(3), List(Of AttributeSection)),
                CType(stack.Peek(2), List(Of MemberModifierCode)),
                CType(stack.Peek(1), Global.Microsoft.Modeling.Languages.TypeMembers.ConstructorDeclarator),
                CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.Statements.Block)))
            Return res
        End Function
        Private Function ExecProduction441(productionId As Integer, stack As IStackState) As Object
            ' A constructor declarator spans five entries. The name token is at Peek(4), the
            ' signature at Peek(2) and the initializer at Peek(0), and entries 3 and 1 are
            ' skipped. The initializer value comes from 444 or 445.
            Dim res As Object = SetSourceInfo(5, stack, CSharpModule.ConstructorDeclarator.__Production0.__Action(
                CType(stack.Peek(4), ParseTokenReference),
                CType(stack.Peek(2), SignatureDeclaration),
                CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.TypeMembers.ConstructorInitializer)))
            Return res
        End Function
        ''' <summary>
        ''' Production 442 uses ExecDefault. Production 443 calls an argument-free ConstructorBody
        ''' action over one entry, so neither reads a Block from the stack.
        ''' </summary>
        Private Function ExecProduction442(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(1, stack, ExecDefault(442, stack, New String() {
                Nothing}))
            Return res
        End Function
        Private Function ExecProduction443(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(1, stack, CSharpModule.ConstructorBody.__Production1.__Action(
                ))
            Return res
        End Function
        Private Function ExecProduction444(productionId As Integer, stack As IStackState) As Object
            ' Productions 444 and 445 have the same shape: a five-entry span from which only the
            ' expression list at Peek(1) is read. The choice of Production0 or Production1 is what
            ' distinguishes them.
            Dim res As Object = SetSourceInfo(5, stack, CSharpModule.ConstructorInitializer.__Production0.__Action(
                CType(stack.Peek(1), List(Of Global.Microsoft.Modeling.Languages.IExpression))))
            Return res
        End Function
        Private Function ExecProduction445(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(5, stack, CSharpModule.ConstructorInitializer.__Production1.__Action(
                CType(stack.Peek(1), List(Of Global.Microsoft.Modeling.Languages.IExpression))))
            Return res
        End Function
        Private Function ExecProduction446(productionId As Integer, stack As IStackState) As Object
            ' Production 446 spans five entries, with one scope expression at Peek(4) and the
            ' signature at Peek(1). Production 447 spans seven, with two adjacent scope
            ' expressions at Peek(6) and Peek(5) before the signature at Peek(1).
            Dim res As Object = SetSourceInfo(5, stack, CSharpModule.IndexerDeclarator.__Production0.__Action(
                CType(stack.Peek(4), IScopeExpression),
                CType(stack.Peek(1), SignatureDeclaration)))
            Return res
        End Function
        Private Function ExecProduction447(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(7, stack, CSharpModule.IndexerDeclarator.__Production1.__Action(
                CType(stack.Peek(6), IScopeExpression),
                CType(stack.Peek(5), IScopeExpression),
                CType(stack.Peek(1), SignatureDeclaration)))
            Return res
        End Function
        Private Function ExecProduction448(productionId As Integer, stack As IStackState) As Object
            ' Productions 448 to 451 build accessor lists. 448 and 450 take a single accessor at
            ' Peek(0). 449 and 451 take a pair, with the first accessor at Peek(1) and the second
            ' at Peek(0). Argument types are the same across each pair, so the called action
            ' decides the result.
            Dim res As Object = SetSourceInfo(1, stack, CSharpModule.AccessorDeclarations.__Production0.__Action(
                CType(stack.Peek(0), AccessorDeclaration)))
            Return res
        End Function
        Private Function ExecProduction449(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(2, stack, CSharpModule.AccessorDeclarations.__Production1.__Action(
                CType(stack.Peek(1), AccessorDeclaration),
                CType(stack.Peek(0), AccessorDeclaration)))
            Return res
        End Function
        Private Function ExecProduction450(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(1, stack, CSharpModule.AccessorDeclarations.__Production2.__Action(
                CType(stack.Peek(0), AccessorDeclaration)))
            Return res
        End Function
        Private Function ExecProduction451(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(2, stack, CSharpModule.AccessorDeclarations.__Production3.__Action(
                CType(stack.Peek(1), AccessorDeclaration),
                CType(stack.Peek(0), AccessorDeclaration)))
            Return res
        End Function
        Private Function ExecProduction452(productionId As Integer, stack As IStackState) As Object
            ' Get and set accessors both span four entries: attributes at Peek(3), modifiers at
            ' Peek(2) and the block at Peek(0). The entry at Peek(1) is not passed.
            Dim res As Object = SetSourceInfo(4, stack, CSharpModule.GetAccessorDeclaration.__Production0.__Action(
                CType(stack.Peek(3), List(Of AttributeSection)),
                CType(stack.Peek(2), List(Of MemberModifierCode)),
                CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.Statements.Block)))
            Return res
        End Function
        Private Function ExecProduction453(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(4, stack, CSharpModule.SetAccessorDeclaration.__Production0.__Action(
                CType(stack.Peek(3), List(Of AttributeSection)),
                CType(stack.Peek(2), List(Of MemberModifierCode)),
                CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.Statements.Block)))
            Return res
        End Function
        Private Function ExecProduction454(productionId As Integer, stack As IStackState) As Object
            ' Production 454 uses ExecDefault. Production 455 calls an AccessorBody action with no
            ' arguments over a one-entry span.
            Dim res As Object = SetSourceInfo(1, stack, ExecDefault(454, stack, New String() {
                Nothing}))
            Return res
        End Function
        Private Function ExecProduction455(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(1, stack, CSharpModule.AccessorBody.__Production1.__Action(
                ))
            Return res
        End Function
        Private Function ExecProduction456(productionId As Integer, stack As IStackState) As Object
            ' Variable declarator lists reuse the start (456) and extend (457) pattern. The list
            ' is at Peek(2), the new declarator at Peek(0), and Peek(1) is skipped.
            Dim res As Object = SetSourceInfo(1, stack, CSharpModule.VariableDeclarators.__Production0.__Action(
                CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.TypeMembers.VariableDeclarator)))
            Return res
        End Function
        Private Function ExecProduction457(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(3, stack, CSharpModule.VariableDeclarators.__Production1.__Action(
                CType(stack.Peek(2), List(Of Global.Microsoft.Modeling.Languages.TypeMembers.VariableDeclarator)),
                CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.TypeMembers.VariableDeclarator)))
            Return res
        End Function
        Private Function ExecProduction458(productionId As Integer, stack As IStackState) As Object
            ' Production 458 names a member with a single token. Production 459 adds a qualifying
            ' scope expression at Peek(2) before the token at Peek(0), with the entry between them
            ' unread.
            Dim res As Object = SetSourceInfo(1, stack, CSharpModule.MemberName.__Production0.__Action(
                CType(stack.Peek(0), ParseTokenReference)))
            Return res
        End Function
        Private Function ExecProduction459(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(3, stack, CSharpModule.MemberName.__Production1.__Action(
                CType(stack.Peek(2), IScopeExpression),
                CType(stack.Peek(0), ParseTokenReference)))
            Return res
        End Function
        Private Function ExecProduction460(productionId As Integer, stack As IStackState) As Object
            ' Productions 460 and 461 both take two event accessor declarations, at Peek(1) and
            ' Peek(0). Only the called action differs.
            Dim res As Object = SetSourceInfo(2, stack, CSharpModule.EventAccessorDeclarations.__Production0.__Action(
                CType(stack.Peek(1), EventAccessorDeclaration),
                CType(stack.Peek(0), EventAccessorDeclaration)))
            Return res
        End Function
        Private Function ExecProduction461(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(2, stack, CSharpModule.EventAccessorDeclarations.__Production1.__Action(
                CType(stack.Peek(1), EventAccessorDeclaration),
                CType(stack.Peek(0), EventAccessorDeclaration)))
            Return res
        End Function
        Private Function ExecProduction462(productionId As Integer, stack As IStackState) As Object
            ' Add and remove accessors span three entries: attributes at Peek(2) and the block at
            ' Peek(0), with the entry between them not passed.
            Dim res As Object = SetSourceInfo(3, stack, CSharpModule.AddAccessorDeclaration.__Production0.__Action(
                CType(stack.Peek(2), List(Of AttributeSection)),
                CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.Statements.Block)))
            Return res
        End Function
        Private Function ExecProduction463(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(3, stack, CSharpModule.RemoveAccessorDeclaration.__Production0.__Action(
                CType(stack.Peek(2), List(Of AttributeSection)),
                CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.Statements.Block)))
            Return res
        End Function
        Private Function ExecProduction464(productionId As Integer, stack As IStackState) As Object
            ' Production 464 declares a variable by name alone. Production 465 takes the name at
            ' Peek(2) and an initializer expression at Peek(0) from a three-entry span.
            Dim res As Object = SetSourceInfo(1, stack, CSharpModule.VariableDeclarator.__Production0.__Action(
                CType(stack.Peek(0), ParseTokenReference)))
            Return res
        End Function
        Private Function ExecProduction465(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(3, stack, CSharpModule.VariableDeclarator.__Production1.__Action(
                CType(stack.Peek(2), ParseTokenReference),
                CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.IExpression)))
            Return res
        End Function
        ''' <summary>
        ''' Productions 466 through 469 share the ExecDefault route, each with its own literal
        ''' number.
        ''' </summary>
        Private Function ExecProduction466(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(1, stack, ExecDefault(466, stack, New String() {
                Nothing}))
            Return res
        End Function
        Private Function ExecProduction467(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(1, stack, ExecDefault(467, stack, New String() {
                Nothing}))
            Return res
        End Function
        Private Function ExecProduction468(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(1, stack, ExecDefault(468, stack, New String() {
                Nothing}))
            Return res
        End Function
        Private Function ExecProduction469(productionId As Integer, stack As IStackState) As Object
            Dim res As Object = SetSourceInfo(1, stack, ExecDefault(469, stack, New String() {
                Nothing}))
            Return res
        End Function
        Private Function ExecProduction470(productionId As Integer, stack As IStackState) As Object
            ' A binary operator declarator spans ten entries. It passes a scope expression at
            ' Peek(9), the operator at Peek(7), and two scope-expression/token pairs at
            ' Peek(5)/Peek(4) and Peek(2)/Peek(1). Offsets 8, 6, 3 and 0 are skipped.
            Dim res As Object = SetSourceInfo(10, stack, CSharpModule.BinaryOperatorDeclarator.__Production0.__Action(
                CType(stack.Peek(9), IScopeExpression),
                CType(stack.Peek(7), PrimitiveOperator),
                CType(stack.Peek(5), IScopeExpression),
                CType(stack.Peek(4), ParseTokenReference),
                CType(stack.Peek(2), IScopeExpression),
                CType(stack.Peek(1), ParseTokenReference)))
            Return res
        End Function
        Private Function ExecProduction471(productionId As Integer, stack As IStackState) As Object
            ' A conversion operator declarator spans seven entries but reads only three of them:
            ' scope expressions at Peek(4) and Peek(2) and a token at Peek(1). Offsets 6, 5, 3 and
            ' 0 are counted but not passed.
            Dim res As Object = SetSourceInfo(7, stack, CSharpModule.ConversionOperatorDeclarator.__Production0.__Action(
                CType(stack.Peek(4), IScopeExpression),
                CType(stack.Peek(2), IScopeExpression),
                CType(stack.Peek(1), ParseTokenReference)))
            Return res
        End Function
    End Class

End Namespace
