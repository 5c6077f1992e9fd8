' Builds the syntax objects for C# source from parser reductions: compilation units, using
' directives, namespaces, global attributes and their arguments, assignment, unary and cast
' expressions, and type references. ExecuteAction takes a production id, picks the handler from
' actionTable and runs it against the current IStackState. Each ExecProductionN reads the values
' it needs from fixed stack depths, casts them, and calls either a static action on a nested
' production type or ExecDefault. The result then passes through MyBase.SetSourceInfo with that
' production's fixed count, and SetSourceInfo's return becomes the reduction's value. GetBindings
' reads the Shared productionBindings table, and ExecuteMatch and ExecutePredicate return the same
' answer for every id.
Imports System
Imports System.Collections.Generic

Namespace Languages.CSharp
    
    Partial Public Class CCSharp20Parser
        Inherits Global.Microsoft.Modeling.Languages.ParserBase

        ''' <summary>
        ''' One row of binding names per production id, shared by every instance of this parser.
        ''' </summary>
        Private Shared productionBindings()() As String

        ''' <summary>
        ''' Indexes productionBindings directly with productionId, with no bounds check of its own.
        ''' The table must be assigned before the first call, and an id past its last row throws
        ''' IndexOutOfRangeException. A row that was never filled comes back as Nothing.
        ''' </summary>
        Protected Overrides Function GetBindings(ByVal productionId As Integer) As String()
            ' The stored row is returned itself, not a copy. The field is Shared, so a caller that
            ' writes into the returned array changes the bindings seen by every parser instance.
            Dim result As String() = productionBindings(productionId)
            ' The caller gets exactly the stored row, Nothing included, and no fallback row is
            ' substituted.
            Return result
        End Function

        Protected Overrides Function ExecuteAction( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' The id indexes actionTable directly. An id outside the array throws
            ' IndexOutOfRangeException, and an empty slot throws NullReferenceException. Neither
            ' is caught here, so actionTable must hold a handler for every id the parser can
            ' reduce.
            Dim result As Object = Me.actionTable(productionId).Invoke(productionId, stack)
            ' The handler's value goes back unchanged, whatever SetSourceInfo produced, Nothing
            ' included.
            Return result
        End Function

        ''' <summary>
        ''' Both parameters are ignored, so the answer is the same at any point in the parse and for
        ''' any stack contents.
        ''' </summary>
        Protected Overrides Function ExecuteMatch( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Global.Microsoft.Modeling.IEnvironment
            ' No production has a match step: every id yields Nothing.
            Dim result As Global.Microsoft.Modeling.IEnvironment = Nothing
            Return result
        End Function

        ''' <summary>
        ''' Both parameters are ignored here as well, so no stack contents can change the outcome.
        ''' </summary>
        Protected Overrides Function ExecutePredicate( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Boolean
            ' The predicate holds for every production, so no reduction is ever refused at this
            ' point.
            Dim result As Boolean = True
            Return result
        End Function

        ''' <summary>
        ''' Every ExecProductionN follows one pattern. Peek(k) reads the symbol k places below the
        ''' top of the stack, so Peek(0) is the last symbol of the production. The first argument to
        ''' SetSourceInfo is a fixed count per production, and it is never smaller than the deepest
        ''' Peek index used plus one. For example, production 8 reads depth 2 and passes 4. A value
        ''' of an incompatible type at a peeked depth makes its CType fail at run time, so each cast
        ''' must match the grammar symbol at that position.
        ''' </summary>
        Private Function ExecProduction0( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' This action comes from the CompilationUnit type nested in this class. Production 1
            ' reads the same single value but calls CSharpModule's action, so the two ids are not
            ' interchangeable.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CCSharp20Parser.CompilationUnit.__Production0.__Action( _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.Namespaces.CompilationUnit)))
            ' The value returned is SetSourceInfo's result, not the action's result directly. The
            ' Peek and the action call sit inside SetSourceInfo's argument list, so VB evaluates
            ' them first, and the action has finished before SetSourceInfo receives the stack.
            Return result
        End Function

        ''' <summary>
        ''' Has the same stack shape and cast as production 0, one CompilationUnit on top with count
        ''' 1. Because the casts are identical, nothing at run time catches a mix-up between ids 0
        ''' and 1.
        ''' </summary>
        Private Function ExecProduction1( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' The value on top must already be a CompilationUnit, or the CType fails before
            ' CSharpModule's action is reached.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.CompilationUnit.__Production0.__Action( _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.Namespaces.CompilationUnit)))
            Return result
        End Function

        ''' <summary>
        ''' Builds a compilation unit from its two lists. Production 3 reads the same two list types
        ''' with one more symbol at the end, so the two must stay consistent if either list type
        ''' changes.
        ''' </summary>
        Private Function ExecProduction2( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Two symbols, both read: the using-directive list at depth 1 and the declaration list
            ' on top.
            Dim result As Object = _
                MyBase.SetSourceInfo(2, stack, _
                    CSharpModule.NamespacesCompilationUnit.__Production0.__Action( _
                        CType(stack.Peek(1), System.Collections.Generic.List(Of Global.Microsoft.Modeling.Languages.Namespaces.UsingDirective)), _
                        CType(stack.Peek(0), System.Collections.Generic.List(Of Global.Microsoft.Modeling.Languages.IDeclaration))))
            ' The using-directive list comes first in the action's argument order because it sits
            ' deeper on the stack, at depth 1, than the declaration list on top.
            Return result
        End Function

        ''' <summary>
        ''' Differs from production 2 only by the extra top symbol and by calling the second
        ''' NamespacesCompilationUnit action.
        ''' </summary>
        Private Function ExecProduction3( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' The same two lists as production 2, shifted one deeper. This production spans 3, and
            ' the top symbol is consumed without being passed to the action.
            Dim result As Object = _
                MyBase.SetSourceInfo(3, stack, _
                    CSharpModule.NamespacesCompilationUnit.__Production1.__Action( _
                        CType(stack.Peek(2), System.Collections.Generic.List(Of Global.Microsoft.Modeling.Languages.Namespaces.UsingDirective)), _
                        CType(stack.Peek(1), System.Collections.Generic.List(Of Global.Microsoft.Modeling.Languages.IDeclaration))))
            ' Both handlers receive equal list types, so the trailing symbol alone decides which
            ' NamespacesCompilationUnit action builds the result.
            Return result
        End Function

        ''' <summary>
        ''' Productions 4 and 5 both cast the top value to UsingDirective and pass count 1. Only the
        ''' production id decides whether UsingDirective's first or second action runs.
        ''' </summary>
        Private Function ExecProduction4( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' A non-UsingDirective value on top fails this cast before the action is called.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.UsingDirective.__Production0.__Action( _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.Namespaces.UsingDirective)))
            Return result
        End Function

        Private Function ExecProduction5( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Same cast as production 4 with the second UsingDirective action, so a swap between
            ' ids 4 and 5 would pass every cast unnoticed.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.UsingDirective.__Production1.__Action( _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.Namespaces.UsingDirective)))
            Return result
        End Function

        ''' <summary>
        ''' A namespace reduces to a member declaration here, and production 7 takes any other
        ''' declaration.
        ''' </summary>
        Private Function ExecProduction6( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' The cast is to the concrete NamespaceDeclaration type. Any other IDeclaration at
            ' depth 0 fails here, although production 7 would accept it.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.NamespaceMemberDeclaration.__Production0.__Action( _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.Namespaces.NamespaceDeclaration)))
            Return result
        End Function

        Private Function ExecProduction7( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' The IDeclaration cast is wider than production 6's, so a NamespaceDeclaration also
            ' passes it. The production id, not the value's type, picks between the two actions.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.NamespaceMemberDeclaration.__Production1.__Action( _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.IDeclaration)))
            Return result
        End Function

        ''' <summary>
        ''' The namespace name is cast to IScopeExpression, the same interface productions 22 and 23
        ''' take at depth 2 and that productions 63, 72 to 79 and 90 to 91 read for types.
        ''' </summary>
        Private Function ExecProduction8( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Spans 4. The scope expression at depth 2 and the namespace body at depth 1 are
            ' passed. The symbols at depths 3 and 0 are consumed unread.
            Dim result As Object = _
                MyBase.SetSourceInfo(4, stack, _
                    CSharpModule.NamespaceDeclaration.__Production0.__Action( _
                        CType(stack.Peek(2), Global.Microsoft.Modeling.Languages.IScopeExpression), _
                        CType(stack.Peek(1), Global.Microsoft.Modeling.Languages.Namespaces.NamespaceBody)))
            ' SetSourceInfo receives 4 here even though only two values were read, which matches
            ' the rule that the count covers the whole span and not just the values passed.
            Return result
        End Function

        Private Function ExecProduction9( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' The literal 9 is passed instead of productionId, so this handler stays tied to
            ' production 9 whatever slot it is registered in. The same holds for every ExecDefault
            ' call below. Renumbering productions means updating these literals as well as the
            ' table slots.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(9, stack, _
                                New String() {Nothing}))
            ' ExecDefault's value goes into SetSourceInfo like any action's value, so default
            ' productions get the same source handling as the others.
            Return result
        End Function

        ''' <summary>
        ''' Handled like production 9 through ExecDefault, with its own literal 10. To give this
        ''' production a real action, replace the ExecDefault call and set the count to cover the
        ''' deepest Peek the new action uses.
        ''' </summary>
        Private Function ExecProduction10( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' A new one-element array is created on every reduction, so nothing ExecDefault does
            ' with the array carries over to the next call.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(10, stack, _
                                New String() {Nothing}))
            Return result
        End Function

        Private Function ExecProduction11( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Reads no value from the stack itself. ExecDefault receives the whole stack object,
            ' so whatever it reads is decided there and not by a Peek here.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(11, stack, _
                                New String() {Nothing}))
            Return result
        End Function

        Private Function ExecProduction12( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' As with the other default handlers, the count passed to SetSourceInfo is 1, and the
            ' array's only element is Nothing.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(12, stack, _
                                New String() {Nothing}))
            Return result
        End Function

        Private Function ExecProduction13( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' The literal 13 is the only thing that tells ExecDefault which production it is
            ' serving, since productionId is not forwarded.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(13, stack, _
                                New String() {Nothing}))
            Return result
        End Function

        Private Function ExecProduction14( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' If ExecDefault returns Nothing, SetSourceInfo still runs and receives that Nothing
            ' as the value.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(14, stack, _
                                New String() {Nothing}))
            Return result
        End Function

        Private Function ExecProduction15( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Last of the consecutive default handlers 9 to 15. Production 16 is the next one that
            ' calls a named action.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(15, stack, _
                                New String() {Nothing}))
            Return result
        End Function

        ''' <summary>
        ''' The span is five symbols, the widest count passed anywhere here, shared only with
        ''' production 26.
        ''' </summary>
        Private Function ExecProduction16( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Five symbols. Only the attribute targets at depth 3 and the attribute list at depth
            ' 2 are passed. Depths 4, 1 and 0 are consumed unread.
            Dim result As Object = _
                MyBase.SetSourceInfo(5, stack, _
                    CSharpModule.GlobalAttributeSection.__Production0.__Action( _
                        CType(stack.Peek(3), Global.Microsoft.Modeling.Languages.EAttributeTargets), _
                        CType(stack.Peek(2), System.Collections.Generic.List(Of Global.Microsoft.Modeling.Languages.AttributeBase))))
            ' Depth 2 is cast to the same List(Of AttributeBase) type that production 19 reads as
            ' its running list, so a change to that list type has to be made in both places.
            Return result
        End Function

        ''' <summary>
        ''' The EAttributeTargets type read at depth 1 is the same type production 16 casts at depth
        ''' 3.
        ''' </summary>
        Private Function ExecProduction17( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' The targets value sits one below the top. The top symbol itself is not passed.
            Dim result As Object = _
                MyBase.SetSourceInfo(2, stack, _
                    CSharpModule.GlobalAttributeTargetSpecifier.__Production0.__Action( _
                        CType(stack.Peek(1), Global.Microsoft.Modeling.Languages.EAttributeTargets)))
            ' Count 2 covers both symbols even though only the lower one is passed.
            Return result
        End Function

        ''' <summary>
        ''' Productions 18 and 19 both cast the new item to EAttribute. An attribute value on the
        ''' stack must be that type for either reduction to succeed.
        ''' </summary>
        Private Function ExecProduction18( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' A single attribute starts the list; production 19 extends it.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.AttributeList.__Production0.__Action( _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.EAttribute)))
            ' The action gets one EAttribute, while production 19 reads the list at its depth 2 as
            ' List(Of AttributeBase).
            Return result
        End Function

        ''' <summary>
        ''' The list and the new item have different casts, so swapping depths 2 and 0 would fail at
        ''' run time rather than silently reversing them.
        ''' </summary>
        Private Function ExecProduction19( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' This list rule is left-recursive. The list built so far is at depth 2 and the new
            ' attribute is on top; the symbol between them at depth 1 is not passed. Three
            ' attributes take one reduction of production 18 followed by two of production 19.
            Dim result As Object = _
                MyBase.SetSourceInfo(3, stack, _
                    CSharpModule.AttributeList.__Production1.__Action( _
                        CType(stack.Peek(2), System.Collections.Generic.List(Of Global.Microsoft.Modeling.Languages.AttributeBase)), _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.EAttribute)))
            ' The list is the action's first argument and the new attribute its second, matching
            ' their stack order from deeper to top.
            Return result
        End Function

        ''' <summary>
        ''' The type name is cast to IScopeExpression and the arguments to List(Of
        ''' AttributeArgument), the list type that productions 25 to 31 work with.
        ''' </summary>
        Private Function ExecProduction20( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' The attribute's type scope is at depth 1 and its argument list is on top.
            Dim result As Object = _
                MyBase.SetSourceInfo(2, stack, _
                    CSharpModule.Attribute.__Production0.__Action( _
                        CType(stack.Peek(1), Global.Microsoft.Modeling.Languages.IScopeExpression), _
                        CType(stack.Peek(0), System.Collections.Generic.List(Of Global.Microsoft.Modeling.Languages.AttributeArgument))))
            ' The scope and the argument list use different casts, so their depths cannot be
            ' swapped without a cast failure.
            Return result
        End Function

        ''' <summary>
        ''' A single token becomes a scope through ScopeType's first action. Productions 22 and 23
        ''' take longer forms with three symbols each.
        ''' </summary>
        Private Function ExecProduction21( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' The top value must be a ParseTokenReference. A scope expression already built by
            ' another production would fail this cast.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.ScopeType.__Production0.__Action( _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.ParseTokenReference)))
            Return result
        End Function

        ''' <summary>
        ''' Both casts are to ParseTokenReference, so swapping depths 2 and 0 would still run but
        ''' hand the action its tokens in reverse order.
        ''' </summary>
        Private Function ExecProduction22( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Two tokens are read, at depths 2 and 0. The symbol between them is not passed.
            Dim result As Object = _
                MyBase.SetSourceInfo(3, stack, _
                    CSharpModule.ScopeType.__Production1.__Action( _
                        CType(stack.Peek(2), Global.Microsoft.Modeling.Languages.ParseTokenReference), _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.ParseTokenReference)))
            ' Count 3 covers the left token, the unread middle symbol and the right token.
            Return result
        End Function

        ''' <summary>
        ''' If a four-token chain starts with production 22, it takes that reduction once and
        ''' production 23 twice, each consuming three symbols.
        ''' </summary>
        Private Function ExecProduction23( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Same stack shape as production 22, but the left side is an already-built scope
            ' expression. A scope expression can therefore be extended by one more token per
            ' reduction.
            Dim result As Object = _
                MyBase.SetSourceInfo(3, stack, _
                    CSharpModule.ScopeType.__Production2.__Action( _
                        CType(stack.Peek(2), Global.Microsoft.Modeling.Languages.IScopeExpression), _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.ParseTokenReference)))
            ' The left cast is IScopeExpression and the right is ParseTokenReference, so a scope
            ' on top or a bare token at depth 2 fails the cast.
            Return result
        End Function

        ''' <summary>
        ''' Another ExecDefault production, sitting between the ScopeType and AttributeArguments
        ''' groups.
        ''' </summary>
        Private Function ExecProduction24( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Only the literal 24, the stack and the one-element array reach ExecDefault.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(24, stack, _
                                New String() {Nothing}))
            Return result
        End Function

        ''' <summary>
        ''' Productions 25, 26 and 27 all read List(Of AttributeArgument) values, and only at odd
        ''' depths inside their spans.
        ''' </summary>
        Private Function ExecProduction25( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Only the contents at depth 1 are passed. The enclosing symbols at depths 2 and 0 are
            ' consumed unread.
            Dim result As Object = _
                MyBase.SetSourceInfo(3, stack, _
                    CSharpModule.AttributeArguments.__Production0.__Action( _
                        CType(stack.Peek(1), System.Collections.Generic.List(Of Global.Microsoft.Modeling.Languages.AttributeArgument))))
            ' Count 3 with a single value read at depth 1. The value passed sits in the middle of
            ' the span.
            Return result
        End Function

        ''' <summary>
        ''' The list at depth 3 is the action's first argument and the one at depth 1 its second.
        ''' Both casts are the same type, so swapping the Peek indices would run but reverse the
        ''' lists.
        ''' </summary>
        Private Function ExecProduction26( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Five symbols. One argument list is at depth 3 and the other at depth 1. Depths 4, 2
            ' and 0 are not passed.
            Dim result As Object = _
                MyBase.SetSourceInfo(5, stack, _
                    CSharpModule.AttributeArguments.__Production1.__Action( _
                        CType(stack.Peek(3), System.Collections.Generic.List(Of Global.Microsoft.Modeling.Languages.AttributeArgument)), _
                        CType(stack.Peek(1), System.Collections.Generic.List(Of Global.Microsoft.Modeling.Languages.AttributeArgument))))
            ' Count 5 here equals the deepest Peek index, 3, plus the two further symbols below it
            ' at depth 4 and above it at depth 0.
            Return result
        End Function

        ''' <summary>
        ''' Reads the same single depth as production 25, so the two ids must map to different
        ''' handlers in actionTable for their actions to stay distinct.
        ''' </summary>
        Private Function ExecProduction27( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Same stack shape and argument type as production 25 but a different action. Both
            ' hand over a List(Of AttributeArgument), so only the production id tells them apart.
            Dim result As Object = _
                MyBase.SetSourceInfo(3, stack, _
                    CSharpModule.AttributeArguments.__Production2.__Action( _
                        CType(stack.Peek(1), System.Collections.Generic.List(Of Global.Microsoft.Modeling.Languages.AttributeArgument))))
            Return result
        End Function

        ''' <summary>
        ''' The positional rules, 28 and 29, and the named rules, 30 and 31, have identical stack
        ''' shapes and casts. The production id alone decides which list's action runs.
        ''' </summary>
        Private Function ExecProduction28( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' A single argument starts the positional list; production 29 appends to it.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.PositionalArgumentList.__Production0.__Action( _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.AttributeArgument)))
            ' Count 1 because only the single argument on top belongs to this production.
            Return result
        End Function

        ''' <summary>
        ''' As a worked case, arguments a, b and c reduce as production 28 on a, then production 29
        ''' on list, separator and b, then production 29 again with c. Each step takes the list from
        ''' depth 2.
        ''' </summary>
        Private Function ExecProduction29( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Left-recursive like production 19: the list is at depth 2, the new argument is on
            ' top, and depth 1 is skipped.
            Dim result As Object = _
                MyBase.SetSourceInfo(3, stack, _
                    CSharpModule.PositionalArgumentList.__Production1.__Action( _
                        CType(stack.Peek(2), System.Collections.Generic.List(Of Global.Microsoft.Modeling.Languages.AttributeArgument)), _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.AttributeArgument)))
            ' The list and the new argument have different casts, so a reversed depth fails at run
            ' time.
            Return result
        End Function

        ''' <summary>
        ''' Casts the same AttributeArgument type as production 28, so a value valid for the
        ''' positional list is accepted here as well.
        ''' </summary>
        Private Function ExecProduction30( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' A single argument starts the named list; production 31 appends to it.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.NamedArgumentList.__Production0.__Action( _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.AttributeArgument)))
            ' The result is whatever SetSourceInfo returns for NamedArgumentList's first action.
            Return result
        End Function

        ''' <summary>
        ''' Production 31 extends the named list the way production 29 extends the positional one,
        ''' and it adds one argument per reduction.
        ''' </summary>
        Private Function ExecProduction31( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Same shape as production 29, building the named list instead of the positional one.
            Dim result As Object = _
                MyBase.SetSourceInfo(3, stack, _
                    CSharpModule.NamedArgumentList.__Production1.__Action( _
                        CType(stack.Peek(2), System.Collections.Generic.List(Of Global.Microsoft.Modeling.Languages.AttributeArgument)), _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.AttributeArgument)))
            ' The list comes first and the new argument second in the action call.
            Return result
        End Function

        ''' <summary>
        ''' The value is cast to IExpression, so any expression result on top is accepted if it
        ''' implements that interface.
        ''' </summary>
        Private Function ExecProduction32( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' The name token is at depth 2 and the value expression is on top. The symbol at depth
            ' 1 is not passed.
            Dim result As Object = _
                MyBase.SetSourceInfo(3, stack, _
                    CSharpModule.NamedArgument.__Production0.__Action( _
                        CType(stack.Peek(2), Global.Microsoft.Modeling.Languages.ParseTokenReference), _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.IExpression)))
            ' The name token and the value have unrelated casts, ParseTokenReference and
            ' IExpression, so a depth mix-up fails the cast.
            Return result
        End Function

        ''' <summary>
        ''' A default production placed between NamedArgument and the Expression group.
        ''' </summary>
        Private Function ExecProduction33( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' The literal 33 is what ExecDefault receives as the id, whichever actionTable slot
            ' holds this method.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(33, stack, _
                                New String() {Nothing}))
            Return result
        End Function

        ''' <summary>
        ''' Productions 34 and 35 are the two expression forms: 34 takes any IExpression and 35 only
        ''' a concrete Assignment.
        ''' </summary>
        Private Function ExecProduction34( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' An Assignment on top may satisfy this cast as well as production 35's, since only
            ' the production id selects the action.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.Expression.__Production0.__Action( _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.IExpression)))
            Return result
        End Function

        Private Function ExecProduction35( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' The concrete Assignment cast is narrower than production 34's IExpression cast, so
            ' other expressions fail here.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.Expression.__Production1.__Action( _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.Expressions.Assignment)))
            Return result
        End Function

        ''' <summary>
        ''' Has the same single IExpression cast as production 34 and calls
        ''' NonAssignmentExpression's action instead.
        ''' </summary>
        Private Function ExecProduction36( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Anything implementing IExpression passes. The grammar, not this cast, keeps
            ' assignments out of this production.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.NonAssignmentExpression.__Production0.__Action( _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.IExpression)))
            Return result
        End Function

        ''' <summary>
        ''' Depth 1 must hold a PrimitiveOperator, or the cast fails before the action runs. The two
        ''' operands share the IExpression cast, so swapping depths 2 and 0 would run but exchange
        ''' them.
        ''' </summary>
        Private Function ExecProduction37( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' All three symbols are passed: the left operand at depth 2, the operator value at
            ' depth 1 and the right operand on top.
            Dim result As Object = _
                MyBase.SetSourceInfo(3, stack, _
                    CSharpModule.Assignment.__Production0.__Action( _
                        CType(stack.Peek(2), Global.Microsoft.Modeling.Languages.IExpression), _
                        CType(stack.Peek(1), Global.Microsoft.Modeling.Languages.PrimitiveOperator), _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.IExpression)))
            ' Count 3, and all three symbols are passed. This is the only handler here that reads
            ' three stack depths.
            Return result
        End Function

        ''' <summary>
        ''' A unary expression with the operand alone. It takes count 1, unlike the two-symbol
        ''' productions 39 to 44.
        ''' </summary>
        Private Function ExecProduction38( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' For productions 38 to 44, the UnaryExpression action index is the production id
            ' minus 38, so production 38 calls __Production0.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.UnaryExpression.__Production0.__Action( _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.IExpression)))
            Return result
        End Function

        Private Function ExecProduction39( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Productions 39 to 44 each span 2 but pass only the operand on top. The symbol below
            ' the operand is never read as a value; which action runs depends only on the
            ' production id.
            Dim result As Object = _
                MyBase.SetSourceInfo(2, stack, _
                    CSharpModule.UnaryExpression.__Production1.__Action( _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.IExpression)))
            Return result
        End Function

        ''' <summary>
        ''' Following the minus-38 rule, production 40 calls __Production2. Inserting a unary
        ''' production means shifting both the ids and the action indices.
        ''' </summary>
        Private Function ExecProduction40( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(2, stack, _
                    CSharpModule.UnaryExpression.__Production2.__Action( _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.IExpression)))
            Return result
        End Function

        ''' <summary>
        ''' Production 41 calls __Production3, and the top operand is cast to IExpression, as in 39
        ''' to 44.
        ''' </summary>
        Private Function ExecProduction41( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(2, stack, _
                    CSharpModule.UnaryExpression.__Production3.__Action( _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.IExpression)))
            Return result
        End Function

        ''' <summary>
        ''' Production 42 calls __Production4. The symbol below the operand is counted in the 2 but
        ''' not read.
        ''' </summary>
        Private Function ExecProduction42( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(2, stack, _
                    CSharpModule.UnaryExpression.__Production4.__Action( _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.IExpression)))
            Return result
        End Function

        ''' <summary>
        ''' Production 43 calls __Production5, with the same two-symbol span.
        ''' </summary>
        Private Function ExecProduction43( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(2, stack, _
                    CSharpModule.UnaryExpression.__Production5.__Action( _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.IExpression)))
            Return result
        End Function

        ''' <summary>
        ''' Production 44 calls __Production6, the last UnaryExpression action used here.
        ''' </summary>
        Private Function ExecProduction44( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(2, stack, _
                    CSharpModule.UnaryExpression.__Production6.__Action( _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.IExpression)))
            Return result
        End Function

        ''' <summary>
        ''' Productions 45 to 47 are consecutive default handlers between the unary and assignment
        ''' operator groups.
        ''' </summary>
        Private Function ExecProduction45( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' The array element is Nothing and the count is 1, as in every ExecDefault handler
            ' here.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(45, stack, _
                                New String() {Nothing}))
            Return result
        End Function

        Private Function ExecProduction46( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' ExecDefault receives the literal 46 and not this method's productionId parameter.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(46, stack, _
                                New String() {Nothing}))
            Return result
        End Function

        Private Function ExecProduction47( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Last default handler before the AssignmentOperatorDef group begins at 48.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(47, stack, _
                                New String() {Nothing}))
            Return result
        End Function

        ''' <summary>
        ''' For productions 48 to 58, the AssignmentOperatorDef action index is the production id
        ''' minus 48, so 48 calls __Production0 and 58 calls __Production10.
        ''' </summary>
        Private Function ExecProduction48( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Productions 48 to 58 read nothing from the stack. The operator produced depends only
            ' on which action runs.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.AssignmentOperatorDef.__Production0.__Action())
            Return result
        End Function

        ''' <summary>
        ''' Production 49 calls __Production1 under the minus-48 rule.
        ''' </summary>
        Private Function ExecProduction49( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.AssignmentOperatorDef.__Production1.__Action())
            Return result
        End Function

        ''' <summary>
        ''' Production 50 calls __Production2. With no stack input, the action alone fixes the
        ''' operator value.
        ''' </summary>
        Private Function ExecProduction50( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.AssignmentOperatorDef.__Production2.__Action())
            Return result
        End Function

        ''' <summary>
        ''' Production 51 calls __Production3.
        ''' </summary>
        Private Function ExecProduction51( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.AssignmentOperatorDef.__Production3.__Action())
            Return result
        End Function

        ''' <summary>
        ''' Production 52 calls __Production4.
        ''' </summary>
        Private Function ExecProduction52( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.AssignmentOperatorDef.__Production4.__Action())
            Return result
        End Function

        ''' <summary>
        ''' Production 53 calls __Production5.
        ''' </summary>
        Private Function ExecProduction53( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.AssignmentOperatorDef.__Production5.__Action())
            Return result
        End Function

        ''' <summary>
        ''' Production 54 calls __Production6.
        ''' </summary>
        Private Function ExecProduction54( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.AssignmentOperatorDef.__Production6.__Action())
            Return result
        End Function

        ''' <summary>
        ''' Production 55 calls __Production7.
        ''' </summary>
        Private Function ExecProduction55( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.AssignmentOperatorDef.__Production7.__Action())
            Return result
        End Function

        ''' <summary>
        ''' Production 56 calls __Production8.
        ''' </summary>
        Private Function ExecProduction56( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.AssignmentOperatorDef.__Production8.__Action())
            Return result
        End Function

        ''' <summary>
        ''' Production 57 calls __Production9, the last in the group with count 1.
        ''' </summary>
        Private Function ExecProduction57( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.AssignmentOperatorDef.__Production9.__Action())
            Return result
        End Function

        Private Function ExecProduction58( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Unlike productions 48 to 57, this one passes 3 to SetSourceInfo, not 1, although it
            ' still reads no stack value.
            Dim result As Object = _
                MyBase.SetSourceInfo(3, stack, _
                    CSharpModule.AssignmentOperatorDef.__Production10.__Action())
            ' The count 3 counts stack symbols for SetSourceInfo, even though the action itself
            ' takes no arguments.
            Return result
        End Function

        ''' <summary>
        ''' Productions 59 and 60 are default handlers between the assignment operators and the
        ''' increment and decrement forms.
        ''' </summary>
        Private Function ExecProduction59( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(59, stack, _
                                New String() {Nothing}))
            Return result
        End Function

        Private Function ExecProduction60( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Literal 60 is passed, with the same count and array shape as the other default
            ' handlers.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(60, stack, _
                                New String() {Nothing}))
            Return result
        End Function

        ''' <summary>
        ''' Pre-increment and pre-decrement share one stack shape and cast. Their results differ
        ''' only through the separate action types called.
        ''' </summary>
        Private Function ExecProduction61( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Spans 2, and only the operand on top is passed.
            Dim result As Object = _
                MyBase.SetSourceInfo(2, stack, _
                    CSharpModule.PreIncrementExpression.__Production0.__Action( _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.IExpression)))
            ' The operand must implement IExpression. The symbol below it counts toward the 2 but
            ' is not read.
            Return result
        End Function

        ''' <summary>
        ''' If the increment and decrement handlers were registered under each other's ids, no cast
        ''' would catch it, since both read the same depth and type.
        ''' </summary>
        Private Function ExecProduction62( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Same shape as production 61.
            Dim result As Object = _
                MyBase.SetSourceInfo(2, stack, _
                    CSharpModule.PreDecrementExpression.__Production0.__Action( _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.IExpression)))
            Return result
        End Function

        ''' <summary>
        ''' The target type and the operand use different casts, IScopeExpression and IExpression,
        ''' so a value on the wrong side fails its cast unless it implements both.
        ''' </summary>
        Private Function ExecProduction63( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Four symbols. The target type at depth 2 and the operand on top are passed; depths 3
            ' and 1 are not.
            Dim result As Object = _
                MyBase.SetSourceInfo(4, stack, _
                    CSharpModule.CastExpression.__Production0.__Action( _
                        CType(stack.Peek(2), Global.Microsoft.Modeling.Languages.IScopeExpression), _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.IExpression)))
            ' Count 4 covers two unread symbols at depths 3 and 1 along with the two values
            ' passed.
            Return result
        End Function

        ''' <summary>
        ''' Productions 64 to 71 form the longest run of consecutive ExecDefault handlers.
        ''' </summary>
        Private Function ExecProduction64( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Passes literal 64, with count 1 and a new one-element array.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(64, stack, _
                                New String() {Nothing}))
            Return result
        End Function

        Private Function ExecProduction65( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Passes literal 65. Giving this production an action means replacing the ExecDefault
            ' call and setting the count to its span.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(65, stack, _
                                New String() {Nothing}))
            Return result
        End Function

        Private Function ExecProduction66( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Passes literal 66. The stack object is handed on whole, so any reading is done
            ' inside ExecDefault.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(66, stack, _
                                New String() {Nothing}))
            Return result
        End Function

        Private Function ExecProduction67( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Passes literal 67, with the same shape as its neighbours.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(67, stack, _
                                New String() {Nothing}))
            Return result
        End Function

        Private Function ExecProduction68( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Passes literal 68.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(68, stack, _
                                New String() {Nothing}))
            Return result
        End Function

        Private Function ExecProduction69( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Passes literal 69.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(69, stack, _
                                New String() {Nothing}))
            Return result
        End Function

        Private Function ExecProduction70( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Passes literal 70.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(70, stack, _
                                New String() {Nothing}))
            Return result
        End Function

        Private Function ExecProduction71( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Passes literal 71, the last default before the ArrayType productions.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(71, stack, _
                                New String() {Nothing}))
            Return result
        End Function

        ''' <summary>
        ''' The inner List(Of String) matches the type production 89 reads at its depth 1. Changing
        ''' that type means changing it in 72, 73 and 89 together.
        ''' </summary>
        Private Function ExecProduction72( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Productions 72 and 73 take identical inputs, the element type at depth 1 and the
            ' rank list on top. Only the action differs, so the two are told apart by id alone.
            Dim result As Object = _
                MyBase.SetSourceInfo(2, stack, _
                    CSharpModule.ArrayType.__Production0.__Action( _
                        CType(stack.Peek(1), Global.Microsoft.Modeling.Languages.IScopeExpression), _
                        CType(stack.Peek(0), System.Collections.Generic.List(Of System.Collections.Generic.List(Of String)))))
            ' The element type and the rank list have different casts, so a reversed depth fails
            ' at run time.
            Return result
        End Function

        Private Function ExecProduction73( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Productions 72 and 73 have identical casts and count, so only the actionTable slot
            ' keeps ArrayType's two actions apart.
            Dim result As Object = _
                MyBase.SetSourceInfo(2, stack, _
                    CSharpModule.ArrayType.__Production1.__Action( _
                        CType(stack.Peek(1), Global.Microsoft.Modeling.Languages.IScopeExpression), _
                        CType(stack.Peek(0), System.Collections.Generic.List(Of System.Collections.Generic.List(Of String)))))
            Return result
        End Function

        ''' <summary>
        ''' Only the base type reaches the action. Count 2 includes the top symbol, which is not
        ''' read.
        ''' </summary>
        Private Function ExecProduction74( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' The base type is at depth 1. The symbol on top is not passed.
            Dim result As Object = _
                MyBase.SetSourceInfo(2, stack, _
                    CSharpModule.UPointerType.__Production0.__Action( _
                        CType(stack.Peek(1), Global.Microsoft.Modeling.Languages.IScopeExpression)))
            Return result
        End Function

        ''' <summary>
        ''' Shares UPointerType with production 74 but passes no stack value, so its result cannot
        ''' depend on any type on the stack.
        ''' </summary>
        Private Function ExecProduction75( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Spans 2 but passes no stack value to the action.
            Dim result As Object = _
                MyBase.SetSourceInfo(2, stack, _
                    CSharpModule.UPointerType.__Production1.__Action())
            Return result
        End Function

        ''' <summary>
        ''' Has the same cast and count as production 74 but calls NullableType's action instead.
        ''' </summary>
        Private Function ExecProduction76( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Same shape as production 74: the type at depth 1, with the top symbol unread.
            Dim result As Object = _
                MyBase.SetSourceInfo(2, stack, _
                    CSharpModule.NullableType.__Production0.__Action( _
                        CType(stack.Peek(1), Global.Microsoft.Modeling.Languages.IScopeExpression)))
            Return result
        End Function

        ''' <summary>
        ''' The type and modifier casts differ, so the depth order is checked by the casts at run
        ''' time, unlike productions 22 and 26 where both casts match.
        ''' </summary>
        Private Function ExecProduction77( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' The type is at depth 2 and the access modifier is on top. The symbol at depth 1 is
            ' not passed.
            Dim result As Object = _
                MyBase.SetSourceInfo(3, stack, _
                    CSharpModule.AccessModifiedType.__Production0.__Action( _
                        CType(stack.Peek(2), Global.Microsoft.Modeling.Languages.IScopeExpression), _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.Types.AccessModifier)))
            ' The modifier is cast to Types.AccessModifier, the same type productions 90 and 91
            ' read on top.
            Return result
        End Function

        ''' <summary>
        ''' For productions 78 to 80, the ReferenceType action index is the production id minus 78.
        ''' </summary>
        Private Function ExecProduction78( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Productions 78 to 80 pass a single value through. Production 80 alone expects an
            ' ArrayTypeExpression on top rather than a scope expression.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.ReferenceType.__Production0.__Action( _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.IScopeExpression)))
            Return result
        End Function

        ''' <summary>
        ''' Production 79 calls __Production1 and has the same IScopeExpression cast as production
        ''' 78.
        ''' </summary>
        Private Function ExecProduction79( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.ReferenceType.__Production1.__Action( _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.IScopeExpression)))
            Return result
        End Function

        ''' <summary>
        ''' The ArrayTypeExpression cast is narrower than IScopeExpression. A scope value that is
        ''' not that concrete type fails here, though productions 78 and 79 would accept it.
        ''' </summary>
        Private Function ExecProduction80( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.ReferenceType.__Production2.__Action( _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.Types.ArrayTypeExpression)))
            Return result
        End Function

        ''' <summary>
        ''' For productions 81 to 83, the AccessModifier action index is the production id minus 81.
        ''' </summary>
        Private Function ExecProduction81( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Productions 81 to 83 read nothing; the modifier depends only on which action runs.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.AccessModifier.__Production0.__Action())
            Return result
        End Function

        ''' <summary>
        ''' Production 82 calls __Production1, with no stack input.
        ''' </summary>
        Private Function ExecProduction82( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.AccessModifier.__Production1.__Action())
            Return result
        End Function

        ''' <summary>
        ''' Production 83 calls __Production2, the last AccessModifier action.
        ''' </summary>
        Private Function ExecProduction83( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.AccessModifier.__Production2.__Action())
            Return result
        End Function

        ''' <summary>
        ''' PredefinedClassType actions take no arguments. The index is the production id minus 84,
        ''' so 84 calls __Production0.
        ''' </summary>
        Private Function ExecProduction84( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.PredefinedClassType.__Production0.__Action())
            Return result
        End Function

        ''' <summary>
        ''' Production 85 calls __Production1 with count 1.
        ''' </summary>
        Private Function ExecProduction85( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.PredefinedClassType.__Production1.__Action())
            Return result
        End Function

        ''' <summary>
        ''' Productions 86 to 88 are default handlers between the predefined class types and
        ''' RankSpecifier.
        ''' </summary>
        Private Function ExecProduction86( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Passes literal 86 and no value read from the stack.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(86, stack, _
                                New String() {Nothing}))
            Return result
        End Function

        Private Function ExecProduction87( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Passes literal 87.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(87, stack, _
                                New String() {Nothing}))
            Return result
        End Function

        Private Function ExecProduction88( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Passes literal 88.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(88, stack, _
                                New String() {Nothing}))
            Return result
        End Function

        Private Function ExecProduction89( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Spans 3. Only the list at depth 1 is passed; the symbols at depths 2 and 0 are
            ' consumed unread.
            Dim result As Object = _
                MyBase.SetSourceInfo(3, stack, _
                    CSharpModule.RankSpecifier.__Production0.__Action( _
                        CType(stack.Peek(1), System.Collections.Generic.List(Of String))))
            ' The List(Of String) passed here is the inner element type of the List(Of List(Of
            ' String)) that productions 72 and 73 read on top.
            Return result
        End Function

        ''' <summary>
        ''' Productions 90 and 91 read identical values, so the casts cannot detect a swap between
        ''' these two ids, and only the table mapping keeps them apart.
        ''' </summary>
        Private Function ExecProduction90( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Same stack shape as production 77.
            Dim result As Object = _
                MyBase.SetSourceInfo(3, stack, _
                    CSharpModule.AccessModifiedNonArrayType.__Production0.__Action( _
                        CType(stack.Peek(2), Global.Microsoft.Modeling.Languages.IScopeExpression), _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.Types.AccessModifier)))
            Return result
        End Function

        Private Function ExecProduction91( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Same inputs as production 90 but a different action.
            Dim result As Object = _
                MyBase.SetSourceInfo(3, stack, _
                    CSharpModule.AccessModifiedNonArrayType.__Production1.__Action( _
                        CType(stack.Peek(2), Global.Microsoft.Modeling.Languages.IScopeExpression), _
                        CType(stack.Peek(0), Global.Microsoft.Modeling.Languages.Types.AccessModifier)))
            ' Count 3 matches production 90, with the middle symbol unread.
            Return result
        End Function

        ''' <summary>
        ''' DimSeparator's action takes no input, so every reduction of this production gets its
        ''' value from the action alone.
        ''' </summary>
        Private Function ExecProduction92( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Reads nothing from the stack; the result depends only on the action.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.DimSeparator.__Production0.__Action())
            Return result
        End Function

        ''' <summary>
        ''' Productions 93 to 96 are default handlers placed before the built-in type actions.
        ''' </summary>
        Private Function ExecProduction93( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Passes literal 93 with the usual count 1 and one-element array.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(93, stack, _
                                New String() {Nothing}))
            Return result
        End Function

        Private Function ExecProduction94( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Passes literal 94.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(94, stack, _
                                New String() {Nothing}))
            Return result
        End Function

        Private Function ExecProduction95( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Passes literal 95.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(95, stack, _
                                New String() {Nothing}))
            Return result
        End Function

        Private Function ExecProduction96( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Passes literal 96, the last ExecDefault call among these handlers.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    Me.ExecDefault(96, stack, _
                                New String() {Nothing}))
            Return result
        End Function

        ''' <summary>
        ''' This handler calls NumericType's __Production2, and no other NumericType action appears
        ''' among these handlers. Its action index is not tied to the production id the way the
        ''' neighbouring groups are.
        ''' </summary>
        Private Function ExecProduction97( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            ' Like productions 98 to 105, this reads nothing from the stack and spans 1.
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.NumericType.__Production2.__Action())
            Return result
        End Function

        ''' <summary>
        ''' BooleanType's single action takes no stack value and has count 1.
        ''' </summary>
        Private Function ExecProduction98( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.BooleanType.__Production0.__Action())
            Return result
        End Function

        ''' <summary>
        ''' For productions 99 to 105, the IntegralType action index is the production id minus 99,
        ''' so 99 calls __Production0 and 105 calls __Production6.
        ''' </summary>
        Private Function ExecProduction99( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.IntegralType.__Production0.__Action())
            Return result
        End Function

        ''' <summary>
        ''' Production 100 calls __Production1 under the minus-99 rule.
        ''' </summary>
        Private Function ExecProduction100( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.IntegralType.__Production1.__Action())
            Return result
        End Function

        ''' <summary>
        ''' Production 101 calls __Production2.
        ''' </summary>
        Private Function ExecProduction101( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.IntegralType.__Production2.__Action())
            Return result
        End Function

        ''' <summary>
        ''' Production 102 calls __Production3.
        ''' </summary>
        Private Function ExecProduction102( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.IntegralType.__Production3.__Action())
            Return result
        End Function

        ''' <summary>
        ''' Production 103 calls __Production4.
        ''' </summary>
        Private Function ExecProduction103( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.IntegralType.__Production4.__Action())
            Return result
        End Function

        ''' <summary>
        ''' Production 104 calls __Production5.
        ''' </summary>
        Private Function ExecProduction104( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.IntegralType.__Production5.__Action())
            Return result
        End Function

        ''' <summary>
        ''' Production 105 calls __Production6, the highest production id with a handler here.
        ''' </summary>
        Private Function ExecProduction105( _
            ByVal productionId As Integer, _
            ByVal stack As Global.Microsoft.Modeling.Languages.IStackState _
        ) As Object
            Dim result As Object = _
                MyBase.SetSourceInfo(1, stack, _
                    CSharpModule.IntegralType.__Production6.__Action())
            Return result
        End Function

    End Class

End Namespace
