' Builds the LALR(1) parse tables for one start rule of a grammar. BuildStates numbers every
' dotted item as a flat integer and builds the LR(0) automaton as kernels plus symbol transitions;
' BuildTables then computes lookaheads over the nonterminal transitions with Digraph, first for
' the reads relation and then for the includes relation. From these sets it fills Shift, Reduce,
' Goto, Acceptable and AllowsInterleave. The constructor must run BuildStates before BuildTables,
' because the second reads _itemBase, _kernels and _transitions. Reduction records one reduce
' action; its Length may stop short of a nullable tail.
Imports System.Collections.Generic
Imports Microsoft.Modeling.Grammars

Namespace Modeling.Languages

''' <summary>
''' A reduction in a parse table: the production and the number of symbols taken from the stack.
''' Length is less than the right-hand side when the rest of it can match nothing (right-nulled
''' reduction); the rest is then filled with empty matches.
''' </summary>
Friend NotInheritable Class Reduction
    Public Production As GrammarProduction
    Public Length As Integer

    Public Sub New(ByVal production As GrammarProduction, ByVal length As Integer)
        Me.Production = production
        Me.Length = length
    End Sub
End Class

''' <summary>
''' LALR(1) tables of a grammar for one start rule (DeRemer and Pennello's lookaheads), with the
''' right-nulled reductions a GLR parser needs. Shift/reduce conflicts that the productions'
''' precedences settle are settled; all other conflicts stay for the GLR parser.
''' </summary>
Friend NotInheritable Class ParseTables
    ''' <summary>
    ''' Public fields are written once by the constructor and its helpers, and are only read after
    ''' that.
    ''' </summary>
    Public Grammar As LanguageGrammar
    Public Start As GrammarSymbol
    Public AcceptProduction As GrammarProduction
    Public StateCount As Integer
    ''' <summary>[state][terminal id] = target state, -1 for none.</summary>
    Public Shift As Integer()()
    ''' <summary>[state][terminal id] = reductions, Nothing for none.</summary>
    Public Reduce As Reduction()()()
    ''' <summary>[state][nonterminal id - FirstNonterminal] = target state, -1 for none.</summary>
    Public [Goto] As Integer()()
    ''' <summary>[state][token tag]: whether the state has an action on the token (for the lexer).</summary>
    Public Acceptable As Boolean()()
    ''' <summary>Whether the lexer may skip interleave tokens in a state.</summary>
    Public AllowsInterleave As Boolean()

    Private _productions As List(Of GrammarProduction)
    ''' <summary>
    ''' Item numbering: the item for production i with the dot at position d is _itemBase(i) + d,
    ''' and each production takes Rhs.Length + 1 numbers. For example, with Rhs lengths 2 and 1,
    ''' production 0 owns items 0 to 2 and production 1 owns items 3 and 4.
    ''' </summary>
    Private _itemBase As Integer()
    ''' <summary>
    ''' Maps each item number back to the list position of its production.
    ''' </summary>
    Private _itemProduction As Integer()
    ''' <summary>
    ''' Per state, the kernel item numbers, sorted ascending. Each state's position in this list is
    ''' its state number.
    ''' </summary>
    Private _kernels As New List(Of Integer())
    ''' <summary>
    ''' Per state, a map from symbol id to target state. It is filled in step with _kernels, so
    ''' index i belongs to state i.
    ''' </summary>
    Private _transitions As New List(Of Dictionary(Of Integer, Integer))
    Private _terminals As Integer

    Public Sub New(ByVal grammar As LanguageGrammar, ByVal start As GrammarSymbol)
        Me.Grammar = grammar
        Me.Start = start
        ' Terminal ids run from 0 to _terminals - 1. Every row of Shift and Reduce has that
        ' length.
        _terminals = grammar.TokenCount + 2
        _productions = New List(Of GrammarProduction)(grammar.Productions)
        ' The grammar's own start rule reuses its accept production. Any other start rule gets a
        ' two-symbol copy, start followed by EndOfFile.
        If start Is grammar.Start Then
            AcceptProduction = grammar.AcceptProduction
        Else
            Dim p As New GrammarProduction()
            p.Id = grammar.AcceptProduction.Id
            p.Lhs = grammar.AcceptProduction.Lhs
            p.Rhs = New GrammarSymbol() {start, grammar.EndOfFile}
            ' A precedence of -1 means no operator precedence; ResolvePrecedence only uses values
            ' of 0 or more.
            p.TermPrecedence = New Integer() {-1, -1}
            p.TermAssociativity = New TermModifier(1) {}
            p.Source = "S'"
            AcceptProduction = p
            ' The copy keeps the accept production's Id and takes the last slot. _itemBase is
            ' indexed both by list position and by p.Id, so each production's Id must equal its
            ' position in the list.
            _productions(_productions.Count - 1) = p
        End If
        BuildStates()
        BuildTables()
    End Sub

    Private Function ProductionsOf(ByVal s As GrammarSymbol) As IEnumerable(Of GrammarProduction)
        ' For the accept symbol, this table's own accept production is returned. This keeps
        ' closure and lookback on the start rule of these tables.
        If s Is AcceptProduction.Lhs Then Return New GrammarProduction() {AcceptProduction}
        Return s.Productions
    End Function

    Private Function NonterminalIndex(ByVal s As GrammarSymbol) As Integer
        ' Gives a 0-based index among the nonterminals, used for leftClosure, stamp and Goto.
        Return s.Id - Grammar.FirstNonterminal
    End Function

    ''' <summary>The LR(0) automaton. State 0 holds S' -> . start EOF.</summary>
    Private Sub BuildStates()
        Dim n As Integer = _productions.Count
        ' _itemBase gets one extra entry holding the total item count. This lets _itemBase(i + 1)
        ' bound production i's items, including the last production's.
        ReDim _itemBase(n)
        Dim total As Integer = 0
        For i As Integer = 0 To n - 1
            _itemBase(i) = total
            total += _productions(i).Rhs.Length + 1
        Next
        _itemBase(n) = total
        ReDim _itemProduction(total - 1)
        For i As Integer = 0 To n - 1
            For k As Integer = _itemBase(i) To _itemBase(i + 1) - 1
                _itemProduction(k) = i
            Next
        Next
        ' The rules each rule can start with, itself included.
        Dim nonterminals As Integer = Grammar.Symbols.Count - Grammar.FirstNonterminal
        Dim leftClosure(nonterminals - 1) As List(Of Integer)
        For a As Integer = 0 To nonterminals - 1
            ' A worklist walk: found grows while j scans it, and seen keeps each rule from being
            ' added twice. Left recursion therefore ends.
            Dim found As New List(Of Integer), seen As New HashSet(Of Integer)
            found.Add(a) : seen.Add(a)
            Dim j As Integer = 0
            While j < found.Count
                For Each p As GrammarProduction In ProductionsOf(Grammar.Symbols(found(j) + Grammar.FirstNonterminal))
                    If p.Rhs.Length > 0 AndAlso Not p.Rhs(0).IsTerminal AndAlso seen.Add(NonterminalIndex(p.Rhs(0))) Then found.Add(NonterminalIndex(p.Rhs(0)))
                Next
                j += 1
            End While
            leftClosure(a) = found
        Next

        Dim index As New Dictionary(Of String, Integer)
        ' State 0's kernel is the accept production with the dot at 0.
        Dim first As Integer() = {_itemBase(AcceptProduction.Id)}
        _kernels.Add(first)
        index.Add(KernelKey(first), 0)
        ' stamp(a) = state + 1 marks that rule a's productions were already added in this state.
        ' Adding 1 keeps the zero-filled array from reading as "done" in state 0.
        Dim stamp(nonterminals - 1) As Integer
        Dim state As Integer = 0
        While state < _kernels.Count
            Dim kernel As Integer() = _kernels(state)
            ' items holds the kernel plus closure items. Closure items always have the dot at 0,
            ' so each is _itemBase(p.Id).
            Dim items As New List(Of Integer)(kernel)
            For Each item As Integer In kernel
                Dim s As GrammarSymbol = SymbolAt(item)
                If s Is Nothing OrElse s.IsTerminal Then Continue For
                For Each a As Integer In leftClosure(NonterminalIndex(s))
                    If stamp(a) = state + 1 Then Continue For
                    stamp(a) = state + 1
                    For Each p As GrammarProduction In ProductionsOf(Grammar.Symbols(a + Grammar.FirstNonterminal))
                        items.Add(_itemBase(p.Id))
                    Next
                Next
            Next
            ' A SortedDictionary makes new states appear in ascending symbol-id order. The state
            ' numbering therefore does not depend on hash order.
            Dim moves As New SortedDictionary(Of Integer, List(Of Integer))
            For Each item As Integer In items
                Dim s As GrammarSymbol = SymbolAt(item)
                If s Is Nothing Then Continue For
                Dim list As List(Of Integer) = Nothing
                If Not moves.TryGetValue(s.Id, list) Then
                    list = New List(Of Integer)
                    moves.Add(s.Id, list)
                End If
                ' Advancing the dot is item + 1. Duplicates are dropped, so equal kernels give
                ' equal keys.
                If Not list.Contains(item + 1) Then list.Add(item + 1)
            Next
            Dim transitions As New Dictionary(Of Integer, Integer)
            For Each pair As KeyValuePair(Of Integer, List(Of Integer)) In moves
                ' Sorting ensures that the same item set always produces the same key string, such
                ' as "3,7,". Two paths to one kernel then share a state.
                pair.Value.Sort()
                Dim key As String = KernelKey(pair.Value)
                Dim target As Integer
                If Not index.TryGetValue(key, target) Then
                    target = _kernels.Count
                    _kernels.Add(pair.Value.ToArray())
                    index.Add(key, target)
                End If
                transitions.Add(pair.Key, target)
            Next
            _transitions.Add(transitions)
            state += 1
        End While
        StateCount = _kernels.Count
    End Sub

    Private Shared Function KernelKey(ByVal items As IList(Of Integer)) As String
        Dim sb As New System.Text.StringBuilder()
        For Each i As Integer In items
            sb.Append(i).Append(","c)
        Next
        Return sb.ToString()
    End Function

    Private Function SymbolAt(ByVal item As Integer) As GrammarSymbol
        Dim p As GrammarProduction = _productions(_itemProduction(item))
        Dim dot As Integer = item - _itemBase(p.Id)
        ' A dot past the last symbol is a complete item, shown by Nothing.
        If dot >= p.Rhs.Length Then Return Nothing
        Return p.Rhs(dot)
    End Function

    Private Function TransitionOf(ByVal state As Integer, ByVal s As GrammarSymbol) As Integer
        Dim target As Integer
        If _transitions(state).TryGetValue(s.Id, target) Then Return target
        Return -1
    End Function

    Private Function SuffixNullable(ByVal p As GrammarProduction, ByVal from As Integer) As Boolean
        ' When from equals Rhs.Length, the loop does not run and the empty suffix counts as
        ' nullable.
        For i As Integer = from To p.Rhs.Length - 1
            If Not p.Rhs(i).Nullable Then Return False
        Next
        Return True
    End Function

    Private Sub BuildTables()
        ' The number of 64-bit words in one terminal set. For example, 70 terminals need (70 + 63)
        ' \ 64 = 2 words.
        Dim words As Integer = (_terminals + 63) \ 64
        ' Nonterminal transitions (p, A).
        Dim transIndex As New Dictionary(Of Long, Integer)
        Dim transState As New List(Of Integer), transSymbol As New List(Of GrammarSymbol)
        For p As Integer = 0 To StateCount - 1
            For Each pair As KeyValuePair(Of Integer, Integer) In _transitions(p)
                If pair.Key < Grammar.FirstNonterminal Then Continue For
                ' The key packs the state and symbol id as p * 100000 + id. It is unique only
                ' while every symbol id is below 100000.
                transIndex.Add(CLng(p) * 100000 + pair.Key, transState.Count)
                transState.Add(p)
                transSymbol.Add(Grammar.Symbols(pair.Key))
            Next
        Next
        Dim count As Integer = transState.Count
        Dim sets As ULong()() = New ULong(count - 1)() {}
        Dim reads(count - 1) As List(Of Integer)
        Dim includes(count - 1) As List(Of Integer)
        For x As Integer = 0 To count - 1
            sets(x) = New ULong(words - 1) {}
            reads(x) = New List(Of Integer)
            includes(x) = New List(Of Integer)
            ' r is the state that transition x leads to. Terminals leaving r seed x's set
            ' directly. A nullable nonterminal leaving r adds a reads edge, so its set flows into
            ' x.
            Dim r As Integer = _transitions(transState(x))(transSymbol(x).Id)
            For Each pair As KeyValuePair(Of Integer, Integer) In _transitions(r)
                If pair.Key < Grammar.FirstNonterminal Then
                    sets(x)(pair.Key \ 64) = sets(x)(pair.Key \ 64) Or (1UL << (pair.Key Mod 64))
                ElseIf Grammar.Symbols(pair.Key).Nullable Then
                    reads(x).Add(transIndex(CLng(r) * 100000 + pair.Key))
                End If
            Next
        Next
        ' After this call, sets(x) holds the Read set of each nonterminal transition.
        Digraph(sets, reads)

        ' includes and lookback, the latter also for right-nulled items.
        Dim lookback As New Dictionary(Of Long, List(Of Integer))
        Dim lookbackKeys As New List(Of Long)
        For x As Integer = 0 To count - 1
            ' Walks each production of x's nonterminal from x's source state, following the
            ' automaton along its right-hand side.
            For Each prod As GrammarProduction In ProductionsOf(transSymbol(x))
                Dim q As Integer = transState(x)
                For k As Integer = 0 To prod.Rhs.Length
                    ' At every position k where the rest of the right-hand side is nullable, a
                    ' reduction of length k in state q takes x's lookaheads. When k equals
                    ' Rhs.Length this is the ordinary lookback; smaller k gives the right-nulled
                    ' reductions.
                    If SuffixNullable(prod, k) Then
                        ' Packs (state, production, k) as (q * productionCount + prodId) * 64 + k,
                        ' so k must stay below 64. For example, q = 3, 10 productions, prod 4 and
                        ' k = 2 give 2178, which decodes back at the table fill as 2178 mod 64 =
                        ' 2, then 34 mod 10 = 4 and 34 \ 10 = 3.
                        Dim key As Long = (CLng(q) * _productions.Count + prod.Id) * 64 + k
                        Dim list As List(Of Integer) = Nothing
                        If Not lookback.TryGetValue(key, list) Then
                            list = New List(Of Integer)
                            lookback.Add(key, list)
                            lookbackKeys.Add(key)
                        End If
                        list.Add(x)
                    End If
                    ' Stops at the end before Rhs(k) is read past the array.
                    If k = prod.Rhs.Length Then Exit For
                    Dim s As GrammarSymbol = prod.Rhs(k)
                    ' A nonterminal followed only by nullable symbols makes its own transition
                    ' from q include x. Whatever follows x also follows it.
                    If Not s.IsTerminal AndAlso SuffixNullable(prod, k + 1) Then
                        includes(transIndex(CLng(q) * 100000 + s.Id)).Add(x)
                    End If
                    q = TransitionOf(q, s)
                Next
            Next
        Next
        ' A second digraph pass over includes turns the Read sets into Follow sets, in place in
        ' sets.
        Digraph(sets, includes)

        ReDim Shift(StateCount - 1), Reduce(StateCount - 1), [Goto](StateCount - 1), Acceptable(StateCount - 1), AllowsInterleave(StateCount - 1)
        Dim nonterminals As Integer = Grammar.Symbols.Count - Grammar.FirstNonterminal
        For s As Integer = 0 To StateCount - 1
            ' Rows start at -1 for "no shift" and "no goto"; Reduce rows start at Nothing.
            Shift(s) = New Integer(_terminals - 1) {}
            Reduce(s) = New Reduction(_terminals - 1)() {}
            [Goto](s) = New Integer(nonterminals - 1) {}
            For t As Integer = 0 To _terminals - 1
                Shift(s)(t) = -1
            Next
            For a As Integer = 0 To nonterminals - 1
                [Goto](s)(a) = -1
            Next
            For Each pair As KeyValuePair(Of Integer, Integer) In _transitions(s)
                If pair.Key < Grammar.FirstNonterminal Then
                    Shift(s)(pair.Key) = pair.Value
                Else
                    [Goto](s)(pair.Key - Grammar.FirstNonterminal) = pair.Value
                End If
            Next
        Next
        ' Sorted keys enter reductions in order of state, then production, then length, so each
        ' Reduce array has a fixed order.
        lookbackKeys.Sort()
        For Each key As Long In lookbackKeys
            Dim k As Integer = CInt(key Mod 64)
            Dim prod As GrammarProduction = _productions(CInt((key \ 64) Mod _productions.Count))
            Dim q As Integer = CInt((key \ 64) \ _productions.Count)
            ' No reduction is entered for the accept production.
            If prod Is AcceptProduction Then Continue For
            ' la is the union of the Follow sets of every transition on this lookback key. Each
            ' terminal bit set in it gets the reduction.
            Dim la(words - 1) As ULong
            For Each x As Integer In lookback(key)
                For w As Integer = 0 To words - 1
                    la(w) = la(w) Or sets(x)(w)
                Next
            Next
            For t As Integer = 0 To _terminals - 1
                If (la(t \ 64) And (1UL << (t Mod 64))) = 0 Then Continue For
                AddReduction(q, t, prod, k)
            Next
        Next
        For s As Integer = 0 To StateCount - 1
            ResolvePrecedence(s)
            ' Acceptable covers only the TokenCount token tags, not every terminal id in the Shift
            ' rows.
            Acceptable(s) = New Boolean(Grammar.TokenCount - 1) {}
            For t As Integer = 0 To Grammar.TokenCount - 1
                Acceptable(s)(t) = Shift(s)(t) >= 0 OrElse Reduce(s)(t) IsNot Nothing
            Next
            AllowsInterleave(s) = True
            For Each item As Integer In _kernels(s)
                Dim p As GrammarProduction = _productions(_itemProduction(item))
                Dim dot As Integer = item - _itemBase(p.Id)
                ' A state whose kernel is midway through a NoInterleave rule (dot neither at the
                ' start nor at the end) stops the lexer from skipping interleave tokens.
                If p.Lhs.NoInterleave AndAlso dot > 0 AndAlso dot < p.Rhs.Length Then AllowsInterleave(s) = False
            Next
        Next
    End Sub

    Private Sub AddReduction(ByVal state As Integer, ByVal t As Integer, ByVal prod As GrammarProduction, ByVal length As Integer)
        ' Each added reduction grows the array by one element.
        Dim list As Reduction() = Reduce(state)(t)
        If list Is Nothing Then
            list = New Reduction() {}
        Else
            For Each r As Reduction In list
                ' A duplicate is the same production with the same length. For length 0, any
                ' production of the same rule counts, so one empty match per nonterminal is
                ' recorded.
                If r.Length = length AndAlso (r.Production Is prod OrElse (length = 0 AndAlso r.Production.Lhs Is prod.Lhs)) Then Return
            Next
        End If
        Array.Resize(list, list.Length + 1)
        list(list.Length - 1) = New Reduction(prod, length)
        Reduce(state)(t) = list
    End Sub

    ''' <summary>
    ''' Settles a shift/reduce conflict when both the reduced production and the shifted operator
    ''' term carry a precedence: the higher level wins; on a tie left associativity reduces and
    ''' right associativity shifts. In a LeftAssociative rule a later production binds tighter.
    ''' </summary>
    Private Sub ResolvePrecedence(ByVal state As Integer)
        ' Only terminals that have both a shift and at least one reduction are considered.
        For t As Integer = 0 To _terminals - 1
            Dim reductions As Reduction() = Reduce(state)(t)
            If reductions Is Nothing Then Continue For
            If Shift(state)(t) < 0 Then Continue For
            ' The precedence of the shifted token: that of an operator term at a dot before it.
            Dim level As Integer = -1
            Dim assoc As TermModifier = TermModifier.None
            ' When several kernel items carry a precedence for t, the last one scanned sets level
            ' and assoc.
            For Each item As Integer In _kernels(state)
                Dim p As GrammarProduction = _productions(_itemProduction(item))
                Dim dot As Integer = item - _itemBase(p.Id)
                If dot < p.Rhs.Length AndAlso p.Rhs(dot).Id = t AndAlso p.TermPrecedence(dot) >= 0 Then
                    level = p.TermPrecedence(dot)
                    assoc = p.TermAssociativity(dot)
                End If
            Next
            Dim keepShift As Boolean = True
            Dim kept As New List(Of Reduction)
            If level < 0 Then
                ' A left-associative rule orders its productions by rising precedence: it reduces
                ' unless the shifted operator's production comes later in the rule.
                Dim shifted As Integer = -1
                For Each item As Integer In _kernels(state)
                    Dim p As GrammarProduction = _productions(_itemProduction(item))
                    Dim dot As Integer = item - _itemBase(p.Id)
                    ' shifted becomes the highest position, within its rule, of any
                    ' LeftAssociative production whose dot is before t. It stays -1 when there is
                    ' none, and then every LeftAssociative reduction is kept and the shift is
                    ' dropped.
                    If dot < p.Rhs.Length AndAlso p.Rhs(dot).Id = t AndAlso p.Lhs.LeftAssociative Then shifted = Math.Max(shifted, p.Lhs.Productions.IndexOf(p))
                Next
                For Each r As Reduction In reductions
                    ' Example, with rule E's productions at 0: E + E and 1: E * E. With E * E .
                    ' and E . + E, shifted is 0 and production 1 has index 1 >= 0, so it reduces
                    ' and the shift is dropped. With E + E . and E . * E, shifted is 1, so
                    ' production 0 is dropped and the shift stays.
                    If Not r.Production.Lhs.LeftAssociative Then
                        kept.Add(r)
                    ElseIf r.Production.Lhs.Productions.IndexOf(r.Production) >= shifted Then
                        kept.Add(r)
                        keepShift = False
                    End If
                Next
            Else
                For Each r As Reduction In reductions
                    Dim p As GrammarProduction = r.Production
                    ' A reduction without precedence keeps the conflict for the GLR parser.
                    If Not p.HasPrecedence Then
                        kept.Add(r)
                    ElseIf p.Precedence > level OrElse (p.Precedence = level AndAlso assoc = TermModifier.LeftAssociative) Then
                        kept.Add(r)
                        keepShift = False
                    ElseIf p.Precedence < level OrElse (p.Precedence = level AndAlso assoc = TermModifier.RightAssociative) Then
                        ' the shift wins
                    Else
                        ' Equal levels without an associativity keep both actions.
                        kept.Add(r)
                    End If
                Next
            End If
            ' If no reduction is left, Reduce becomes Nothing. Otherwise only the kept reductions
            ' remain, alongside the shift if it survived.
            If Not keepShift Then Shift(state)(t) = -1
            Reduce(state)(t) = If(kept.Count = 0, Nothing, kept.ToArray())
        Next
    End Sub

    ''' <summary>
    ''' DeRemer and Pennello's digraph: F(x) gets the union of F(y) over all y reachable from x
    ''' through the relation R (iterative, with strongly connected components).
    ''' </summary>
    Private Shared Sub Digraph(ByVal f As ULong()(), ByVal r As List(Of Integer)())
        Dim n As Integer = f.Length
        ' depth(x) = 0 means unvisited, and Integer.MaxValue means finished with its component.
        ' position is x's fixed stack height when it was entered.
        Dim depth(n - 1) As Integer, position(n - 1) As Integer
        Dim stack As New List(Of Integer)
        ' Each frame is {node, index of next edge}, so the recursion runs on an explicit stack.
        Dim work As New Stack(Of Integer())
        For start As Integer = 0 To n - 1
            If depth(start) <> 0 Then Continue For
            work.Push(New Integer() {start, 0})
            stack.Add(start)
            depth(start) = stack.Count
            position(start) = stack.Count
            While work.Count > 0
                Dim frame As Integer() = work.Peek()
                Dim x As Integer = frame(0)
                ' Takes the next unvisited edge of x. Once none are left, x is popped.
                If frame(1) < r(x).Count Then
                    Dim y As Integer = r(x)(frame(1))
                    frame(1) += 1
                    If depth(y) = 0 Then
                        stack.Add(y)
                        depth(y) = stack.Count
                        position(y) = stack.Count
                        work.Push(New Integer() {y, 0})
                    Else
                        ' y is already on the stack or finished. A finished y has depth MaxValue,
                        ' so only an open y can lower x's depth. Either way, y's set is merged in.
                        depth(x) = Math.Min(depth(x), depth(y))
                        UnionInto(f(x), f(y))
                    End If
                Else
                    work.Pop()
                    If work.Count > 0 Then
                        Dim parent As Integer = work.Peek()(0)
                        ' A finished child passes its low depth and its set to its parent.
                        depth(parent) = Math.Min(depth(parent), depth(x))
                        UnionInto(f(parent), f(x))
                    End If
                    ' x is the root of a strongly connected component. Every member popped above
                    ' it receives its own clone of x's final set, so later unions into one member
                    ' do not change the others.
                    If depth(x) = position(x) Then
                        Do
                            Dim top As Integer = stack(stack.Count - 1)
                            stack.RemoveAt(stack.Count - 1)
                            depth(top) = Integer.MaxValue
                            If top <> x Then f(top) = DirectCast(f(x).Clone(), ULong())
                            If top = x Then Exit Do
                        Loop
                    End If
                End If
            End While
        Next
    End Sub

    Private Shared Sub UnionInto(ByVal target As ULong(), ByVal source As ULong())
        ' Bitwise OR word by word. Both arrays are expected to have the same length, words.
        For i As Integer = 0 To target.Length - 1
            target(i) = target(i) Or source(i)
        Next
    End Sub
End Class

End Namespace
