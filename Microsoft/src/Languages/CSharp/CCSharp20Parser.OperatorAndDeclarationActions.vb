' Reduction handlers for a C# grammar, covering arguments, literals, conditional, relational,
' shift and arithmetic expressions, and class, struct, interface, delegate and enum declarations
' with their modifiers and type parameter constraints. Each ExecProduction method reads the values
' of its production's right-hand-side symbols from the parser stack with Peek. It casts each value
' to the type the matching CSharpModule action expects, calls that action, and hands the result to
' the base class SetSourceInfo together with the number of stack entries the production spans. The
' handlers share no fields; the stack is their only common input, and the code here only calls
' Peek on it, never removing or pushing entries. Single-symbol productions that have no module
' action go through ExecDefault, which receives their own production number and a one-element
' array holding Nothing.
Namespace Languages.CSharp
  Partial Public Class CCSharp20Parser
    Inherits Microsoft.Modeling.Languages.ParserBase

    ''' <summary>
    ''' Builds an argument node from the VariableReference at Peek(0). The span passed to
    ''' SetSourceInfo is 2, so the entry at Peek(1) is counted in the span but never passed to the
    ''' action. Peek indices count down from the top of the stack, which means Peek(0) is the
    ''' rightmost symbol of the production.
    ''' </summary>
    Private Function ExecProduction310(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(2, stack, CType(CSharpModule.Argument.__Production1.__Action(CType(stack.Peek(0), Microsoft.Modeling.Languages.Expressions.VariableReference)), Object))
      Return result
    End Function

    ''' <summary>
    ''' Same two-entry shape and the same VariableReference input as the previous handler, but it
    ''' calls __Production2, so the two argument forms differ only in which action builds the node.
    ''' </summary>
    Private Function ExecProduction311(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(2, stack, CType(CSharpModule.Argument.__Production2.__Action(CType(stack.Peek(0), Microsoft.Modeling.Languages.Expressions.VariableReference)), Object))
      Return result
    End Function

    ''' <summary>
    ''' Wraps the single IExpression on top of the stack. If that entry does not implement
    ''' IExpression, the CType cast throws InvalidCastException while the production is being
    ''' reduced, before any action runs.
    ''' </summary>
    Private Function ExecProduction312(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.VariableReference.__Production0.__Action(CType(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)), Object))
      Return result
    End Function

    ''' <summary>
    ''' Three-entry production whose middle entry, Peek(1), holds a List(Of IExpression); the first
    ''' and last entries only count toward the span of 3. Unlike most handlers, the action result is
    ''' passed without an explicit CType to Object, and this does not change the value stored in
    ''' result.
    ''' </summary>
    Private Function ExecProduction313(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(3, stack, CSharpModule.InvocationArguments.__Production0.__Action(CType(stack.Peek(1), List(Of Microsoft.Modeling.Languages.IExpression))))
      Return result
    End Function

    ''' <summary>
    ''' BooleanLiteral productions 0 and 1 read nothing from the stack. Which one was reduced
    ''' already decides the value, so the action takes no arguments and the span of 1 is the only
    ''' stack-related input.
    ''' </summary>
    Private Function ExecProduction314(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.BooleanLiteral.__Production0.__Action(), Object))
      Return result
    End Function

    Private Function ExecProduction315(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.BooleanLiteral.__Production1.__Action(), Object))
      Return result
    End Function

    ''' <summary>
    ''' Passes the token reference itself rather than its text. ParseTokenReference is a value type,
    ''' because it is used inside Nullable(Of ParseTokenReference) by the declaration handlers
    ''' further down.
    ''' </summary>
    Private Function ExecProduction316(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.StringLiteral.__Production0.__Action(CType(stack.Peek(0), Microsoft.Modeling.Languages.ParseTokenReference)), Object))
      Return result
    End Function

    ''' <summary>
    ''' Second string literal form; it takes the same ParseTokenReference input from Peek(0) as the
    ''' first.
    ''' </summary>
    Private Function ExecProduction317(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.StringLiteral.__Production1.__Action(CType(stack.Peek(0), Microsoft.Modeling.Languages.ParseTokenReference)), Object))
      Return result
    End Function

    ''' <summary>
    ''' The null literal needs no stack input, only its span of 1.
    ''' </summary>
    Private Function ExecProduction318(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.NullLiteral.__Production0.__Action(), Object))
      Return result
    End Function

    ''' <summary>
    ''' Routed through ExecDefault with its own number, 319, instead of a module action. The
    ''' ConditionalExpression handlers that follow begin at __Production1.
    ''' </summary>
    Private Function ExecProduction319(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(ExecDefault(319, stack, New String() {Nothing}), Object))
      Return result
    End Function

    ''' <summary>
    ''' Span of 5 with operands at Peek(4), Peek(2) and Peek(0), which are positions 1, 3 and 5
    ''' counted from the left; Peek(3) and Peek(1) are skipped. For entries e1 to e5, oldest first,
    ''' e1, e3 and e5 are passed in that order. If the production changes length, every index and
    ''' the span must move together.
    ''' </summary>
    Private Function ExecProduction320(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(5, stack, CType(CSharpModule.ConditionalExpression.__Production1.__Action(CType(stack.Peek(4), Microsoft.Modeling.Languages.IExpression), CType(stack.Peek(2), Microsoft.Modeling.Languages.IExpression), CType(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)), Object))
      Return result
    End Function

    ''' <summary>
    ''' Two-operand form with a span of 3. The left operand comes from Peek(2) and the right from
    ''' Peek(0), and the middle entry is not read.
    ''' </summary>
    Private Function ExecProduction321(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(3, stack, CType(CSharpModule.ConditionalExpression.__Production2.__Action(CType(stack.Peek(2), Microsoft.Modeling.Languages.IExpression), CType(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)), Object))
      Return result
    End Function

    ''' <summary>
    ''' Another single-symbol ExecDefault reduction, numbered 322; the RelationalExpression handlers
    ''' after it start at __Production1.
    ''' </summary>
    Private Function ExecProduction322(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(ExecDefault(322, stack, New String() {Nothing}), Object))
      Return result
    End Function

    ''' <summary>
    ''' RelationalExpression productions 1 to 13 share this binary layout: the left operand is at
    ''' Peek(2), the right at Peek(0), and Peek(1) is never read. The operator therefore comes only
    ''' from which __ProductionN the handler calls. Remapping an operator means changing the action
    ''' called, not the arguments.
    ''' </summary>
    Private Function ExecProduction323(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(3, stack, CType(CSharpModule.RelationalExpression.__Production1.__Action(CType(stack.Peek(2), Microsoft.Modeling.Languages.IExpression), CType(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)), Object))
      Return result
    End Function

    Private Function ExecProduction324(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(3, stack, CType(CSharpModule.RelationalExpression.__Production2.__Action(CType(stack.Peek(2), Microsoft.Modeling.Languages.IExpression), CType(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)), Object))
      Return result
    End Function

    Private Function ExecProduction325(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(3, stack, CType(CSharpModule.RelationalExpression.__Production3.__Action(CType(stack.Peek(2), Microsoft.Modeling.Languages.IExpression), CType(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)), Object))
      Return result
    End Function

    Private Function ExecProduction326(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(3, stack, CType(CSharpModule.RelationalExpression.__Production4.__Action(CType(stack.Peek(2), Microsoft.Modeling.Languages.IExpression), CType(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)), Object))
      Return result
    End Function

    ''' <summary>
    ''' Productions 5 and 6 cast the right operand to IScopeExpression rather than IExpression. A
    ''' Peek(0) value that implements only IExpression fails the cast here, even though the other
    ''' relational handlers would accept it.
    ''' </summary>
    Private Function ExecProduction327(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(3, stack, CType(CSharpModule.RelationalExpression.__Production5.__Action(CType(stack.Peek(2), Microsoft.Modeling.Languages.IExpression), CType(stack.Peek(0), Microsoft.Modeling.Languages.IScopeExpression)), Object))
      Return result
    End Function

    ''' <summary>
    ''' Same IScopeExpression right operand as __Production5, with a different action.
    ''' </summary>
    Private Function ExecProduction328(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(3, stack, CType(CSharpModule.RelationalExpression.__Production6.__Action(CType(stack.Peek(2), Microsoft.Modeling.Languages.IExpression), CType(stack.Peek(0), Microsoft.Modeling.Languages.IScopeExpression)), Object))
      Return result
    End Function

    ''' <summary>
    ''' From __Production7 on, both operands are IExpression again, in the same span-3 layout.
    ''' </summary>
    Private Function ExecProduction329(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(3, stack, CType(CSharpModule.RelationalExpression.__Production7.__Action(CType(stack.Peek(2), Microsoft.Modeling.Languages.IExpression), CType(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)), Object))
      Return result
    End Function

    Private Function ExecProduction330(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(3, stack, CType(CSharpModule.RelationalExpression.__Production8.__Action(CType(stack.Peek(2), Microsoft.Modeling.Languages.IExpression), CType(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)), Object))
      Return result
    End Function

    Private Function ExecProduction331(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(3, stack, CType(CSharpModule.RelationalExpression.__Production9.__Action(CType(stack.Peek(2), Microsoft.Modeling.Languages.IExpression), CType(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)), Object))
      Return result
    End Function

    ''' <summary>
    ''' Same binary layout continues through __Production13, each handler differing only in the
    ''' action it calls.
    ''' </summary>
    Private Function ExecProduction332(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(3, stack, CType(CSharpModule.RelationalExpression.__Production10.__Action(CType(stack.Peek(2), Microsoft.Modeling.Languages.IExpression), CType(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)), Object))
      Return result
    End Function

    Private Function ExecProduction333(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(3, stack, CType(CSharpModule.RelationalExpression.__Production11.__Action(CType(stack.Peek(2), Microsoft.Modeling.Languages.IExpression), CType(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)), Object))
      Return result
    End Function

    Private Function ExecProduction334(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(3, stack, CType(CSharpModule.RelationalExpression.__Production12.__Action(CType(stack.Peek(2), Microsoft.Modeling.Languages.IExpression), CType(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)), Object))
      Return result
    End Function

    Private Function ExecProduction335(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(3, stack, CType(CSharpModule.RelationalExpression.__Production13.__Action(CType(stack.Peek(2), Microsoft.Modeling.Languages.IExpression), CType(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)), Object))
      Return result
    End Function

    ''' <summary>
    ''' ExecDefault reduction numbered 336, placed before the ShiftExpression handlers that start at
    ''' __Production1.
    ''' </summary>
    Private Function ExecProduction336(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(ExecDefault(336, stack, New String() {Nothing}), Object))
      Return result
    End Function

    ''' <summary>
    ''' Binary shift form with a span of 3, operands at Peek(2) and Peek(0).
    ''' </summary>
    Private Function ExecProduction337(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(3, stack, CType(CSharpModule.ShiftExpression.__Production1.__Action(CType(stack.Peek(2), Microsoft.Modeling.Languages.IExpression), CType(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)), Object))
      Return result
    End Function

    ''' <summary>
    ''' This shift form spans four entries. The left operand is at Peek(3) and the right at Peek(0),
    ''' and the two entries between them are skipped. For e1 to e4, oldest first, only e1 and e4
    ''' reach the action; e2 and e3 count toward the span of 4 alone.
    ''' </summary>
    Private Function ExecProduction338(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(4, stack, CType(CSharpModule.ShiftExpression.__Production2.__Action(CType(stack.Peek(3), Microsoft.Modeling.Languages.IExpression), CType(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)), Object))
      Return result
    End Function

    ''' <summary>
    ''' ExecDefault reduction numbered 339, ahead of the ArithmeticExpression handlers.
    ''' </summary>
    Private Function ExecProduction339(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(ExecDefault(339, stack, New String() {Nothing}), Object))
      Return result
    End Function

    ''' <summary>
    ''' ArithmeticExpression productions 1 to 5 use the same span-3 binary layout as the relational
    ''' ones. The entry at Peek(1) is never read, so the called action alone fixes the operation.
    ''' </summary>
    Private Function ExecProduction340(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(3, stack, CType(CSharpModule.ArithmeticExpression.__Production1.__Action(CType(stack.Peek(2), Microsoft.Modeling.Languages.IExpression), CType(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)), Object))
      Return result
    End Function

    Private Function ExecProduction341(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(3, stack, CType(CSharpModule.ArithmeticExpression.__Production2.__Action(CType(stack.Peek(2), Microsoft.Modeling.Languages.IExpression), CType(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)), Object))
      Return result
    End Function

    Private Function ExecProduction342(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(3, stack, CType(CSharpModule.ArithmeticExpression.__Production3.__Action(CType(stack.Peek(2), Microsoft.Modeling.Languages.IExpression), CType(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)), Object))
      Return result
    End Function

    Private Function ExecProduction343(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(3, stack, CType(CSharpModule.ArithmeticExpression.__Production4.__Action(CType(stack.Peek(2), Microsoft.Modeling.Languages.IExpression), CType(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)), Object))
      Return result
    End Function

    Private Function ExecProduction344(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(3, stack, CType(CSharpModule.ArithmeticExpression.__Production5.__Action(CType(stack.Peek(2), Microsoft.Modeling.Languages.IExpression), CType(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)), Object))
      Return result
    End Function

    ''' <summary>
    ''' Wraps one IExpression as a positional argument, with a span of 1.
    ''' </summary>
    Private Function ExecProduction345(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.PositionalArgument.__Production0.__Action(CType(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)), Object))
      Return result
    End Function

    ''' <summary>
    ''' GlobalAttributeTarget productions 0 and 1 take no stack input; each is told apart only by
    ''' the action it calls.
    ''' </summary>
    Private Function ExecProduction346(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.GlobalAttributeTarget.__Production0.__Action(), Object))
      Return result
    End Function

    Private Function ExecProduction347(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.GlobalAttributeTarget.__Production1.__Action(), Object))
      Return result
    End Function

    ''' <summary>
    ''' Class declaration spanning ten entries. It reads Peek(9) down to Peek(1) except Peek(6), and
    ''' never reads Peek(0). The arguments are passed in stack order: attribute sections, modifier
    ''' codes, a Nullable token, a token, type parameters, a list of IScopeExpression, constraints
    ''' and member declarations. When Peek(7) holds Nothing, the Nullable cast gives a value with
    ''' HasValue False rather than throwing. Inserting a symbol into this production shifts every
    ''' index and the span.
    ''' </summary>
    Private Function ExecProduction348(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(10, stack, _
        CType(CSharpModule.ClassDeclaration.__Production0.__Action( _
          CType(stack.Peek(9), List(Of Microsoft.Modeling.Languages.AttributeSection)), _
          CType(stack.Peek(8), List(Of Microsoft.Modeling.Languages.MemberModifierCode)), _
          CType(stack.Peek(7), Nullable(Of Microsoft.Modeling.Languages.ParseTokenReference)), _
          CType(stack.Peek(5), Microsoft.Modeling.Languages.ParseTokenReference), _
          CType(stack.Peek(4), List(Of Microsoft.Modeling.Languages.Types.TypeParameter)), _
          CType(stack.Peek(3), List(Of Microsoft.Modeling.Languages.IScopeExpression)), _
          CType(stack.Peek(2), List(Of Microsoft.Modeling.Languages.Types.TypeParameterConstraint)), _
          CType(stack.Peek(1), List(Of Microsoft.Modeling.Languages.IMemberDeclaration))), Object))
      Return result
    End Function

    ''' <summary>
    ''' Shorter class form with a span of 6. It reads Peek(5), Peek(4), Peek(3) and Peek(1) and
    ''' skips Peek(2) and Peek(0). No type parameters, base list, constraints or members are passed,
    ''' so the action builds the node from these four values alone.
    ''' </summary>
    Private Function ExecProduction349(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(6, stack, _
        CType(CSharpModule.ClassDeclaration.__Production1.__Action( _
          CType(stack.Peek(5), List(Of Microsoft.Modeling.Languages.AttributeSection)), _
          CType(stack.Peek(4), List(Of Microsoft.Modeling.Languages.MemberModifierCode)), _
          CType(stack.Peek(3), Nullable(Of Microsoft.Modeling.Languages.ParseTokenReference)), _
          CType(stack.Peek(1), Microsoft.Modeling.Languages.ParseTokenReference)), Object))
      Return result
    End Function

    ''' <summary>
    ''' Struct declaration with the same ten-entry layout, skip positions and casts as the long
    ''' class form. Each handler keeps its own index list, so a layout change in one does not carry
    ''' over to the other.
    ''' </summary>
    Private Function ExecProduction350(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(10, stack, _
        CType(CSharpModule.StructDeclaration.__Production0.__Action( _
          CType(stack.Peek(9), List(Of Microsoft.Modeling.Languages.AttributeSection)), _
          CType(stack.Peek(8), List(Of Microsoft.Modeling.Languages.MemberModifierCode)), _
          CType(stack.Peek(7), Nullable(Of Microsoft.Modeling.Languages.ParseTokenReference)), _
          CType(stack.Peek(5), Microsoft.Modeling.Languages.ParseTokenReference), _
          CType(stack.Peek(4), List(Of Microsoft.Modeling.Languages.Types.TypeParameter)), _
          CType(stack.Peek(3), List(Of Microsoft.Modeling.Languages.IScopeExpression)), _
          CType(stack.Peek(2), List(Of Microsoft.Modeling.Languages.Types.TypeParameterConstraint)), _
          CType(stack.Peek(1), List(Of Microsoft.Modeling.Languages.IMemberDeclaration))), Object))
      Return result
    End Function

    ''' <summary>
    ''' Interface declaration with the same layout, except that the last list is cast to List(Of
    ''' IInterfaceMemberDecl). List(Of T) is not covariant, so a List(Of IMemberDeclaration) at
    ''' Peek(1) would fail this cast.
    ''' </summary>
    Private Function ExecProduction351(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(10, stack, _
        CType(CSharpModule.InterfaceDeclaration.__Production0.__Action( _
          CType(stack.Peek(9), List(Of Microsoft.Modeling.Languages.AttributeSection)), _
          CType(stack.Peek(8), List(Of Microsoft.Modeling.Languages.MemberModifierCode)), _
          CType(stack.Peek(7), Nullable(Of Microsoft.Modeling.Languages.ParseTokenReference)), _
          CType(stack.Peek(5), Microsoft.Modeling.Languages.ParseTokenReference), _
          CType(stack.Peek(4), List(Of Microsoft.Modeling.Languages.Types.TypeParameter)), _
          CType(stack.Peek(3), List(Of Microsoft.Modeling.Languages.IScopeExpression)), _
          CType(stack.Peek(2), List(Of Microsoft.Modeling.Languages.Types.TypeParameterConstraint)), _
          CType(stack.Peek(1), List(Of Microsoft.Modeling.Languages.TypeMembers.IInterfaceMemberDecl))), Object))
      Return result
    End Function

    ''' <summary>
    ''' Delegate declaration spanning eleven entries. It reads Peek(10), 9, 7, 6, 5, 3 and 1 and
    ''' skips Peek(8), 4, 2 and 0. It takes a single IScopeExpression at Peek(7) and a
    ''' SignatureDeclaration at Peek(3) instead of a member list, and the constraint list sits at
    ''' Peek(1).
    ''' </summary>
    Private Function ExecProduction352(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(11, stack, _
        CType(CSharpModule.DelegateDeclaration.__Production0.__Action( _
          CType(stack.Peek(10), List(Of Microsoft.Modeling.Languages.AttributeSection)), _
          CType(stack.Peek(9), List(Of Microsoft.Modeling.Languages.MemberModifierCode)), _
          CType(stack.Peek(7), Microsoft.Modeling.Languages.IScopeExpression), _
          CType(stack.Peek(6), Microsoft.Modeling.Languages.ParseTokenReference), _
          CType(stack.Peek(5), List(Of Microsoft.Modeling.Languages.Types.TypeParameter)), _
          CType(stack.Peek(3), Microsoft.Modeling.Languages.TypeMembers.SignatureDeclaration), _
          CType(stack.Peek(1), List(Of Microsoft.Modeling.Languages.Types.TypeParameterConstraint))), Object))
      Return result
    End Function

    ''' <summary>
    ''' Enum declaration spanning seven entries. It reads Peek(6), 5, 3, 2 and 1 and skips Peek(4)
    ''' and Peek(0). Unlike the class form, the token here is a plain ParseTokenReference, not a
    ''' Nullable one, and Peek(2) is a single IScopeExpression rather than a list.
    ''' </summary>
    Private Function ExecProduction353(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(7, stack, _
        CType(CSharpModule.EnumDeclaration.__Production0.__Action( _
          CType(stack.Peek(6), List(Of Microsoft.Modeling.Languages.AttributeSection)), _
          CType(stack.Peek(5), List(Of Microsoft.Modeling.Languages.MemberModifierCode)), _
          CType(stack.Peek(3), Microsoft.Modeling.Languages.ParseTokenReference), _
          CType(stack.Peek(2), Microsoft.Modeling.Languages.IScopeExpression), _
          CType(stack.Peek(1), List(Of Microsoft.Modeling.Languages.TypeMembers.EnumMemberDeclaration))), Object))
      Return result
    End Function

    ''' <summary>
    ''' MemberModifier productions 0 to 16 take no stack input. Each single-token reduction is
    ''' distinguished only by which action it calls, and the span of 1 covers that token. Because
    ''' the stack value is never checked, the modifier produced depends only on this handler being
    ''' called for the right production number.
    ''' </summary>
    Private Function ExecProduction354(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.MemberModifier.__Production0.__Action(), Object))
      Return result
    End Function

    Private Function ExecProduction355(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.MemberModifier.__Production1.__Action(), Object))
      Return result
    End Function

    Private Function ExecProduction356(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.MemberModifier.__Production2.__Action(), Object))
      Return result
    End Function

    Private Function ExecProduction357(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.MemberModifier.__Production3.__Action(), Object))
      Return result
    End Function

    Private Function ExecProduction358(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.MemberModifier.__Production4.__Action(), Object))
      Return result
    End Function

    Private Function ExecProduction359(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.MemberModifier.__Production5.__Action(), Object))
      Return result
    End Function

    Private Function ExecProduction360(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.MemberModifier.__Production6.__Action(), Object))
      Return result
    End Function

    Private Function ExecProduction361(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.MemberModifier.__Production7.__Action(), Object))
      Return result
    End Function

    Private Function ExecProduction362(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.MemberModifier.__Production8.__Action(), Object))
      Return result
    End Function

    Private Function ExecProduction363(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.MemberModifier.__Production9.__Action(), Object))
      Return result
    End Function

    ''' <summary>
    ''' The modifier handlers keep the same no-argument shape; only the __ProductionN index changes.
    ''' </summary>
    Private Function ExecProduction364(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.MemberModifier.__Production10.__Action(), Object))
      Return result
    End Function

    Private Function ExecProduction365(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.MemberModifier.__Production11.__Action(), Object))
      Return result
    End Function

    Private Function ExecProduction366(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.MemberModifier.__Production12.__Action(), Object))
      Return result
    End Function

    Private Function ExecProduction367(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.MemberModifier.__Production13.__Action(), Object))
      Return result
    End Function

    Private Function ExecProduction368(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.MemberModifier.__Production14.__Action(), Object))
      Return result
    End Function

    Private Function ExecProduction369(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.MemberModifier.__Production15.__Action(), Object))
      Return result
    End Function

    ''' <summary>
    ''' Last handler in the modifier group, __Production16, with the same no-input form.
    ''' </summary>
    Private Function ExecProduction370(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.MemberModifier.__Production16.__Action(), Object))
      Return result
    End Function

    ''' <summary>
    ''' Span of 2 with only Peek(0) read as an IScopeExpression; the first entry is counted but not
    ''' passed.
    ''' </summary>
    Private Function ExecProduction371(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(2, stack, CType(CSharpModule.EnumBase.__Production0.__Action(CType(stack.Peek(0), Microsoft.Modeling.Languages.IScopeExpression)), Object))
      Return result
    End Function

    ''' <summary>
    ''' Span of 4 where only Peek(2) is read, as a list of enum members. For e1 to e4, oldest first,
    ''' e2 is passed and e1, e3 and e4 only count toward the span.
    ''' </summary>
    Private Function ExecProduction372(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(4, stack, CType(CSharpModule.EnumBody.__Production0.__Action(CType(stack.Peek(2), List(Of Microsoft.Modeling.Languages.TypeMembers.EnumMemberDeclaration))), Object))
      Return result
    End Function

    ''' <summary>
    ''' Starts an enum member list from a single EnumMemberDeclaration on top of the stack.
    ''' </summary>
    Private Function ExecProduction373(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.EnumMemberDeclarations.__Production0.__Action(CType(stack.Peek(0), Microsoft.Modeling.Languages.TypeMembers.EnumMemberDeclaration)), Object))
      Return result
    End Function

    ''' <summary>
    ''' Takes an existing member list from Peek(2) and one more member from Peek(0), skipping
    ''' Peek(1). Both casts must match the element type exactly, since a list of another element
    ''' type would fail.
    ''' </summary>
    Private Function ExecProduction374(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(3, stack, CType(CSharpModule.EnumMemberDeclarations.__Production1.__Action(CType(stack.Peek(2), List(Of Microsoft.Modeling.Languages.TypeMembers.EnumMemberDeclaration)), CType(stack.Peek(0), Microsoft.Modeling.Languages.TypeMembers.EnumMemberDeclaration)), Object))
      Return result
    End Function

    ''' <summary>
    ''' Two-entry member form: attribute sections at Peek(1) and a token at Peek(0).
    ''' </summary>
    Private Function ExecProduction375(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(2, stack, CType(CSharpModule.EnumMemberDeclaration.__Production0.__Action(CType(stack.Peek(1), List(Of Microsoft.Modeling.Languages.AttributeSection)), CType(stack.Peek(0), Microsoft.Modeling.Languages.ParseTokenReference)), Object))
      Return result
    End Function

    ''' <summary>
    ''' Four-entry member form that adds an IExpression at Peek(0). Attributes are at Peek(3), the
    ''' token at Peek(2), and Peek(1) is skipped.
    ''' </summary>
    Private Function ExecProduction376(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(4, stack, CType(CSharpModule.EnumMemberDeclaration.__Production1.__Action(CType(stack.Peek(3), List(Of Microsoft.Modeling.Languages.AttributeSection)), CType(stack.Peek(2), Microsoft.Modeling.Languages.ParseTokenReference), CType(stack.Peek(0), Microsoft.Modeling.Languages.IExpression)), Object))
      Return result
    End Function

    ''' <summary>
    ''' ExecDefault reduction numbered 377; the ReturnType handler after it uses __Production1.
    ''' </summary>
    Private Function ExecProduction377(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(ExecDefault(377, stack, New String() {Nothing}), Object))
      Return result
    End Function

    ''' <summary>
    ''' ReturnType __Production1 takes no stack input.
    ''' </summary>
    Private Function ExecProduction378(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.ReturnType.__Production1.__Action(), Object))
      Return result
    End Function

    ''' <summary>
    ''' Span of 3 with the type parameter list at Peek(1). The result goes to SetSourceInfo without
    ''' a CType to Object, as in the other constraint-related handlers below.
    ''' </summary>
    Private Function ExecProduction379(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(3, stack, CSharpModule.TypeParameterList.__Production0.__Action(CType(stack.Peek(1), List(Of Microsoft.Modeling.Languages.Types.TypeParameter))))
      Return result
    End Function

    ''' <summary>
    ''' Starts a constraint list from the single TypeParameterConstraint at Peek(0).
    ''' </summary>
    Private Function ExecProduction380(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CSharpModule.TypeParameterConstraintsClauses.__Production0.__Action(CType(stack.Peek(0), Microsoft.Modeling.Languages.Types.TypeParameterConstraint)))
      Return result
    End Function

    ''' <summary>
    ''' Span of 2 with the list at Peek(1) and the new constraint at Peek(0). Nothing lies between
    ''' them, unlike the enum member list, which skips an entry.
    ''' </summary>
    Private Function ExecProduction381(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(2, stack, CSharpModule.TypeParameterConstraintsClauses.__Production1.__Action(CType(stack.Peek(1), List(Of Microsoft.Modeling.Languages.Types.TypeParameterConstraint)), CType(stack.Peek(0), Microsoft.Modeling.Languages.Types.TypeParameterConstraint)))
      Return result
    End Function

    ''' <summary>
    ''' Span of 4 with a token at Peek(2) and a list of IScopeExpression at Peek(0); Peek(3) and
    ''' Peek(1) are skipped.
    ''' </summary>
    Private Function ExecProduction382(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(4, stack, CSharpModule.TypeParameterConstraintsClause.__Production0.__Action(CType(stack.Peek(2), Microsoft.Modeling.Languages.ParseTokenReference), CType(stack.Peek(0), List(Of Microsoft.Modeling.Languages.IScopeExpression))))
      Return result
    End Function

    ''' <summary>
    ''' TypeParameterConstraints productions 0, 1 and 2 each take one value, cast respectively to
    ''' IScopeExpression, TypeConstraint and TypeAccessConstraint. A value of another kind throws at
    ''' the cast.
    ''' </summary>
    Private Function ExecProduction383(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CSharpModule.TypeParameterConstraints.__Production0.__Action(CType(stack.Peek(0), Microsoft.Modeling.Languages.IScopeExpression)))
      Return result
    End Function

    ''' <summary>
    ''' Single TypeConstraint form.
    ''' </summary>
    Private Function ExecProduction384(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CSharpModule.TypeParameterConstraints.__Production1.__Action(CType(stack.Peek(0), Microsoft.Modeling.Languages.TypeConstraint)))
      Return result
    End Function

    ''' <summary>
    ''' Single TypeAccessConstraint form.
    ''' </summary>
    Private Function ExecProduction385(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CSharpModule.TypeParameterConstraints.__Production2.__Action(CType(stack.Peek(0), Microsoft.Modeling.Languages.TypeAccessConstraint)))
      Return result
    End Function

    ''' <summary>
    ''' Span of 3 combining a list of IScopeExpression at Peek(2) with a TypeConstraint at Peek(0).
    ''' </summary>
    Private Function ExecProduction386(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(3, stack, CSharpModule.TypeParameterConstraints.__Production3.__Action(CType(stack.Peek(2), List(Of Microsoft.Modeling.Languages.IScopeExpression)), CType(stack.Peek(0), Microsoft.Modeling.Languages.TypeConstraint)))
      Return result
    End Function

    ''' <summary>
    ''' Span of 3 with a single IScopeExpression at Peek(2) first and a list at Peek(0), the reverse
    ''' order of the previous handler.
    ''' </summary>
    Private Function ExecProduction387(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(3, stack, CSharpModule.TypeParameterConstraints.__Production4.__Action(CType(stack.Peek(2), Microsoft.Modeling.Languages.IScopeExpression), CType(stack.Peek(0), List(Of Microsoft.Modeling.Languages.IScopeExpression))))
      Return result
    End Function

    ''' <summary>
    ''' Span of 5 reading Peek(4), Peek(2) and Peek(0), that is an IScopeExpression, a list and a
    ''' TypeConstraint; Peek(3) and Peek(1) are skipped.
    ''' </summary>
    Private Function ExecProduction388(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(5, stack, CSharpModule.TypeParameterConstraints.__Production5.__Action(CType(stack.Peek(4), Microsoft.Modeling.Languages.IScopeExpression), CType(stack.Peek(2), List(Of Microsoft.Modeling.Languages.IScopeExpression)), CType(stack.Peek(0), Microsoft.Modeling.Languages.TypeConstraint)))
      Return result
    End Function

    ''' <summary>
    ''' ExecDefault reduction numbered 389, before the ClassConstraint handlers that start at
    ''' __Production1.
    ''' </summary>
    Private Function ExecProduction389(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(ExecDefault(389, stack, New String() {Nothing}), Object))
      Return result
    End Function

    ''' <summary>
    ''' ClassConstraint productions 1 and 2 read nothing from the stack.
    ''' </summary>
    Private Function ExecProduction390(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.ClassConstraint.__Production1.__Action(), Object))
      Return result
    End Function

    Private Function ExecProduction391(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.ClassConstraint.__Production2.__Action(), Object))
      Return result
    End Function

    ''' <summary>
    ''' Spans three entries but reads none of them, so all three count toward the span only and the
    ''' action takes no arguments.
    ''' </summary>
    Private Function ExecProduction392(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(3, stack, CType(CSharpModule.NewConstraint.__Production0.__Action(), Object))
      Return result
    End Function

    ''' <summary>
    ''' Builds an access constraint from the AccessModifier at Peek(0).
    ''' </summary>
    Private Function ExecProduction393(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(1, stack, CType(CSharpModule.AccessConstraint.__Production0.__Action(CType(stack.Peek(0), Microsoft.Modeling.Languages.Types.AccessModifier)), Object))
      Return result
    End Function

    ''' <summary>
    ''' Span of 3 with an existing TypeAccessConstraint at Peek(2) and another AccessModifier at
    ''' Peek(0); the middle entry is not read.
    ''' </summary>
    Private Function ExecProduction394(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object
      Dim result As Object = MyBase.SetSourceInfo(3, stack, CType(CSharpModule.AccessConstraint.__Production1.__Action(CType(stack.Peek(2), Microsoft.Modeling.Languages.TypeAccessConstraint), CType(stack.Peek(0), Microsoft.Modeling.Languages.Types.AccessModifier)), Object))
      Return result
    End Function

  End Class
End Namespace
