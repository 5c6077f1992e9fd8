' Semantic actions for a stack-based C# parser: each ExecProduction method runs when its grammar
' rule is reduced, reads that rule's symbols from the parse stack with Peek, where Peek(0) is the
' rightmost symbol and larger indices reach further left, and returns the value that stands for
' the rule. Rules that build syntax nodes cast the stack entries they need to the expected types,
' pass them to an action in CSharpModule and wrap the result with SetSourceInfo along with the
' rule's symbol count. List rules grow their lists left-recursively from MakeList with ListAppend,
' and optional-symbol rules return either the symbol or Nothing. The methods keep no state of
' their own; everything they use comes from the stack they are given.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Languages

Namespace Languages.CSharp
Partial Public Class CCSharp20Parser
    Inherits ParserBase

    ''' <summary>
    ''' The first argument to SetSourceInfo is the number of stack entries the rule covers, here 7,
    ''' so Peek(6) is the leftmost symbol; only entries 4, 2 and 1 reach the action, and the others
    ''' are matched by the rule but not passed on. If the grammar rule changes length, both the
    ''' count and every Peek index must shift together, or the casts will read the wrong symbols and
    ''' fail.
    ''' </summary>
    Private Function ExecProduction472(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(7, stack, CSharpModule.ConversionOperatorDeclarator.__Production1.__Action(
                CType(stack.Peek(4), IScopeExpression),
                CType(stack.Peek(2), IScopeExpression),
                CType(stack.Peek(1), ParseTokenReference)
                ))
    End Function
    ''' <summary>
    ''' Same seven-entry shape as the conversion declarator above, but the operator itself is read
    ''' from Peek(4) as a PrimitiveOperator. The return type comes from Peek(6), the operand's type
    ''' from Peek(2) and the parameter name token from Peek(1); entries 5, 3 and 0 are matched by
    ''' the rule but not handed to the action.
    ''' </summary>
    Private Function ExecProduction473(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(7, stack, CSharpModule.UnaryOperatorDeclarator.__Production0.__Action(
                CType(stack.Peek(6), IScopeExpression),
                CType(stack.Peek(4), PrimitiveOperator),
                CType(stack.Peek(2), IScopeExpression),
                CType(stack.Peek(1), ParseTokenReference)
                ))
    End Function
    ''' <summary>
    ''' Each of the six overloadable unary operator rules matches a single token, so the count is 1
    ''' and nothing is read from the stack; the chosen CSharpModule production alone decides which
    ''' operator value results.
    ''' </summary>
    Private Function ExecProduction474(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.OverloadableUnaryOperator.__Production0.__Action())
    End Function
    Private Function ExecProduction475(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.OverloadableUnaryOperator.__Production1.__Action())
    End Function
    Private Function ExecProduction476(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.OverloadableUnaryOperator.__Production2.__Action())
    End Function
    Private Function ExecProduction477(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.OverloadableUnaryOperator.__Production3.__Action())
    End Function
    Private Function ExecProduction478(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.OverloadableUnaryOperator.__Production4.__Action())
    End Function
    Private Function ExecProduction479(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.OverloadableUnaryOperator.__Production5.__Action())
    End Function
    ''' <summary>
    ''' Binary operator rules follow the same pattern as the unary ones, with one action per
    ''' operator and no stack reads; all but one span a single token.
    ''' </summary>
    Private Function ExecProduction480(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production0.__Action())
    End Function
    Private Function ExecProduction481(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production1.__Action())
    End Function
    Private Function ExecProduction482(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production2.__Action())
    End Function
    Private Function ExecProduction483(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production3.__Action())
    End Function
    Private Function ExecProduction484(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production4.__Action())
    End Function
    Private Function ExecProduction485(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production5.__Action())
    End Function
    Private Function ExecProduction486(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production6.__Action())
    End Function
    Private Function ExecProduction487(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production7.__Action())
    End Function
    Private Function ExecProduction488(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production8.__Action())
    End Function
    ''' <summary>
    ''' This operator spans two stack entries, unlike its neighbours, so the count of 2 makes
    ''' SetSourceInfo cover both tokens even though the action reads neither.
    ''' </summary>
    Private Function ExecProduction489(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(2, stack, CSharpModule.OverloadableBinaryOperator.__Production9.__Action())
    End Function
    Private Function ExecProduction490(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production10.__Action())
    End Function
    Private Function ExecProduction491(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production11.__Action())
    End Function
    Private Function ExecProduction492(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production12.__Action())
    End Function
    Private Function ExecProduction493(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production13.__Action())
    End Function
    Private Function ExecProduction494(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production14.__Action())
    End Function
    Private Function ExecProduction495(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.OverloadableBinaryOperator.__Production15.__Action())
    End Function
    ''' <summary>
    ''' The fullest method header form covers nine entries: attributes at Peek(8), modifiers at
    ''' Peek(7), return type at Peek(6), member name at Peek(5), type parameters at Peek(4), the
    ''' signature at Peek(2) and constraints at Peek(0). Entries 3 and 1 are matched by the rule but
    ''' not passed to the action.
    ''' </summary>
    Private Function ExecProduction496(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(9, stack, CSharpModule.MethodHeader.__Production0.__Action(
                CType(stack.Peek(8), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.AttributeSection)),
                CType(stack.Peek(7), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.MemberModifierCode)),
                CType(stack.Peek(6), IScopeExpression),
                CType(stack.Peek(5), Microsoft.Modeling.Languages.TypeMembers.MemberName),
                CType(stack.Peek(4), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.Types.TypeParameter)),
                CType(stack.Peek(2), Microsoft.Modeling.Languages.TypeMembers.SignatureDeclaration),
                CType(stack.Peek(0), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.Types.TypeParameterConstraint))
                ))
    End Function
    ''' <summary>
    ''' A shorter seven-entry header with no signature or constraints, so every index is two lower
    ''' than in the nine-entry form: attributes move from Peek(8) to Peek(6) and type parameters
    ''' from Peek(4) to Peek(2).
    ''' </summary>
    Private Function ExecProduction497(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(7, stack, CSharpModule.MethodHeader.__Production1.__Action(
                CType(stack.Peek(6), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.AttributeSection)),
                CType(stack.Peek(5), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.MemberModifierCode)),
                CType(stack.Peek(4), IScopeExpression),
                CType(stack.Peek(3), Microsoft.Modeling.Languages.TypeMembers.MemberName),
                CType(stack.Peek(2), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.Types.TypeParameter))
                ))
    End Function
    ''' <summary>
    ''' Also nine entries, matching the first header form position by position, but the constraint
    ''' list at Peek(0) is not passed, so this action receives the signature without constraints.
    ''' </summary>
    Private Function ExecProduction498(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(9, stack, CSharpModule.MethodHeader.__Production2.__Action(
                CType(stack.Peek(8), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.AttributeSection)),
                CType(stack.Peek(7), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.MemberModifierCode)),
                CType(stack.Peek(6), IScopeExpression),
                CType(stack.Peek(5), Microsoft.Modeling.Languages.TypeMembers.MemberName),
                CType(stack.Peek(4), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.Types.TypeParameter)),
                CType(stack.Peek(2), Microsoft.Modeling.Languages.TypeMembers.SignatureDeclaration)
                ))
    End Function
    ''' <summary>
    ''' No CSharpModule action here; ExecDefault receives this rule's own number, the stack and a
    ''' one-element array holding Nothing, and its result is wrapped for a one-entry span.
    ''' </summary>
    Private Function ExecProduction499(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, ExecDefault(499, stack, New String() {Nothing}
                ))
    End Function
    ''' <summary>
    ''' A one-entry method body form whose action reads nothing from the stack, so the body value
    ''' depends only on which production matched.
    ''' </summary>
    Private Function ExecProduction500(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.MethodBody.__Production1.__Action())
    End Function
    ''' <summary>
    ''' Two entries are covered, but only the type list at Peek(0) is passed; the leading entry at
    ''' Peek(1) is matched without being read.
    ''' </summary>
    Private Function ExecProduction501(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(2, stack, CSharpModule.ClassBase.__Production0.__Action(
                CType(stack.Peek(0), System.Collections.Generic.List(Of IScopeExpression))
                ))
    End Function
    ''' <summary>
    ''' Both class body forms cover three entries and pass only the member list from the middle,
    ''' Peek(1); the outer entries at 2 and 0 are matched but not read.
    ''' </summary>
    Private Function ExecProduction502(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(3, stack, CSharpModule.ClassBody.__Production0.__Action(
                CType(stack.Peek(1), System.Collections.Generic.List(Of IMemberDeclaration))
                ))
    End Function
    ''' <summary>
    ''' Same stack layout as the previous class body rule, with a different CSharpModule production
    ''' deciding how the member list is turned into a body.
    ''' </summary>
    Private Function ExecProduction503(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(3, stack, CSharpModule.ClassBody.__Production1.__Action(
                CType(stack.Peek(1), System.Collections.Generic.List(Of IMemberDeclaration))
                ))
    End Function
    ''' <summary>
    ''' These ten rules, 504 through 513, all go through ExecDefault with their own production
    ''' number and a one-element array holding Nothing, each covering one entry; only the number
    ''' passed differs between them.
    ''' </summary>
    Private Function ExecProduction504(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, ExecDefault(504, stack, New String() {Nothing}
                ))
    End Function
    Private Function ExecProduction505(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, ExecDefault(505, stack, New String() {Nothing}
                ))
    End Function
    Private Function ExecProduction506(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, ExecDefault(506, stack, New String() {Nothing}
                ))
    End Function
    Private Function ExecProduction507(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, ExecDefault(507, stack, New String() {Nothing}
                ))
    End Function
    Private Function ExecProduction508(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, ExecDefault(508, stack, New String() {Nothing}
                ))
    End Function
    Private Function ExecProduction509(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, ExecDefault(509, stack, New String() {Nothing}
                ))
    End Function
    Private Function ExecProduction510(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, ExecDefault(510, stack, New String() {Nothing}
                ))
    End Function
    Private Function ExecProduction511(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, ExecDefault(511, stack, New String() {Nothing}
                ))
    End Function
    Private Function ExecProduction512(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, ExecDefault(512, stack, New String() {Nothing}
                ))
    End Function
    Private Function ExecProduction513(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, ExecDefault(513, stack, New String() {Nothing}
                ))
    End Function
    ''' <summary>
    ''' Seven entries are covered; the attributes come from Peek(6), a name token from Peek(3) and
    ''' the statement block from Peek(0), while the entries between them are matched but not passed.
    ''' </summary>
    Private Function ExecProduction514(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(7, stack, CSharpModule.DestructorDeclaration.__Production0.__Action(
                CType(stack.Peek(6), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.AttributeSection)),
                CType(stack.Peek(3), ParseTokenReference),
                CType(stack.Peek(0), Microsoft.Modeling.Languages.Statements.Block)
                ))
    End Function
    ''' <summary>
    ''' Starts a class type list with its first type; the following rule extends it. For three
    ''' types, this rule runs once and the next one runs twice, each time taking the list built so
    ''' far.
    ''' </summary>
    Private Function ExecProduction515(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.ClassTypeList.__Production0.__Action(
                CType(stack.Peek(0), IScopeExpression)
                ))
    End Function
    ''' <summary>
    ''' Left-recursive extension: the list built so far sits at Peek(2) and the new type at Peek(0),
    ''' and the separating entry at Peek(1) is not read.
    ''' </summary>
    Private Function ExecProduction516(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(3, stack, CSharpModule.ClassTypeList.__Production1.__Action(
                CType(stack.Peek(2), System.Collections.Generic.List(Of IScopeExpression)),
                CType(stack.Peek(0), IScopeExpression)
                ))
    End Function
    ''' <summary>
    ''' A namespace name built from an already-parsed scope expression, as opposed to the next rule,
    ''' which builds one from a single token.
    ''' </summary>
    Private Function ExecProduction517(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.NamespaceName.__Production0.__Action(
                CType(stack.Peek(0), IScopeExpression)
                ))
    End Function
    ''' <summary>
    ''' The one-token form: the name comes straight from the token reference at Peek(0).
    ''' </summary>
    Private Function ExecProduction518(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.NamespaceName.__Production1.__Action(
                CType(stack.Peek(0), ParseTokenReference)
                ))
    End Function
    ''' <summary>
    ''' Covers four entries and passes only the using directives at Peek(2) and the declarations at
    ''' Peek(1); the outer entries at 3 and 0 are matched without being read.
    ''' </summary>
    Private Function ExecProduction519(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(4, stack, CSharpModule.NamespaceBody.__Production0.__Action(
                CType(stack.Peek(2), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.Namespaces.UsingDirective)),
                CType(stack.Peek(1), System.Collections.Generic.List(Of IDeclaration))
                ))
    End Function
    ''' <summary>
    ''' Five entries, with tokens at both ends, Peek(4) and Peek(0), passed alongside the using list
    ''' and declaration list; adding the trailing entry shifts every other index up by one compared
    ''' with the four-entry form above.
    ''' </summary>
    Private Function ExecProduction520(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(5, stack, CSharpModule.NamespaceBody.__Production1.__Action(
                CType(stack.Peek(4), ParseTokenReference),
                CType(stack.Peek(3), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.Namespaces.UsingDirective)),
                CType(stack.Peek(2), System.Collections.Generic.List(Of IDeclaration)),
                CType(stack.Peek(0), ParseTokenReference)
                ))
    End Function
    ''' <summary>
    ''' Four entries like the first body form, but the leading token at Peek(3) is passed and
    ''' nothing after the declaration list at Peek(1) is read.
    ''' </summary>
    Private Function ExecProduction521(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(4, stack, CSharpModule.NamespaceBody.__Production2.__Action(
                CType(stack.Peek(3), ParseTokenReference),
                CType(stack.Peek(2), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.Namespaces.UsingDirective)),
                CType(stack.Peek(1), System.Collections.Generic.List(Of IDeclaration))
                ))
    End Function
    ''' <summary>
    ''' Base case of a qualified name: one identifier token becomes the starting scope expression.
    ''' </summary>
    Private Function ExecProduction522(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.QualifiedName.__Production0.__Action(
                CType(stack.Peek(0), ParseTokenReference)
                ))
    End Function
    ''' <summary>
    ''' Left-recursive step: the name built so far at Peek(2) becomes the scope for the token at
    ''' Peek(0). A three-part name reduces once by the rule above and twice by this one, each time
    ''' nesting the previous result; the separator at Peek(1) is not read.
    ''' </summary>
    Private Function ExecProduction523(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(3, stack, CSharpModule.QualifiedName.__Production1.__Action(
                CType(stack.Peek(2), IScopeExpression),
                CType(stack.Peek(0), ParseTokenReference)
                ))
    End Function
    ''' <summary>
    ''' Both string literal forms take one token from Peek(0); only the CSharpModule production
    ''' chosen differs between them.
    ''' </summary>
    Private Function ExecProduction524(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.NamespacesStringLiteral.__Production0.__Action(
                CType(stack.Peek(0), ParseTokenReference)
                ))
    End Function
    ''' <summary>
    ''' Second string literal form; the token is read the same way, and the action decides how its
    ''' text becomes the value.
    ''' </summary>
    Private Function ExecProduction525(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.NamespacesStringLiteral.__Production1.__Action(
                CType(stack.Peek(0), ParseTokenReference)
                ))
    End Function
    ''' <summary>
    ''' Three entries are covered, and only the middle one, the namespace scope expression at
    ''' Peek(1), is passed; the entries at 2 and 0 are matched but not read.
    ''' </summary>
    Private Function ExecProduction526(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(3, stack, CSharpModule.UsingNamespaceDirective.__Production0.__Action(
                CType(stack.Peek(1), IScopeExpression)
                ))
    End Function
    ''' <summary>
    ''' Five entries: the alias name token at Peek(3) and the target scope at Peek(1) are passed,
    ''' and the entries at 4, 2 and 0 are matched but not read.
    ''' </summary>
    Private Function ExecProduction527(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(5, stack, CSharpModule.UsingAliasDirective.__Production0.__Action(
                CType(stack.Peek(3), ParseTokenReference),
                CType(stack.Peek(1), IScopeExpression)
                ))
    End Function
    ''' <summary>
    ''' Type reference taken from an already-built scope expression; the next rule builds one from a
    ''' single token instead.
    ''' </summary>
    Private Function ExecProduction528(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.NamespacesTypeReference.__Production0.__Action(
                CType(stack.Peek(0), IScopeExpression)
                ))
    End Function
    ''' <summary>
    ''' One-token form of the type reference, read from Peek(0).
    ''' </summary>
    Private Function ExecProduction529(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return SetSourceInfo(1, stack, CSharpModule.NamespacesTypeReference.__Production1.__Action(
                CType(stack.Peek(0), ParseTokenReference)
                ))
    End Function
    ''' <summary>
    ''' Left-recursive step of the using directive list: the list so far at Peek(1) gets the new
    ''' directive from Peek(0). Unlike the node-building rules above, list and optional rules return
    ''' without SetSourceInfo, so no source span is attached to them.
    ''' </summary>
    Private Function ExecProduction530(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.ListAppend(
                CType(stack.Peek(1), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.Namespaces.UsingDirective)), CType(stack.Peek(0), Microsoft.Modeling.Languages.Namespaces.UsingDirective))
    End Function
    ''' <summary>
    ''' Empty base case, so a body with no using directives still yields an empty list rather than
    ''' Nothing. For three directives this rule runs first, then the step above runs three times.
    ''' </summary>
    Private Function ExecProduction531(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.MakeList(Of Microsoft.Modeling.Languages.Namespaces.UsingDirective)()
    End Function
    ''' <summary>
    ''' Same left-recursive pattern for the declarations in a namespace body, with the list at
    ''' Peek(1) and the declaration at Peek(0).
    ''' </summary>
    Private Function ExecProduction532(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.ListAppend(
                CType(stack.Peek(1), System.Collections.Generic.List(Of IDeclaration)), CType(stack.Peek(0), IDeclaration))
    End Function
    ''' <summary>
    ''' Empty start, so zero declarations produce an empty list, which the namespace body actions
    ''' receive in place of a missing value.
    ''' </summary>
    Private Function ExecProduction533(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.MakeList(Of IDeclaration)()
    End Function
    ''' <summary>
    ''' From here on, each pair of a Peek(0) rule followed by a Nothing rule handles one optional
    ''' symbol: when it is present its value is passed through unchanged; when it is absent the rule
    ''' covers no entries and yields Nothing.
    ''' </summary>
    Private Function ExecProduction534(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function
    ''' <summary>
    ''' The absent case returns Nothing rather than an empty object, so any action that receives
    ''' this optional value must handle Nothing.
    ''' </summary>
    Private Function ExecProduction535(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function
    Private Function ExecProduction536(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function
    Private Function ExecProduction537(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function
    Private Function ExecProduction538(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function
    Private Function ExecProduction539(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function
    Private Function ExecProduction540(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function
    Private Function ExecProduction541(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function
    ''' <summary>
    ''' Appends one list of strings to the outer list at Peek(1); this pair and the 546/547 pair
    ''' share the same append step and differ only in how they start.
    ''' </summary>
    Private Function ExecProduction542(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.ListAppend(
                CType(stack.Peek(1), System.Collections.Generic.List(Of System.Collections.Generic.List(Of String))), CType(stack.Peek(0), System.Collections.Generic.List(Of String)))
    End Function
    ''' <summary>
    ''' One-or-more form: the outer list starts already holding the first inner list from Peek(0),
    ''' so it is never empty.
    ''' </summary>
    Private Function ExecProduction543(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.MakeList(Of System.Collections.Generic.List(Of String))(
                CType(stack.Peek(0), System.Collections.Generic.List(Of String)))
    End Function
    ''' <summary>
    ''' Appends the string at Peek(0) with DirectCast, which needs it to be a String already, to the
    ''' string list at Peek(1).
    ''' </summary>
    Private Function ExecProduction544(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.ListAppend(
                CType(stack.Peek(1), System.Collections.Generic.List(Of String)), DirectCast(stack.Peek(0), String))
    End Function
    ''' <summary>
    ''' Empty start for the string list, so a run of zero strings still yields a list.
    ''' </summary>
    Private Function ExecProduction545(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.MakeList(Of String)()
    End Function
    ''' <summary>
    ''' Same append step as 542, but paired with an empty base case below, so this list allows zero
    ''' elements.
    ''' </summary>
    Private Function ExecProduction546(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.ListAppend(
                CType(stack.Peek(1), System.Collections.Generic.List(Of System.Collections.Generic.List(Of String))), CType(stack.Peek(0), System.Collections.Generic.List(Of String)))
    End Function
    ''' <summary>
    ''' Zero-or-more start: an empty outer list, in contrast to the one-element start in 543.
    ''' </summary>
    Private Function ExecProduction547(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.MakeList(Of System.Collections.Generic.List(Of String))()
    End Function
    ''' <summary>
    ''' Another run of optional-symbol pairs, each passing the present symbol through from Peek(0)
    ''' or yielding Nothing when absent.
    ''' </summary>
    Private Function ExecProduction548(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function
    Private Function ExecProduction549(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function
    Private Function ExecProduction550(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function
    Private Function ExecProduction551(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function
    Private Function ExecProduction552(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function
    Private Function ExecProduction553(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function
    Private Function ExecProduction554(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function
    Private Function ExecProduction555(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function
    Private Function ExecProduction556(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function
    Private Function ExecProduction557(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function
    ''' <summary>
    ''' Appends a statement to a zero-or-more statement list; the empty start is the next rule.
    ''' </summary>
    Private Function ExecProduction558(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.ListAppend(
                CType(stack.Peek(1), System.Collections.Generic.List(Of IStatement)), CType(stack.Peek(0), IStatement))
    End Function
    ''' <summary>
    ''' Empty base case, so an empty run of statements gives an empty list instead of Nothing.
    ''' </summary>
    Private Function ExecProduction559(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.MakeList(Of IStatement)()
    End Function
    Private Function ExecProduction560(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function
    Private Function ExecProduction561(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function
    ''' <summary>
    ''' Catch clauses appear in two list forms with identical append steps; this one pairs with 563,
    ''' which starts from one clause.
    ''' </summary>
    Private Function ExecProduction562(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.ListAppend(
                CType(stack.Peek(1), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.Statements.CatchClause)), CType(stack.Peek(0), Microsoft.Modeling.Languages.Statements.CatchClause))
    End Function
    ''' <summary>
    ''' One-or-more start: the list begins with the clause at Peek(0), so it cannot be empty.
    ''' </summary>
    Private Function ExecProduction563(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.MakeList(Of Microsoft.Modeling.Languages.Statements.CatchClause)(
                CType(stack.Peek(0), Microsoft.Modeling.Languages.Statements.CatchClause))
    End Function
    ''' <summary>
    ''' Same append as 562, but paired with the empty start at 565, so this list allows zero catch
    ''' clauses.
    ''' </summary>
    Private Function ExecProduction564(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.ListAppend(
                CType(stack.Peek(1), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.Statements.CatchClause)), CType(stack.Peek(0), Microsoft.Modeling.Languages.Statements.CatchClause))
    End Function
    ''' <summary>
    ''' Zero-or-more start for catch clauses: the list begins empty.
    ''' </summary>
    Private Function ExecProduction565(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.MakeList(Of Microsoft.Modeling.Languages.Statements.CatchClause)()
    End Function
    Private Function ExecProduction566(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function
    Private Function ExecProduction567(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function
    Private Function ExecProduction568(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function
    Private Function ExecProduction569(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function
    Private Function ExecProduction570(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function
    Private Function ExecProduction571(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function
    Private Function ExecProduction572(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function
    Private Function ExecProduction573(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function
    Private Function ExecProduction574(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function
    Private Function ExecProduction575(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function
    ''' <summary>
    ''' Appends a switch section to the list at Peek(1); the empty start below lets a list have no
    ''' sections.
    ''' </summary>
    Private Function ExecProduction576(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.ListAppend(
                CType(stack.Peek(1), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.Statements.SwitchSection)), CType(stack.Peek(0), Microsoft.Modeling.Languages.Statements.SwitchSection))
    End Function
    ''' <summary>
    ''' Empty base case for switch sections.
    ''' </summary>
    Private Function ExecProduction577(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.MakeList(Of Microsoft.Modeling.Languages.Statements.SwitchSection)()
    End Function
    ''' <summary>
    ''' Appends an expression to a list that starts with one element at 579, so it always has at
    ''' least one entry.
    ''' </summary>
    Private Function ExecProduction578(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.ListAppend(
                CType(stack.Peek(1), System.Collections.Generic.List(Of IExpression)), CType(stack.Peek(0), IExpression))
    End Function
    ''' <summary>
    ''' One-element start for the expression list, taken from Peek(0).
    ''' </summary>
    Private Function ExecProduction579(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.MakeList(Of IExpression)(
                CType(stack.Peek(0), IExpression))
    End Function
    ''' <summary>
    ''' Same append step as 558 for statements, but this list starts from one statement at 581
    ''' rather than from an empty list.
    ''' </summary>
    Private Function ExecProduction580(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.ListAppend(
                CType(stack.Peek(1), System.Collections.Generic.List(Of IStatement)), CType(stack.Peek(0), IStatement))
    End Function
    ''' <summary>
    ''' One-or-more start: the statement list begins with the statement at Peek(0).
    ''' </summary>
    Private Function ExecProduction581(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.MakeList(Of IStatement)(
                CType(stack.Peek(0), IStatement))
    End Function
    ''' <summary>
    ''' Last optional-symbol pair: the present symbol passes through from Peek(0), or the empty case
    ''' yields Nothing.
    ''' </summary>
    Private Function ExecProduction582(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return stack.Peek(0)
    End Function
    Private Function ExecProduction583(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function
    ''' <summary>
    ''' Appends an attribute section at Peek(0) to the section list at Peek(1), following the same
    ''' left-recursive pattern as the other lists.
    ''' </summary>
    Private Function ExecProduction584(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return RuntimeUtilities.ListAppend(
                CType(stack.Peek(1), System.Collections.Generic.List(Of Microsoft.Modeling.Languages.AttributeSection)), CType(stack.Peek(0), Microsoft.Modeling.Languages.AttributeSection))
    End Function
End Class
End Namespace
