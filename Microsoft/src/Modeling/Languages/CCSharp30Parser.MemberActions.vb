' Supplies the reduction handlers of a table-driven C# parser for enum members, type parameters
' and their constraints, interface and struct bodies, and class members such as fields, methods,
' operators, properties, events, indexers, constructors and accessors. Each ExecProductionNNN
' reads values from the parse stack with Peek, counting depth from the top, so Peek(0) is the
' newest entry. It hands the chosen values, deepest first and so in source order, either to the
' matching CSharpModule action that builds the node or to ExecDefault. The result and a span count
' then go to SetSourceInfo. No handler keeps state of its own, and the action always runs before
' SetSourceInfo because it is evaluated as that call's argument.
Imports Microsoft.Languages.Core.Text
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Designer
Imports Microsoft.Languages.CSharp
Imports Microsoft.Languages.CSharp.Expressions
Imports Microsoft.Languages.CSharp.Statements
Imports Microsoft.Languages.CSharp.Types
Imports Microsoft.Languages.CSharp.TypeMembers

Namespace Modeling.Languages
Partial Public Class CCSharp30Parser
    Inherits ParserBase

        ''' <summary>
        ''' Three stack entries are involved: depth 2 (the earliest) and depth 0 (the latest) go to
        ''' the action, while depth 1 is counted in the span of 3 but not passed on. In every
        ''' handler here the span given to SetSourceInfo is at least one more than the deepest Peek
        ''' index, so it covers all the entries read.
        ''' </summary>
        Private Function ExecProduction461(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.EnumMemberDeclarations.__Production1.__Action(stack.Peek(2), stack.Peek(0)))
        End Function

        ''' <summary>
        ''' Both entries of a two-entry span are passed in source order, depth 1 before depth 0, so
        ''' the action's first argument is the earlier one.
        ''' </summary>
        Private Function ExecProduction462(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(2, stack, Microsoft.Languages.CSharpModule.EnumMemberDeclaration.__Production0.__Action(stack.Peek(1), stack.Peek(0)))
        End Function

        ''' <summary>
        ''' For a four-entry span, depths 3, 2 and 0 are passed in that order and depth 1 is
        ''' skipped, so the action sees the first, second and fourth values.
        ''' </summary>
        Private Function ExecProduction463(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(4, stack, Microsoft.Languages.CSharpModule.EnumMemberDeclaration.__Production1.__Action(stack.Peek(3), stack.Peek(2), stack.Peek(0)))
        End Function

        ''' <summary>
        ''' Delegates to ExecDefault instead of a dedicated action, passing the literal 464 and a
        ''' one-element array holding Nothing. The literal must stay equal to this handler's number
        ''' if productions are renumbered. The span of 1 means the default result covers only the
        ''' top entry.
        ''' </summary>
        Private Function ExecProduction464(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, ExecDefault(464, stack, New String() {Nothing}))
        End Function

        ''' <summary>
        ''' The action takes no arguments, so its result never depends on what is on the stack. The
        ''' single entry is still counted in the span of 1.
        ''' </summary>
        Private Function ExecProduction465(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.ReturnType.__Production1.__Action())
        End Function

        ''' <summary>
        ''' Only the middle of three entries (depth 1) reaches the action. The first and last are
        ''' covered by the span of 3 but contribute no value.
        ''' </summary>
        Private Function ExecProduction466(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.TypeParameterList.__Production0.__Action(stack.Peek(1)))
        End Function

        ''' <summary>
        ''' Builds the one-item form of the clause list from the top entry alone. The handler below
        ''' extends it with a further entry.
        ''' </summary>
        Private Function ExecProduction467(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.TypeParameterConstraintsClauses.__Production0.__Action(stack.Peek(0)))
        End Function

        ''' <summary>
        ''' Combines two entries, depth 1 and then depth 0. Handing them deepest first keeps the
        ''' earlier clause ahead of the newer one in the action's arguments.
        ''' </summary>
        Private Function ExecProduction468(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(2, stack, Microsoft.Languages.CSharpModule.TypeParameterConstraintsClauses.__Production1.__Action(stack.Peek(1), stack.Peek(0)))
        End Function

        ''' <summary>
        ''' Four entries are spanned, but only depths 2 and 0 are passed. Depths 3 and 1 are counted
        ''' in the span without being read.
        ''' </summary>
        Private Function ExecProduction469(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(4, stack, Microsoft.Languages.CSharpModule.TypeParameterConstraintsClause.__Production0.__Action(stack.Peek(2), stack.Peek(0)))
        End Function

        ''' <summary>
        ''' This handler and the next two each reduce a single top entry. They differ only in which
        ''' of the first three constraint actions builds the result, a choice made by the parse
        ''' tables before the handler runs.
        ''' </summary>
        Private Function ExecProduction470(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.TypeParameterConstraints.__Production0.__Action(stack.Peek(0)))
        End Function

        Private Function ExecProduction471(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.TypeParameterConstraints.__Production1.__Action(stack.Peek(0)))
        End Function

        Private Function ExecProduction472(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.TypeParameterConstraints.__Production2.__Action(stack.Peek(0)))
        End Function

        ''' <summary>
        ''' Three entries are spanned and the outer two, depths 2 and 0, are passed while the middle
        ''' one is not. The next handler has the same shape with a different action.
        ''' </summary>
        Private Function ExecProduction473(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.TypeParameterConstraints.__Production3.__Action(stack.Peek(2), stack.Peek(0)))
        End Function

        Private Function ExecProduction474(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.TypeParameterConstraints.__Production4.__Action(stack.Peek(2), stack.Peek(0)))
        End Function

        ''' <summary>
        ''' The widest constraint form spans five entries and passes every other one: depths 4, 2
        ''' and 0. Depths 3 and 1 only widen the span.
        ''' </summary>
        Private Function ExecProduction475(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(5, stack, Microsoft.Languages.CSharpModule.TypeParameterConstraints.__Production5.__Action(stack.Peek(4), stack.Peek(2), stack.Peek(0)))
        End Function

        ''' <summary>
        ''' Same default path as the earlier ExecDefault handler, keyed by 476. The result spans one
        ''' entry.
        ''' </summary>
        Private Function ExecProduction476(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, ExecDefault(476, stack, New String() {Nothing}))
        End Function

        ''' <summary>
        ''' Two argument-free actions follow, each spanning one entry. The result is fixed by which
        ''' production was reduced, not by any stack value.
        ''' </summary>
        Private Function ExecProduction477(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.ClassConstraint.__Production1.__Action())
        End Function

        Private Function ExecProduction478(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.ClassConstraint.__Production2.__Action())
        End Function

        ''' <summary>
        ''' Spans three entries yet passes none of them, so the constraint node depends only on the
        ''' production chosen.
        ''' </summary>
        Private Function ExecProduction479(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.NewConstraint.__Production0.__Action())
        End Function

        ''' <summary>
        ''' The single-entry form passes the top value. The three-entry form below passes depths 2
        ''' and 0 and spans the middle entry without reading it.
        ''' </summary>
        Private Function ExecProduction480(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.AccessConstraint.__Production0.__Action(stack.Peek(0)))
        End Function

        Private Function ExecProduction481(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.AccessConstraint.__Production1.__Action(stack.Peek(2), stack.Peek(0)))
        End Function

        ''' <summary>
        ''' Same one-entry and three-entry list shapes as the access constraint pair above, here
        ''' building interface constraints.
        ''' </summary>
        Private Function ExecProduction482(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.InterfaceConstraints.__Production0.__Action(stack.Peek(0)))
        End Function

        Private Function ExecProduction483(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.InterfaceConstraints.__Production1.__Action(stack.Peek(2), stack.Peek(0)))
        End Function

        ''' <summary>
        ''' Two consecutive default reductions, keyed 484 and 485, each spanning one entry.
        ''' </summary>
        Private Function ExecProduction484(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, ExecDefault(484, stack, New String() {Nothing}))
        End Function

        Private Function ExecProduction485(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, ExecDefault(485, stack, New String() {Nothing}))
        End Function

        ''' <summary>
        ''' Builds the one-item type parameter list. The next handler passes depths 2 and 0 of a
        ''' three-entry span to extend it.
        ''' </summary>
        Private Function ExecProduction486(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.TypeParameters.__Production0.__Action(stack.Peek(0)))
        End Function

        Private Function ExecProduction487(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.TypeParameters.__Production1.__Action(stack.Peek(2), stack.Peek(0)))
        End Function

        ''' <summary>
        ''' A two-entry span with both values passed in source order, depth 1 then depth 0.
        ''' </summary>
        Private Function ExecProduction488(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(2, stack, Microsoft.Languages.CSharpModule.TypeParameter.__Production0.__Action(stack.Peek(1), stack.Peek(0)))
        End Function

        ''' <summary>
        ''' Partial is bracketed because it is a Visual Basic keyword. The action receives the
        ''' single top entry.
        ''' </summary>
        Private Function ExecProduction489(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.[Partial].__Production0.__Action(stack.Peek(0)))
        End Function

        ''' <summary>
        ''' Spans two entries but passes only the top one (depth 0). The deeper entry is counted for
        ''' source information only.
        ''' </summary>
        Private Function ExecProduction490(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(2, stack, Microsoft.Languages.CSharpModule.InterfaceBase.__Production0.__Action(stack.Peek(0)))
        End Function

        ''' <summary>
        ''' As with the type parameter list, only the middle of three entries is handed to the
        ''' action.
        ''' </summary>
        Private Function ExecProduction491(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.InterfaceBody.__Production0.__Action(stack.Peek(1)))
        End Function

        ''' <summary>
        ''' Four consecutive default reductions, keyed 492 to 495, each spanning one entry and each
        ''' repeating its own number as the key.
        ''' </summary>
        Private Function ExecProduction492(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, ExecDefault(492, stack, New String() {Nothing}))
        End Function

        Private Function ExecProduction493(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, ExecDefault(493, stack, New String() {Nothing}))
        End Function

        Private Function ExecProduction494(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, ExecDefault(494, stack, New String() {Nothing}))
        End Function

        Private Function ExecProduction495(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, ExecDefault(495, stack, New String() {Nothing}))
        End Function

        ''' <summary>
        ''' The largest member reduction here spans ten entries and passes seven of them: depths 9,
        ''' 8, 7, 6, 5, 3 and 1. Depths 4, 2 and 0 are spanned but skipped. Changing the production
        ''' length means updating both the span and every Peek index.
        ''' </summary>
        Private Function ExecProduction496(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(10, stack, Microsoft.Languages.CSharpModule.InterfaceMethodDeclaration.__Production0.__Action(stack.Peek(9), stack.Peek(8), stack.Peek(7), stack.Peek(6), stack.Peek(5), stack.Peek(3), stack.Peek(1)))
        End Function

        ''' <summary>
        ''' Seven entries are spanned and five are passed (depths 6, 5, 4, 3 and 1). Depths 2 and 0
        ''' are skipped.
        ''' </summary>
        Private Function ExecProduction497(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(7, stack, Microsoft.Languages.CSharpModule.InterfacePropertyDeclaration.__Production0.__Action(stack.Peek(6), stack.Peek(5), stack.Peek(4), stack.Peek(3), stack.Peek(1)))
        End Function

        ''' <summary>
        ''' Six entries are spanned, passing depths 5, 4, 2 and 1 and skipping 3 and 0.
        ''' </summary>
        Private Function ExecProduction498(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(6, stack, Microsoft.Languages.CSharpModule.InterfaceEventDeclaration.__Production0.__Action(stack.Peek(5), stack.Peek(4), stack.Peek(2), stack.Peek(1)))
        End Function

        ''' <summary>
        ''' Ten entries are spanned but only five are passed (depths 9, 8, 7, 4 and 1). The five
        ''' skipped depths (6, 5, 3, 2 and 0) add to the span alone.
        ''' </summary>
        Private Function ExecProduction499(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(10, stack, Microsoft.Languages.CSharpModule.InterfaceIndexerDeclaration.__Production0.__Action(stack.Peek(9), stack.Peek(8), stack.Peek(7), stack.Peek(4), stack.Peek(1)))
        End Function

        ''' <summary>
        ''' Spans three entries but passes only the earliest (depth 2). The next handler has the
        ''' same shape with the second interface accessor action.
        ''' </summary>
        Private Function ExecProduction500(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.InterfaceAccessors.__Production0.__Action(stack.Peek(2)))
        End Function

        Private Function ExecProduction501(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.InterfaceAccessors.__Production1.__Action(stack.Peek(2)))
        End Function

        ''' <summary>
        ''' Six entries are spanned and depths 5 and 2 are passed. For example, the first and fourth
        ''' of the six values become the action's two arguments. The next handler mirrors this with
        ''' the fourth action.
        ''' </summary>
        Private Function ExecProduction502(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(6, stack, Microsoft.Languages.CSharpModule.InterfaceAccessors.__Production2.__Action(stack.Peek(5), stack.Peek(2)))
        End Function

        Private Function ExecProduction503(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(6, stack, Microsoft.Languages.CSharpModule.InterfaceAccessors.__Production3.__Action(stack.Peek(5), stack.Peek(2)))
        End Function

        ''' <summary>
        ''' The one-item and three-item forms of the interface type list follow the same list
        ''' pattern as the type parameter list above.
        ''' </summary>
        Private Function ExecProduction504(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.InterfaceTypeList.__Production0.__Action(stack.Peek(0)))
        End Function

        Private Function ExecProduction505(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.InterfaceTypeList.__Production1.__Action(stack.Peek(2), stack.Peek(0)))
        End Function

        ''' <summary>
        ''' Spans two entries and passes only the top one, matching the interface base reduction.
        ''' </summary>
        Private Function ExecProduction506(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(2, stack, Microsoft.Languages.CSharpModule.StructInterfaces.__Production0.__Action(stack.Peek(0)))
        End Function

        ''' <summary>
        ''' Only the middle of three entries is passed, the same shape as the interface body
        ''' reduction.
        ''' </summary>
        Private Function ExecProduction507(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.StructBody.__Production0.__Action(stack.Peek(1)))
        End Function

        ''' <summary>
        ''' Nine consecutive default reductions, keyed 508 to 516, each spanning one entry. Each key
        ''' must match its handler's number.
        ''' </summary>
        Private Function ExecProduction508(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, ExecDefault(508, stack, New String() {Nothing}))
        End Function

        Private Function ExecProduction509(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, ExecDefault(509, stack, New String() {Nothing}))
        End Function

        Private Function ExecProduction510(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, ExecDefault(510, stack, New String() {Nothing}))
        End Function

        Private Function ExecProduction511(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, ExecDefault(511, stack, New String() {Nothing}))
        End Function

        Private Function ExecProduction512(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, ExecDefault(512, stack, New String() {Nothing}))
        End Function

        Private Function ExecProduction513(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, ExecDefault(513, stack, New String() {Nothing}))
        End Function

        Private Function ExecProduction514(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, ExecDefault(514, stack, New String() {Nothing}))
        End Function

        Private Function ExecProduction515(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, ExecDefault(515, stack, New String() {Nothing}))
        End Function

        Private Function ExecProduction516(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, ExecDefault(516, stack, New String() {Nothing}))
        End Function

        ''' <summary>
        ''' Spans six entries and passes depths 5, 4, 2 and 1, skipping depths 3 and 0.
        ''' </summary>
        Private Function ExecProduction517(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(6, stack, Microsoft.Languages.CSharpModule.ConstantDeclaration.__Production0.__Action(stack.Peek(5), stack.Peek(4), stack.Peek(2), stack.Peek(1)))
        End Function

        ''' <summary>
        ''' Five entries are spanned and the first four (depths 4 down to 1) are passed. Only the
        ''' top entry is left out.
        ''' </summary>
        Private Function ExecProduction518(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(5, stack, Microsoft.Languages.CSharpModule.FieldDeclaration.__Production0.__Action(stack.Peek(4), stack.Peek(3), stack.Peek(2), stack.Peek(1)))
        End Function

        ''' <summary>
        ''' Spans two entries yet calls an argument-free action, so the field declaration built here
        ''' never depends on stack contents.
        ''' </summary>
        Private Function ExecProduction519(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(2, stack, Microsoft.Languages.CSharpModule.FieldDeclaration.__Production1.__Action())
        End Function

        ''' <summary>
        ''' Passes both entries of a two-entry span. The following method declaration variant spans
        ''' the same two entries but passes only the deeper one (depth 1).
        ''' </summary>
        Private Function ExecProduction520(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(2, stack, Microsoft.Languages.CSharpModule.MethodDeclaration.__Production0.__Action(stack.Peek(1), stack.Peek(0)))
        End Function

        Private Function ExecProduction521(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(2, stack, Microsoft.Languages.CSharpModule.MethodDeclaration.__Production1.__Action(stack.Peek(1)))
        End Function

        ''' <summary>
        ''' All four spanned entries are passed, deepest first.
        ''' </summary>
        Private Function ExecProduction522(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(4, stack, Microsoft.Languages.CSharpModule.OperatorDeclaration.__Production0.__Action(stack.Peek(3), stack.Peek(2), stack.Peek(1), stack.Peek(0)))
        End Function

        ''' <summary>
        ''' Seven entries are spanned, passing depths 6, 5, 4, 3 and 1 and skipping 2 and 0. This is
        ''' the same selection as the interface property handler.
        ''' </summary>
        Private Function ExecProduction523(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(7, stack, Microsoft.Languages.CSharpModule.PropertyDeclaration.__Production0.__Action(stack.Peek(6), stack.Peek(5), stack.Peek(4), stack.Peek(3), stack.Peek(1)))
        End Function

        ''' <summary>
        ''' The six-entry event form passes depths 5, 4, 2 and 1. The eight-entry form below passes
        ''' depths 7, 6, 4, 3 and 1.
        ''' </summary>
        Private Function ExecProduction524(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(6, stack, Microsoft.Languages.CSharpModule.EventDeclaration.__Production0.__Action(stack.Peek(5), stack.Peek(4), stack.Peek(2), stack.Peek(1)))
        End Function

        Private Function ExecProduction525(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(8, stack, Microsoft.Languages.CSharpModule.EventDeclaration.__Production1.__Action(stack.Peek(7), stack.Peek(6), stack.Peek(4), stack.Peek(3), stack.Peek(1)))
        End Function

        ''' <summary>
        ''' Spans six entries and passes depths 5, 4, 3 and 1, skipping 2 and 0.
        ''' </summary>
        Private Function ExecProduction526(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(6, stack, Microsoft.Languages.CSharpModule.IndexerDeclaration.__Production0.__Action(stack.Peek(5), stack.Peek(4), stack.Peek(3), stack.Peek(1)))
        End Function

        ''' <summary>
        ''' All four entries of the span are passed in source order.
        ''' </summary>
        Private Function ExecProduction527(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(4, stack, Microsoft.Languages.CSharpModule.ConstructorDeclaration.__Production0.__Action(stack.Peek(3), stack.Peek(2), stack.Peek(1), stack.Peek(0)))
        End Function

        ''' <summary>
        ''' Five entries are spanned and depths 4, 2 and 0 are passed. Depths 3 and 1 are skipped.
        ''' </summary>
        Private Function ExecProduction528(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(5, stack, Microsoft.Languages.CSharpModule.ConstructorDeclarator.__Production0.__Action(stack.Peek(4), stack.Peek(2), stack.Peek(0)))
        End Function

        ''' <summary>
        ''' Default reduction keyed 529, spanning one entry.
        ''' </summary>
        Private Function ExecProduction529(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, ExecDefault(529, stack, New String() {Nothing}))
        End Function

        ''' <summary>
        ''' Argument-free action over a one-entry span.
        ''' </summary>
        Private Function ExecProduction530(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.ConstructorBody.__Production1.__Action())
        End Function

        ''' <summary>
        ''' Both constructor initializer forms span five entries and pass only depth 1, the
        ''' second-newest entry. They differ only in which action runs.
        ''' </summary>
        Private Function ExecProduction531(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(5, stack, Microsoft.Languages.CSharpModule.ConstructorInitializer.__Production0.__Action(stack.Peek(1)))
        End Function

        Private Function ExecProduction532(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(5, stack, Microsoft.Languages.CSharpModule.ConstructorInitializer.__Production1.__Action(stack.Peek(1)))
        End Function

        ''' <summary>
        ''' Spans five entries and passes depths 4 and 1, that is the first and fourth values.
        ''' </summary>
        Private Function ExecProduction533(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(5, stack, Microsoft.Languages.CSharpModule.IndexerDeclarator.__Production0.__Action(stack.Peek(4), stack.Peek(1)))
        End Function

        ''' <summary>
        ''' Seven entries are spanned and depths 6, 5 and 1 are passed. The four entries at depths
        ''' 4, 3, 2 and 0 are skipped.
        ''' </summary>
        Private Function ExecProduction534(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(7, stack, Microsoft.Languages.CSharpModule.IndexerDeclarator.__Production1.__Action(stack.Peek(6), stack.Peek(5), stack.Peek(1)))
        End Function

        ''' <summary>
        ''' Four accessor declaration forms follow. The first and third reduce one entry, while the
        ''' second and fourth pass two entries deepest first. Which form applies is decided by the
        ''' parse tables, not here.
        ''' </summary>
        Private Function ExecProduction535(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.AccessorDeclarations.__Production0.__Action(stack.Peek(0)))
        End Function

        Private Function ExecProduction536(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(2, stack, Microsoft.Languages.CSharpModule.AccessorDeclarations.__Production1.__Action(stack.Peek(1), stack.Peek(0)))
        End Function

        Private Function ExecProduction537(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.AccessorDeclarations.__Production2.__Action(stack.Peek(0)))
        End Function

        Private Function ExecProduction538(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(2, stack, Microsoft.Languages.CSharpModule.AccessorDeclarations.__Production3.__Action(stack.Peek(1), stack.Peek(0)))
        End Function

        ''' <summary>
        ''' Get and set accessors share one shape: four entries spanned, with depths 3, 2 and 0
        ''' passed and depth 1 skipped.
        ''' </summary>
        Private Function ExecProduction539(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(4, stack, Microsoft.Languages.CSharpModule.GetAccessorDeclaration.__Production0.__Action(stack.Peek(3), stack.Peek(2), stack.Peek(0)))
        End Function

        Private Function ExecProduction540(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(4, stack, Microsoft.Languages.CSharpModule.SetAccessorDeclaration.__Production0.__Action(stack.Peek(3), stack.Peek(2), stack.Peek(0)))
        End Function

        ''' <summary>
        ''' A default reduction keyed 541, then an argument-free accessor body action, each spanning
        ''' one entry.
        ''' </summary>
        Private Function ExecProduction541(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, ExecDefault(541, stack, New String() {Nothing}))
        End Function

        Private Function ExecProduction542(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.AccessorBody.__Production1.__Action())
        End Function

        ''' <summary>
        ''' One-item and three-item forms of the variable declarator list. The longer form passes
        ''' depths 2 and 0 and skips the middle entry.
        ''' </summary>
        Private Function ExecProduction543(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.VariableDeclarators.__Production0.__Action(stack.Peek(0)))
        End Function

        Private Function ExecProduction544(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.VariableDeclarators.__Production1.__Action(stack.Peek(2), stack.Peek(0)))
        End Function

        ''' <summary>
        ''' Member names use the same single-entry and three-entry shapes, with the three-entry form
        ''' passing only the outer values.
        ''' </summary>
        Private Function ExecProduction545(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.MemberName.__Production0.__Action(stack.Peek(0)))
        End Function

        Private Function ExecProduction546(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.MemberName.__Production1.__Action(stack.Peek(2), stack.Peek(0)))
        End Function

        ''' <summary>
        ''' Both event accessor orders pass two entries, depth 1 then depth 0. The two productions
        ''' differ only in the action that receives them.
        ''' </summary>
        Private Function ExecProduction547(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(2, stack, Microsoft.Languages.CSharpModule.EventAccessorDeclarations.__Production0.__Action(stack.Peek(1), stack.Peek(0)))
        End Function

        Private Function ExecProduction548(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(2, stack, Microsoft.Languages.CSharpModule.EventAccessorDeclarations.__Production1.__Action(stack.Peek(1), stack.Peek(0)))
        End Function

        ''' <summary>
        ''' Add and remove accessors each span three entries and pass depths 2 and 0.
        ''' </summary>
        Private Function ExecProduction549(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.AddAccessorDeclaration.__Production0.__Action(stack.Peek(2), stack.Peek(0)))
        End Function

        Private Function ExecProduction550(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.RemoveAccessorDeclaration.__Production0.__Action(stack.Peek(2), stack.Peek(0)))
        End Function

        ''' <summary>
        ''' A bare declarator reduces one entry. The three-entry form passes depths 2 and 0.
        ''' </summary>
        Private Function ExecProduction551(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, Microsoft.Languages.CSharpModule.VariableDeclarator.__Production0.__Action(stack.Peek(0)))
        End Function

        Private Function ExecProduction552(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(3, stack, Microsoft.Languages.CSharpModule.VariableDeclarator.__Production1.__Action(stack.Peek(2), stack.Peek(0)))
        End Function

        ''' <summary>
        ''' Four consecutive default reductions, keyed 553 to 556, each spanning one entry.
        ''' </summary>
        Private Function ExecProduction553(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, ExecDefault(553, stack, New String() {Nothing}))
        End Function

        Private Function ExecProduction554(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, ExecDefault(554, stack, New String() {Nothing}))
        End Function

        Private Function ExecProduction555(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, ExecDefault(555, stack, New String() {Nothing}))
        End Function

        Private Function ExecProduction556(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(1, stack, ExecDefault(556, stack, New String() {Nothing}))
        End Function

        ''' <summary>
        ''' Spans ten entries and passes six: depths 9, 7, 5, 4, 2 and 1. Depths 8, 6, 3 and 0 are
        ''' counted in the span but not read.
        ''' </summary>
        Private Function ExecProduction557(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(10, stack, Microsoft.Languages.CSharpModule.BinaryOperatorDeclarator.__Production0.__Action(stack.Peek(9), stack.Peek(7), stack.Peek(5), stack.Peek(4), stack.Peek(2), stack.Peek(1)))
        End Function

        ''' <summary>
        ''' Seven entries are spanned but passing starts at depth 4, then depths 2 and 1. The two
        ''' deepest entries (depths 6 and 5), depth 3 and the top entry are skipped.
        ''' </summary>
        Private Function ExecProduction558(ByVal productionId As Int32, ByVal stack As IStackState) As Object
            Return MyBase.SetSourceInfo(7, stack, Microsoft.Languages.CSharpModule.ConversionOperatorDeclarator.__Production0.__Action(stack.Peek(4), stack.Peek(2), stack.Peek(1)))
        End Function

End Class
End Namespace
