' Supplies the actions a parser runs when it reduces by a grammar rule: one private function for
' each production number from 559 through 716, each given the production id and the parse stack.
' Every function only calls Peek on the stack. Peek(0) is the rule's last symbol, and higher
' indexes reach further left. The function casts the values it needs and returns the value that
' stands for the whole rule. Rules with their own action in CSharpModule or CSharp30Module pass
' the cast values to that action and wrap its result with SetSourceInfo and the rule's symbol
' count. List rules use RuntimeUtilities.MakeList and ListAppend, and optional rules forward
' Peek(0) or yield Nothing, all returned without SetSourceInfo.
Imports Microsoft.Modeling
Imports Microsoft.Languages

Namespace Modeling.Languages
Partial Public Class CCSharp30Parser
    Inherits ParserBase

#Region "Actions"

    ''' <summary>
    ''' Reduces a seven-symbol rule, so its values sit at Peek(6) through Peek(0), and the 7 given
    ''' to SetSourceInfo matches that span. Only the values at 4, 2 and 1 reach the action; the
    ''' slots at 6, 5, 3 and 0 are counted but not passed. Lengthening or reordering the grammar
    ''' rule means changing these indexes and the count together, or the casts read the wrong slots.
    ''' </summary>
    Private Function ExecProduction559(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' DirectCast throws InvalidCastException when a non-Nothing slot holds another type, so an
        ' index that no longer matches the rule fails here at reduction time instead of producing
        ' a wrongly shaped result later.
        Return MyBase.SetSourceInfo(7, stack, CSharpModule.ConversionOperatorDeclarator.__Production1.__Action(DirectCast(stack.Peek(4), IScopeExpression), DirectCast(stack.Peek(2), IScopeExpression), DirectCast(stack.Peek(1), ParseTokenReference)))
    End Function

    ''' <summary>
    ''' Also spans seven symbols, but it passes four values: the IScopeExpression at Peek(6), the
    ''' PrimitiveOperator at 4, the IScopeExpression at 2 and the token reference at 1. Peek(5),
    ''' Peek(3) and Peek(0) are covered by the count of 7 only.
    ''' </summary>
    Private Function ExecProduction560(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(7, stack, CSharpModule.UnaryOperatorDeclarator.__Production0.__Action(DirectCast(stack.Peek(6), IScopeExpression), DirectCast(stack.Peek(4), PrimitiveOperator), DirectCast(stack.Peek(2), IScopeExpression), DirectCast(stack.Peek(1), ParseTokenReference)))
    End Function

    ''' <summary>
    ''' OverloadableUnaryOperator alternatives 561 through 566 each cover one stack symbol and hand
    ''' the action nothing from the stack. The alternative the parser chose, and so which numbered
    ''' action runs, is therefore the only thing that distinguishes their results.
    ''' </summary>
    Private Function ExecProduction561(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' A count of 1 tells SetSourceInfo that the rule occupies just the top slot, Peek(0), even
        ' though its value is not read here.
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.OverloadableUnaryOperator.__Production0.__Action())
    End Function

    Private Function ExecProduction562(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.OverloadableUnaryOperator.__Production1.__Action())
    End Function

    Private Function ExecProduction563(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.OverloadableUnaryOperator.__Production2.__Action())
    End Function

    Private Function ExecProduction564(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.OverloadableUnaryOperator.__Production3.__Action())
    End Function

    Private Function ExecProduction565(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.OverloadableUnaryOperator.__Production4.__Action())
    End Function

    Private Function ExecProduction566(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.OverloadableUnaryOperator.__Production5.__Action())
    End Function

    ''' <summary>
    ''' OverloadableBinaryOperator alternatives 567 through 582 repeat the unary pattern: sixteen
    ''' actions, Production0 through Production15, none of which takes stack values. All but 576
    ''' cover one symbol.
    ''' </summary>
    Private Function ExecProduction567(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production0.__Action())
    End Function

    Private Function ExecProduction568(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production1.__Action())
    End Function

    Private Function ExecProduction569(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production2.__Action())
    End Function

    Private Function ExecProduction570(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production3.__Action())
    End Function

    Private Function ExecProduction571(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production4.__Action())
    End Function

    Private Function ExecProduction572(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production5.__Action())
    End Function

    Private Function ExecProduction573(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production6.__Action())
    End Function

    Private Function ExecProduction574(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production7.__Action())
    End Function

    Private Function ExecProduction575(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production8.__Action())
    End Function

    ''' <summary>
    ''' This alternative alone among the binary operators spans two stack symbols, so SetSourceInfo
    ''' receives 2. Its action still takes no arguments, so the two symbols only affect the span
    ''' handed to SetSourceInfo.
    ''' </summary>
    Private Function ExecProduction576(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(2, stack, CSharpModule.OverloadableBinaryOperator.__Production9.__Action())
    End Function

    Private Function ExecProduction577(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production10.__Action())
    End Function

    Private Function ExecProduction578(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production11.__Action())
    End Function

    Private Function ExecProduction579(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production12.__Action())
    End Function

    Private Function ExecProduction580(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production13.__Action())
    End Function

    Private Function ExecProduction581(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production14.__Action())
    End Function

    Private Function ExecProduction582(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production15.__Action())
    End Function

    ''' <summary>
    ''' Nine-symbol method header that includes a constraint list. The values read are attributes at
    ''' Peek(8), modifiers at 7, an IScopeExpression at 6, the member name at 5, type parameters at
    ''' 4, the signature at 2 and the constraint list at 0. Slots 3 and 1 are part of the span but
    ''' are not passed.
    ''' </summary>
    Private Function ExecProduction583(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        ' Argument order follows stack depth from deepest to top, so the call reads left to right
        ' in the same order the symbols appear in the rule.
        Return MyBase.SetSourceInfo(9, stack, CSharpModule.MethodHeader.__Production0.__Action(DirectCast(stack.Peek(8), List(Of AttributeSection)), DirectCast(stack.Peek(7), List(Of MemberModifierCode)), DirectCast(stack.Peek(6), IScopeExpression), DirectCast(stack.Peek(5), TypeMembers.MemberName), DirectCast(stack.Peek(4), List(Of Types.TypeParameter)), DirectCast(stack.Peek(2), TypeMembers.SignatureDeclaration), DirectCast(stack.Peek(0), List(Of Types.TypeParameterConstraint))))
    End Function

    ''' <summary>
    ''' Seven-symbol alternative that passes neither a signature nor constraints. Because the rule
    ''' is two symbols shorter than 583, each shared value sits two slots lower: attributes at 6
    ''' instead of 8, down to type parameters at 2 instead of 4. Peek(1) and Peek(0) are not passed.
    ''' </summary>
    Private Function ExecProduction584(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(7, stack, CSharpModule.MethodHeader.__Production1.__Action(DirectCast(stack.Peek(6), List(Of AttributeSection)), DirectCast(stack.Peek(5), List(Of MemberModifierCode)), DirectCast(stack.Peek(4), IScopeExpression), DirectCast(stack.Peek(3), TypeMembers.MemberName), DirectCast(stack.Peek(2), List(Of Types.TypeParameter))))
    End Function

    ''' <summary>
    ''' Same nine-symbol span and the same indexes as 583 from attributes at 8 through the signature
    ''' at 2. Peek(0) is left out, so this alternative gives the action no constraint list.
    ''' </summary>
    Private Function ExecProduction585(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(9, stack, CSharpModule.MethodHeader.__Production2.__Action(DirectCast(stack.Peek(8), List(Of AttributeSection)), DirectCast(stack.Peek(7), List(Of MemberModifierCode)), DirectCast(stack.Peek(6), IScopeExpression), DirectCast(stack.Peek(5), TypeMembers.MemberName), DirectCast(stack.Peek(4), List(Of Types.TypeParameter)), DirectCast(stack.Peek(2), TypeMembers.SignatureDeclaration)))
    End Function

    ''' <summary>
    ''' Instead of a rule action, this calls ExecDefault with the literal 586 and a one-element
    ''' array holding ";". Whatever ExecDefault returns is wrapped by SetSourceInfo over a single
    ''' symbol.
    ''' </summary>
    Private Function ExecProduction586(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, Me.ExecDefault(586, stack, New String() {";"}))
    End Function

    ''' <summary>
    ''' MethodBody alternative 1 spans one symbol and reads nothing from the stack, so its result
    ''' does not depend on that symbol's value.
    ''' </summary>
    Private Function ExecProduction587(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.MethodBody.__Production1.__Action())
    End Function

    ''' <summary>
    ''' Two-symbol ClassBase rule. Only the List(Of IScopeExpression) at Peek(0) is passed; the
    ''' symbol at Peek(1) is counted but not read.
    ''' </summary>
    Private Function ExecProduction588(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(2, stack, CSharpModule.ClassBase.__Production0.__Action(DirectCast(stack.Peek(0), List(Of IScopeExpression))))
    End Function

    ''' <summary>
    ''' Both ClassBody alternatives span three symbols and read only the member list in the middle
    ''' at Peek(1). They differ solely in which action alternative they call, so the same list can
    ''' yield different results depending on the rule reduced.
    ''' </summary>
    Private Function ExecProduction589(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(3, stack, CSharpModule.ClassBody.__Production0.__Action(DirectCast(stack.Peek(1), List(Of IMemberDeclaration))))
    End Function

    Private Function ExecProduction590(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(3, stack, CSharpModule.ClassBody.__Production1.__Action(DirectCast(stack.Peek(1), List(Of IMemberDeclaration))))
    End Function

    ''' <summary>
    ''' Calls CSharp30Module rather than CSharpModule, passing the single IMemberDeclaration at
    ''' Peek(0) on to that action.
    ''' </summary>
    Private Function ExecProduction591(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharp30Module.ClassMemberDeclaration.__Production0.__Action(DirectCast(stack.Peek(0), IMemberDeclaration)))
    End Function

    ''' <summary>
    ''' Productions 592 through 601 all defer to ExecDefault with a single token string, cycling
    ''' "]", "}", ")" in that order. Each passes its own number as a literal rather than
    ''' productionId, so renumbering one of these methods needs the literal changed to match.
    ''' </summary>
    Private Function ExecProduction592(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, Me.ExecDefault(592, stack, New String() {"]"}))
    End Function

    Private Function ExecProduction593(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, Me.ExecDefault(593, stack, New String() {"}"}))
    End Function

    Private Function ExecProduction594(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, Me.ExecDefault(594, stack, New String() {")"}))
    End Function

    Private Function ExecProduction595(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, Me.ExecDefault(595, stack, New String() {"]"}))
    End Function

    Private Function ExecProduction596(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, Me.ExecDefault(596, stack, New String() {"}"}))
    End Function

    Private Function ExecProduction597(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, Me.ExecDefault(597, stack, New String() {")"}))
    End Function

    Private Function ExecProduction598(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, Me.ExecDefault(598, stack, New String() {"]"}))
    End Function

    Private Function ExecProduction599(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, Me.ExecDefault(599, stack, New String() {"}"}))
    End Function

    Private Function ExecProduction600(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, Me.ExecDefault(600, stack, New String() {")"}))
    End Function

    Private Function ExecProduction601(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, Me.ExecDefault(601, stack, New String() {"]"}))
    End Function

    ''' <summary>
    ''' Seven-symbol destructor rule. Attributes at Peek(6), the token reference at 3 and the
    ''' Statements.Block at 0 reach the action; the symbols at 5, 4, 2 and 1 are only counted.
    ''' </summary>
    Private Function ExecProduction602(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(7, stack, CSharpModule.DestructorDeclaration.__Production0.__Action(DirectCast(stack.Peek(6), List(Of AttributeSection)), DirectCast(stack.Peek(3), ParseTokenReference), DirectCast(stack.Peek(0), Statements.Block)))
    End Function

    ''' <summary>
    ''' Seeds the class type list with its first element, so this list can never be empty, unlike
    ''' lists that begin from MakeList() with no argument.
    ''' </summary>
    Private Function ExecProduction603(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.ClassTypeList.__Production0.__Action(DirectCast(stack.Peek(0), IScopeExpression)))
    End Function

    ''' <summary>
    ''' Appends the IScopeExpression at Peek(0) to the list at Peek(2), skipping the symbol at
    ''' Peek(1) that sits between items. For three types A, B and C the parser reduces 603 on A,
    ''' then this rule for B and again for C, so the result holds A, B, C in source order.
    ''' </summary>
    Private Function ExecProduction604(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(3, stack, CSharpModule.ClassTypeList.__Production1.__Action(DirectCast(stack.Peek(2), List(Of IScopeExpression)), DirectCast(stack.Peek(0), IScopeExpression)))
    End Function

    ''' <summary>
    ''' NamespaceName has two single-symbol alternatives: one takes an IScopeExpression already
    ''' built by another rule, the other a raw ParseTokenReference. Both read only Peek(0).
    ''' </summary>
    Private Function ExecProduction605(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.NamespaceName.__Production0.__Action(DirectCast(stack.Peek(0), IScopeExpression)))
    End Function

    Private Function ExecProduction606(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.NamespaceName.__Production1.__Action(DirectCast(stack.Peek(0), ParseTokenReference)))
    End Function

    ''' <summary>
    ''' Four-symbol namespace body that passes only the using-directive list at Peek(2) and the
    ''' declaration list at Peek(1). The outer slots at 3 and 0 are counted but not read.
    ''' </summary>
    Private Function ExecProduction607(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(4, stack, CSharpModule.NamespaceBody.__Production0.__Action(DirectCast(stack.Peek(2), List(Of Namespaces.UsingDirective)), DirectCast(stack.Peek(1), List(Of IDeclaration))))
    End Function

    ''' <summary>
    ''' Five-symbol variant that also passes the tokens at Peek(4) and Peek(0) on either side of the
    ''' two lists, so the action gets both outer tokens along with the lists at 3 and 2.
    ''' </summary>
    Private Function ExecProduction608(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(5, stack, CSharpModule.NamespaceBody.__Production1.__Action(DirectCast(stack.Peek(4), ParseTokenReference), DirectCast(stack.Peek(3), List(Of Namespaces.UsingDirective)), DirectCast(stack.Peek(2), List(Of IDeclaration)), DirectCast(stack.Peek(0), ParseTokenReference)))
    End Function

    ''' <summary>
    ''' Four-symbol variant that passes the leading token at Peek(3) and the lists at 2 and 1.
    ''' Unlike 608, it does not pass the last symbol at Peek(0).
    ''' </summary>
    Private Function ExecProduction609(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(4, stack, CSharpModule.NamespaceBody.__Production2.__Action(DirectCast(stack.Peek(3), ParseTokenReference), DirectCast(stack.Peek(2), List(Of Namespaces.UsingDirective)), DirectCast(stack.Peek(1), List(Of IDeclaration))))
    End Function

    ''' <summary>
    ''' Base case of the qualified name: a single token becomes the first result, which 611 then
    ''' extends.
    ''' </summary>
    Private Function ExecProduction610(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.QualifiedName.__Production0.__Action(DirectCast(stack.Peek(0), ParseTokenReference)))
    End Function

    ''' <summary>
    ''' Extends the name already built at Peek(2) with the token at Peek(0), skipping the symbol
    ''' between them. For a three-part name the parser reduces 610 once and this rule twice, and
    ''' each reduction feeds the previous result back in at Peek(2).
    ''' </summary>
    Private Function ExecProduction611(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(3, stack, CSharpModule.QualifiedName.__Production1.__Action(DirectCast(stack.Peek(2), IScopeExpression), DirectCast(stack.Peek(0), ParseTokenReference)))
    End Function

    ''' <summary>
    ''' Both NamespacesStringLiteral alternatives read one token at Peek(0) and differ only in the
    ''' action alternative they call.
    ''' </summary>
    Private Function ExecProduction612(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.NamespacesStringLiteral.__Production0.__Action(DirectCast(stack.Peek(0), ParseTokenReference)))
    End Function

    Private Function ExecProduction613(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.NamespacesStringLiteral.__Production1.__Action(DirectCast(stack.Peek(0), ParseTokenReference)))
    End Function

    ''' <summary>
    ''' Three-symbol using directive that passes just the IScopeExpression in the middle at Peek(1).
    ''' </summary>
    Private Function ExecProduction614(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(3, stack, CSharpModule.UsingNamespaceDirective.__Production0.__Action(DirectCast(stack.Peek(1), IScopeExpression)))
    End Function

    ''' <summary>
    ''' Five-symbol alias directive. The alias token at Peek(3) and the target IScopeExpression at
    ''' Peek(1) reach the action; the symbols at 4, 2 and 0 do not.
    ''' </summary>
    Private Function ExecProduction615(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(5, stack, CSharpModule.UsingAliasDirective.__Production0.__Action(DirectCast(stack.Peek(3), ParseTokenReference), DirectCast(stack.Peek(1), IScopeExpression)))
    End Function

    ''' <summary>
    ''' Like NamespaceName, this accepts either an IScopeExpression or a bare token at Peek(0), each
    ''' through its own alternative.
    ''' </summary>
    Private Function ExecProduction616(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.NamespacesTypeReference.__Production0.__Action(DirectCast(stack.Peek(0), IScopeExpression)))
    End Function

    Private Function ExecProduction617(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return MyBase.SetSourceInfo(1, stack, CSharpModule.NamespacesTypeReference.__Production1.__Action(DirectCast(stack.Peek(0), ParseTokenReference)))
    End Function

    ''' <summary>
    ''' From here on the list and optional rules return their results directly, without
    ''' SetSourceInfo. ListAppend receives the list built so far at Peek(1) and the new directive at
    ''' Peek(0). No symbol sits between them, unlike 604 and 611.
    ''' </summary>
    Private Function ExecProduction618(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.ListAppend(DirectCast(stack.Peek(1), List(Of Namespaces.UsingDirective)), DirectCast(stack.Peek(0), Namespaces.UsingDirective))
    End Function

    ''' <summary>
    ''' Empty base case: a list that starts from MakeList() with no argument accepts zero items. For
    ''' two directives the reductions run 619, 618, 618, and with none only 619 runs, giving an
    ''' empty list rather than Nothing.
    ''' </summary>
    Private Function ExecProduction619(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.MakeList(Of Namespaces.UsingDirective)()
    End Function

    ''' <summary>
    ''' Same left-recursive append as 618, for IDeclaration items.
    ''' </summary>
    Private Function ExecProduction620(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.ListAppend(DirectCast(stack.Peek(1), List(Of IDeclaration)), DirectCast(stack.Peek(0), IDeclaration))
    End Function

    ''' <summary>
    ''' Zero-or-more base case for the declaration list, paired with 620 the same way 619 pairs with
    ''' 618.
    ''' </summary>
    Private Function ExecProduction621(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.MakeList(Of IDeclaration)()
    End Function

    ''' <summary>
    ''' Optional-symbol pair. When the symbol is present, its value at Peek(0) is forwarded
    ''' unchanged; the empty alternative that follows yields Nothing. This present-or-Nothing
    ''' pairing recurs through the rest of the region.
    ''' </summary>
    Private Function ExecProduction622(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    ''' <summary>
    ''' DirectCast of Nothing to a reference type yields Nothing rather than throwing, so an absent
    ''' optional symbol reaches whatever action consumes it as Nothing, and that action has to
    ''' handle it.
    ''' </summary>
    Private Function ExecProduction623(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    Private Function ExecProduction624(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction625(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    Private Function ExecProduction626(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction627(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    Private Function ExecProduction628(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction629(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    ''' <summary>
    ''' Nested string lists: each element appended here is itself a List(Of String), taken from
    ''' Peek(0) and added to the outer list at Peek(1).
    ''' </summary>
    Private Function ExecProduction630(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.ListAppend(DirectCast(stack.Peek(1), List(Of List(Of String))), DirectCast(stack.Peek(0), List(Of String)))
    End Function

    ''' <summary>
    ''' One-or-more form: the outer list is seeded with its first inner list, so this rule never
    ''' yields an empty outer list. The pair 636 and 637 builds the same list type from an empty
    ''' start.
    ''' </summary>
    Private Function ExecProduction631(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.MakeList(Of List(Of String))(DirectCast(stack.Peek(0), List(Of String)))
    End Function

    ''' <summary>
    ''' Inner list of strings, appended one String at a time from Peek(0). Because its base case at
    ''' 633 is empty, the inner list can hold zero strings.
    ''' </summary>
    Private Function ExecProduction632(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.ListAppend(DirectCast(stack.Peek(1), List(Of String)), DirectCast(stack.Peek(0), String))
    End Function

    Private Function ExecProduction633(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.MakeList(Of String)()
    End Function

    Private Function ExecProduction634(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction635(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    ''' <summary>
    ''' Same append as 630, but belongs to the zero-or-more rule whose base case follows.
    ''' </summary>
    Private Function ExecProduction636(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.ListAppend(DirectCast(stack.Peek(1), List(Of List(Of String))), DirectCast(stack.Peek(0), List(Of String)))
    End Function

    ''' <summary>
    ''' Unlike 631, this base case makes an empty outer list, so this rule also accepts no inner
    ''' lists at all.
    ''' </summary>
    Private Function ExecProduction637(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.MakeList(Of List(Of String))()
    End Function

    Private Function ExecProduction638(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction639(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    Private Function ExecProduction640(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction641(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    Private Function ExecProduction642(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction643(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    Private Function ExecProduction644(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction645(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    Private Function ExecProduction646(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction647(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    ''' <summary>
    ''' Zero-or-more statement list. Compare 668 and 669, which build the same List(Of IStatement)
    ''' but seed it with one statement, so that rule cannot match nothing.
    ''' </summary>
    Private Function ExecProduction648(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.ListAppend(DirectCast(stack.Peek(1), List(Of IStatement)), DirectCast(stack.Peek(0), IStatement))
    End Function

    Private Function ExecProduction649(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.MakeList(Of IStatement)()
    End Function

    ''' <summary>
    ''' Two catch-clause list rules share one element type. 650 and 651 require at least one clause
    ''' because 651 seeds the list with Peek(0); 652 and 653 allow none because 653 starts empty.
    ''' </summary>
    Private Function ExecProduction650(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.ListAppend(DirectCast(stack.Peek(1), List(Of Statements.CatchClause)), DirectCast(stack.Peek(0), Statements.CatchClause))
    End Function

    ''' <summary>
    ''' For clauses c1 and c2 the reductions run 651 on c1 and 650 on c2, leaving c1 before c2 in
    ''' the result.
    ''' </summary>
    Private Function ExecProduction651(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.MakeList(Of Statements.CatchClause)(DirectCast(stack.Peek(0), Statements.CatchClause))
    End Function

    ''' <summary>
    ''' Same append as 650, but here the list may have started empty through 653.
    ''' </summary>
    Private Function ExecProduction652(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.ListAppend(DirectCast(stack.Peek(1), List(Of Statements.CatchClause)), DirectCast(stack.Peek(0), Statements.CatchClause))
    End Function

    Private Function ExecProduction653(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.MakeList(Of Statements.CatchClause)()
    End Function

    Private Function ExecProduction654(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction655(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    Private Function ExecProduction656(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction657(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    Private Function ExecProduction658(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction659(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    Private Function ExecProduction660(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction661(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    Private Function ExecProduction662(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction663(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    ''' <summary>
    ''' Zero-or-more switch sections: 665 supplies the empty start and 664 adds one section per
    ''' reduction.
    ''' </summary>
    Private Function ExecProduction664(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.ListAppend(DirectCast(stack.Peek(1), List(Of Statements.SwitchSection)), DirectCast(stack.Peek(0), Statements.SwitchSection))
    End Function

    Private Function ExecProduction665(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.MakeList(Of Statements.SwitchSection)()
    End Function

    ''' <summary>
    ''' One-or-more expression list. Since the existing list sits directly at Peek(1), this rule has
    ''' no symbol between items. For e1 followed by e2, 667 runs on e1 and then this rule on e2.
    ''' </summary>
    Private Function ExecProduction666(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.ListAppend(DirectCast(stack.Peek(1), List(Of IExpression)), DirectCast(stack.Peek(0), IExpression))
    End Function

    ''' <summary>
    ''' Seeds the expression list with the first expression, so a reduction here always yields a
    ''' list with exactly one element.
    ''' </summary>
    Private Function ExecProduction667(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.MakeList(Of IExpression)(DirectCast(stack.Peek(0), IExpression))
    End Function

    ''' <summary>
    ''' One-or-more counterpart to 648 and 649, appending each statement at Peek(0) to the list at
    ''' Peek(1).
    ''' </summary>
    Private Function ExecProduction668(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.ListAppend(DirectCast(stack.Peek(1), List(Of IStatement)), DirectCast(stack.Peek(0), IStatement))
    End Function

    ''' <summary>
    ''' Seeding with Peek(0) is what makes this statement list require at least one statement.
    ''' </summary>
    Private Function ExecProduction669(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.MakeList(Of IStatement)(DirectCast(stack.Peek(0), IStatement))
    End Function

    Private Function ExecProduction670(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction671(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    Private Function ExecProduction672(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction673(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    ''' <summary>
    ''' One-or-more attribute sections: 675 starts the list with the first section and this rule
    ''' appends each later one in order.
    ''' </summary>
    Private Function ExecProduction674(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.ListAppend(DirectCast(stack.Peek(1), List(Of AttributeSection)), DirectCast(stack.Peek(0), AttributeSection))
    End Function

    ''' <summary>
    ''' Never produces an empty list. A member with no attributes would need an optional rule
    ''' yielding Nothing instead, so consumers must not assume an empty attribute list for that
    ''' case.
    ''' </summary>
    Private Function ExecProduction675(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.MakeList(Of AttributeSection)(DirectCast(stack.Peek(0), AttributeSection))
    End Function

    Private Function ExecProduction676(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction677(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    Private Function ExecProduction678(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction679(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    Private Function ExecProduction680(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction681(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    Private Function ExecProduction682(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction683(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    Private Function ExecProduction684(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction685(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    Private Function ExecProduction686(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction687(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    Private Function ExecProduction688(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction689(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    Private Function ExecProduction690(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction691(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    ''' <summary>
    ''' Zero-or-more member modifiers. Each reduction appends the MemberModifierCode at Peek(0) to
    ''' the list at Peek(1).
    ''' </summary>
    Private Function ExecProduction692(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.ListAppend(DirectCast(stack.Peek(1), List(Of MemberModifierCode)), DirectCast(stack.Peek(0), MemberModifierCode))
    End Function

    ''' <summary>
    ''' With no modifiers present, this still yields an empty list rather than Nothing. Any action
    ''' that receives its modifier list from this rule, such as the method headers above, can
    ''' therefore iterate it without a null check.
    ''' </summary>
    Private Function ExecProduction693(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.MakeList(Of MemberModifierCode)()
    End Function

    Private Function ExecProduction694(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction695(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    Private Function ExecProduction696(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction697(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    Private Function ExecProduction698(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction699(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    Private Function ExecProduction700(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction701(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    Private Function ExecProduction702(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction703(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    Private Function ExecProduction704(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction705(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    Private Function ExecProduction706(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction707(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    Private Function ExecProduction708(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction709(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    ''' <summary>
    ''' Zero-or-more interface member declarations, appended in source order; 711 supplies the empty
    ''' start.
    ''' </summary>
    Private Function ExecProduction710(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.ListAppend(DirectCast(stack.Peek(1), List(Of TypeMembers.IInterfaceMemberDecl)), DirectCast(stack.Peek(0), TypeMembers.IInterfaceMemberDecl))
    End Function

    Private Function ExecProduction711(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.MakeList(Of TypeMembers.IInterfaceMemberDecl)()
    End Function

    Private Function ExecProduction712(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.ListAppend(DirectCast(stack.Peek(1), List(Of IMemberDeclaration)), DirectCast(stack.Peek(0), IMemberDeclaration))
    End Function

    ''' <summary>
    ''' Empty start for the member-declaration list, so a body with no members still yields a list,
    ''' as 589 and 590 expect at Peek(1) when the list comes from this rule.
    ''' </summary>
    Private Function ExecProduction713(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.MakeList(Of IMemberDeclaration)()
    End Function

    Private Function ExecProduction714(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function

    Private Function ExecProduction715(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    ''' <summary>
    ''' Appends exactly as 712 does, but under its own production number, so the two can be told
    ''' apart only by which number the parser reduces.
    ''' </summary>
    Private Function ExecProduction716(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.ListAppend(DirectCast(stack.Peek(1), List(Of IMemberDeclaration)), DirectCast(stack.Peek(0), IMemberDeclaration))
    End Function

#End Region

End Class
End Namespace
