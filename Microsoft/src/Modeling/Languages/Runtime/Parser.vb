Imports System.Collections.Generic

Namespace Modeling.Languages

''' <summary>
''' A GLR parser for one parser object: it parses with a graph-structured stack, so the parses of
''' an unresolved conflict go on side by side (stacks in the same state merge), and it builds a
''' shared parse forest. Where two parses of the same rule over the same tokens meet, the
''' productions' precedences and then the parser's disambiguator keep one; the actions then run
''' over the chosen tree, bottom up. Verbose prints a trace of shifts, reductions and forks.
''' </summary>
Public Class Parser
    Private _factory As ParserFactory
    Private _owner As ParserBase
    Private _verbose As Boolean

    Friend Sub New(ByVal factory As ParserFactory, ByVal owner As ParserBase)
        _factory = factory
        _owner = owner
    End Sub

    Public Property Verbose() As Boolean
        Get
            Return _verbose
        End Get
        Set(ByVal value As Boolean)
            _verbose = value
        End Set
    End Property

    ''' <summary>Parses text as the rule named ruleName (Nothing: the start rule).</summary>
    Friend Function Run(ByVal fileName As String, ByVal text As String, ByVal reporter As ErrorReporter, ByVal ruleName As String, ByVal reportErrors As Boolean) As Object
        Dim tables As ParseTables = _factory.TablesFor(ruleName)
        If tables Is Nothing Then
            reporter.ReportError(fileName, 1, 1, "no grammar rule named '" & ruleName & "'")
            Return Nothing
        End If
        Dim lexer As Lexer = DirectCast(ParserBase.LoadLexer(_factory.Grammar.ParserType), Lexer)
        Return New ParseRun(tables, lexer, _owner, fileName, text, If(reportErrors, reporter, Nothing), _verbose).Parse()
    End Function
End Class

''' <summary>A node of the parse forest: a token, an error, or a rule over a span of tokens with its derivations.</summary>
Friend NotInheritable Class ForestNode
    Public Symbol As GrammarSymbol
    ''' <summary>Index of the first token; -1 for the shared empty match of a symbol.</summary>
    Public Start As Integer
    ''' <summary>Index after the last token.</summary>
    Public [End] As Integer
    ''' <summary>The derivations; Nothing for a token or an error.</summary>
    Public Families As List(Of ForestFamily)
    Public Chosen As ForestFamily

    Public Sub New(ByVal symbol As GrammarSymbol, ByVal start As Integer, ByVal [end] As Integer)
        Me.Symbol = symbol
        Me.Start = start
        Me.End = [end]
    End Sub
End Class

''' <summary>One derivation of a forest node: a production and the nodes of its symbols.</summary>
Friend NotInheritable Class ForestFamily
    Public Production As GrammarProduction
    Public Children As ForestNode()

    Public Sub New(ByVal production As GrammarProduction, ByVal children As ForestNode())
        Me.Production = production
        Me.Children = children
    End Sub
End Class

''' <summary>A node of the graph-structured stack: an LR state reached after Level tokens.</summary>
Friend NotInheritable Class StackNode
    Public State As Integer
    Public Level As Integer
    Public Links As New List(Of StackLink)(1)

    Public Sub New(ByVal state As Integer, ByVal level As Integer)
        Me.State = state
        Me.Level = level
    End Sub

    Public Function LinkTo(ByVal target As StackNode) As StackLink
        For Each l As StackLink In Links
            If l.Target Is target Then Return l
        Next
        Return Nothing
    End Function
End Class

''' <summary>An edge of the stack, back to the node below, labelled with the symbol's forest node.</summary>
Friend NotInheritable Class StackLink
    Public Target As StackNode
    Public Value As ForestNode

    Public Sub New(ByVal target As StackNode, ByVal value As ForestNode)
        Me.Target = target
        Me.Value = value
    End Sub
End Class

''' <summary>
''' One parse of one text: right-nulled GLR (Scott and Johnstone's RNGLR) over the LALR tables,
''' context-driven lexing, yacc-style error recovery through the error symbol, then evaluation of
''' the chosen tree.
''' </summary>
Friend NotInheritable Class ParseRun
    Private Structure Pending
        Public Node As StackNode
        Public Link As StackLink
        Public Reduction As Reduction
    End Structure

    Private NotInheritable Class Frame
        Public Node As ForestNode
        Public Family As ForestFamily
        Public Values As Object()
        Public Index As Integer
    End Class

    Public Tokens As New List(Of ParseTokenReference)
    Public FileName As String
    Public HadErrors As Boolean

    Private _tables As ParseTables
    Private _grammar As LanguageGrammar
    Private _lexer As Lexer
    Private _owner As ParserBase
    Private _reporter As ErrorReporter
    Private _verbose As Boolean
    Private _cursor As SourceCursor
    Private _disambiguator As IDisambiguate
    Private _eof As Integer
    Private _level As Integer
    Private _lookahead As ParseTokenReference
    Private _nodes As New List(Of StackNode)
    Private _nodeByState As New Dictionary(Of Integer, StackNode)
    Private _forest As New Dictionary(Of Long, ForestNode)
    Private _queue As New Queue(Of Pending)
    Private _acceptable As Boolean()
    Private _shiftsSinceError As Integer = 3
    Private _lastRecovery As Integer = -1
    Private _root As StackNode
    Private _viable As Func(Of Integer(), Boolean)

    Public Sub New(ByVal tables As ParseTables, ByVal lexer As Lexer, ByVal owner As ParserBase, ByVal fileName As String, ByVal text As String, ByVal reporter As ErrorReporter, ByVal verbose As Boolean)
        _tables = tables
        _grammar = tables.Grammar
        _lexer = lexer
        _owner = owner
        Me.FileName = fileName
        _reporter = reporter
        _verbose = verbose
        _cursor = New SourceCursor(fileName, text)
        _eof = _grammar.TokenCount
        _acceptable = New Boolean(_grammar.TokenCount - 1) {}
        _viable = AddressOf CanShift
    End Sub

    Public Function Parse() As Object
        _disambiguator = _owner.Disambiguator()
        _root = New StackNode(0, 0)
        AddNode(_root)
        Lex()
        QueueReductions(_root, Nothing, True, False)
        Do
            While _queue.Count > 0
                Reduce(_queue.Dequeue())
            End While
            If _lookahead.Tag = _eof Then
                Dim root As ForestNode = AcceptedTree()
                If root IsNot Nothing Then
                    If _verbose Then Console.Out.WriteLine("accept")
                    Return Evaluate(root)
                End If
            End If
            If Not Shift() AndAlso Not Recover() Then Return Nothing
        Loop
    End Function

    Private Sub AddNode(ByVal node As StackNode)
        _nodes.Add(node)
        _nodeByState.Add(node.State, node)
    End Sub

    ''' <summary>Reads the next token, among those the states of the current stacks accept.</summary>
    Private Sub Lex()
        Array.Clear(_acceptable, 0, _acceptable.Length)
        Dim interleave As Boolean = False
        For Each n As StackNode In _nodes
            Dim row As Boolean() = _tables.Acceptable(n.State)
            For t As Integer = 0 To row.Length - 1
                If row(t) Then _acceptable(t) = True
            Next
            If _tables.AllowsInterleave(n.State) Then interleave = True
        Next
        _lookahead = _lexer.NextToken(_cursor, _acceptable, interleave, False, _viable, _reporter)
        Tokens.Add(_lookahead)
    End Sub

    ''' <summary>
    ''' Whether a stack of the current level could shift the tokens tags one after the other, with
    ''' the reductions each allows: a trial on copies of the states, for the lexer to choose among
    ''' matches.
    ''' </summary>
    Private Function CanShift(ByVal tags As Integer()) As Boolean
        For Each v As StackNode In _nodes
            If Viable(New List(Of Integer)(), v, tags, 0, 0) Then Return True
        Next
        Return False
    End Function

    ''' <summary>Whether the stack made of states on top of below can shift tags from index on.</summary>
    Private Function Viable(ByVal states As List(Of Integer), ByVal below As StackNode, ByVal tags As Integer(), ByVal index As Integer, ByVal depth As Integer) As Boolean
        Dim top As Integer = If(states.Count = 0, below.State, states(states.Count - 1))
        Dim tag As Integer = tags(index)
        Dim shifted As Integer = _tables.Shift(top)(tag)
        If shifted >= 0 Then
            If index = tags.Length - 1 Then Return True
            Dim more As New List(Of Integer)(states)
            more.Add(shifted)
            If Viable(more, below, tags, index + 1, 0) Then Return True
        End If
        Dim reductions As Reduction() = _tables.Reduce(top)(tag)
        If reductions Is Nothing OrElse depth > 100 Then Return False
        For Each r As Reduction In reductions
            Dim lhs As Integer = r.Production.Lhs.Id - _grammar.FirstNonterminal
            If r.Length <= states.Count Then
                Dim rest As List(Of Integer) = states.GetRange(0, states.Count - r.Length)
                Dim target As Integer = _tables.Goto(If(rest.Count = 0, below.State, rest(rest.Count - 1)))(lhs)
                If target < 0 Then Continue For
                rest.Add(target)
                If Viable(rest, below, tags, index, depth + 1) Then Return True
            Else
                Dim nodes As New List(Of StackNode)
                nodes.Add(below)
                For k As Integer = 1 To r.Length - states.Count
                    Dim nextNodes As New List(Of StackNode)
                    For Each n As StackNode In nodes
                        For Each l As StackLink In n.Links
                            If Not nextNodes.Contains(l.Target) Then nextNodes.Add(l.Target)
                        Next
                    Next
                    nodes = nextNodes
                Next
                For Each u As StackNode In nodes
                    Dim target As Integer = _tables.Goto(u.State)(lhs)
                    If target < 0 Then Continue For
                    Dim one As New List(Of Integer)
                    one.Add(target)
                    If Viable(one, u, tags, index, depth + 1) Then Return True
                Next
            End If
        Next
        Return False
    End Function

    Private Sub QueueReductions(ByVal node As StackNode, ByVal link As StackLink, ByVal empty As Boolean, ByVal nonEmpty As Boolean)
        Dim reductions As Reduction() = _tables.Reduce(node.State)(_lookahead.Tag)
        If reductions Is Nothing Then Return
        For Each r As Reduction In reductions
            If (r.Length = 0 AndAlso empty) OrElse (r.Length > 0 AndAlso nonEmpty) Then
                Dim p As Pending
                p.Node = node
                p.Link = link
                p.Reduction = r
                _queue.Enqueue(p)
            End If
        Next
    End Sub

    Private Sub Reduce(ByVal p As Pending)
        Dim prod As GrammarProduction = p.Reduction.Production
        Dim m As Integer = p.Reduction.Length
        If m = 0 Then
            GotoState(p.Node, prod.Lhs, _grammar.EmptyNodes(prod.Lhs), False, prod)
            Return
        End If
        Dim children(prod.Rhs.Length - 1) As ForestNode
        children(m - 1) = p.Link.Value
        For k As Integer = m To prod.Rhs.Length - 1
            children(k) = _grammar.EmptyNodes(prod.Rhs(k))
        Next
        ReducePaths(p.Link.Target, m - 2, children, prod)
    End Sub

    ''' <summary>Follows every path down the stack for the symbols left of position index.</summary>
    Private Sub ReducePaths(ByVal node As StackNode, ByVal index As Integer, ByVal children As ForestNode(), ByVal prod As GrammarProduction)
        If index < 0 Then
            Dim z As ForestNode = NodeFor(prod.Lhs, node.Level)
            AddFamily(z, prod, DirectCast(children.Clone(), ForestNode()))
            GotoState(node, prod.Lhs, z, True, prod)
            Return
        End If
        For i As Integer = 0 To node.Links.Count - 1
            Dim l As StackLink = node.Links(i)
            children(index) = l.Value
            ReducePaths(l.Target, index - 1, children, prod)
        Next
    End Sub

    Private Sub GotoState(ByVal below As StackNode, ByVal lhs As GrammarSymbol, ByVal value As ForestNode, ByVal nonEmpty As Boolean, ByVal prod As GrammarProduction)
        Dim target As Integer = _tables.Goto(below.State)(lhs.Id - _grammar.FirstNonterminal)
        If target < 0 Then Return
        If _verbose Then Console.Out.WriteLine("reduce " & prod.Id & " " & lhs.Name & " -> " & target)
        Dim w As StackNode = Nothing
        If _nodeByState.TryGetValue(target, w) Then
            If w.LinkTo(below) Is Nothing Then
                Dim link As New StackLink(below, value)
                w.Links.Add(link)
                If nonEmpty Then QueueReductions(w, link, False, True)
            End If
        Else
            w = New StackNode(target, _level)
            AddNode(w)
            Dim link As New StackLink(below, value)
            w.Links.Add(link)
            QueueReductions(w, Nothing, True, False)
            If nonEmpty Then QueueReductions(w, link, False, True)
        End If
    End Sub

    Private Function NodeFor(ByVal symbol As GrammarSymbol, ByVal start As Integer) As ForestNode
        Dim key As Long = (CLng(symbol.Id) << 32) Or start
        Dim z As ForestNode = Nothing
        If Not _forest.TryGetValue(key, z) Then
            z = New ForestNode(symbol, start, _level)
            z.Families = New List(Of ForestFamily)(1)
            _forest.Add(key, z)
        End If
        Return z
    End Function

    Private Sub AddFamily(ByVal z As ForestNode, ByVal prod As GrammarProduction, ByVal children As ForestNode())
        For Each f As ForestFamily In z.Families
            If f.Production IsNot prod Then Continue For
            Dim same As Boolean = True
            For i As Integer = 0 To children.Length - 1
                If f.Children(i) IsNot children(i) Then same = False : Exit For
            Next
            If same Then Return
        Next
        z.Families.Add(New ForestFamily(prod, children))
        If _verbose AndAlso z.Families.Count > 1 Then
            Console.Out.WriteLine("merge: " & z.Symbol.Name & " at " & Describe(Tokens(z.Start)) & " has " & z.Families.Count & " parses")
        End If
    End Sub

    ''' <summary>Shifts the lookahead on every stack that can; False when none can.</summary>
    Private Function Shift() As Boolean
        Dim tag As Integer = _lookahead.Tag
        Dim leaf As New ForestNode(_grammar.Symbols(tag), _level, _level + 1)
        Dim shifted As New List(Of StackNode), byState As New Dictionary(Of Integer, StackNode)
        For Each v As StackNode In _nodes
            Dim s As Integer = _tables.Shift(v.State)(tag)
            If s < 0 Then Continue For
            Dim w As StackNode = Nothing
            If Not byState.TryGetValue(s, w) Then
                w = New StackNode(s, _level + 1)
                byState.Add(s, w)
                shifted.Add(w)
            End If
            w.Links.Add(New StackLink(v, leaf))
        Next
        If shifted.Count = 0 Then Return False
        If _verbose Then
            For Each w As StackNode In shifted
                Console.Out.WriteLine("shift " & _lexer.TokenName(tag) & " " & Describe(_lookahead) & " -> " & w.State)
            Next
            If shifted.Count > 1 Then Console.Out.WriteLine("fork: " & shifted.Count & " stacks")
        End If
        NextLevel(shifted)
        _shiftsSinceError += 1
        Return True
    End Function

    ''' <summary>Makes nodes the current level, reads the next token and queues their reductions.</summary>
    Private Sub NextLevel(ByVal nodes As List(Of StackNode))
        _level = nodes(0).Level
        _nodes.Clear()
        _nodeByState.Clear()
        _forest.Clear()
        For Each w As StackNode In nodes
            AddNode(w)
        Next
        If _level >= Tokens.Count Then Lex()
        _lookahead = Tokens(_level)
        For Each w As StackNode In nodes
            QueueReductions(w, Nothing, True, False)
            For Each l As StackLink In w.Links
                QueueReductions(w, l, False, True)
            Next
        Next
    End Sub

    Private Function AcceptedTree() As ForestNode
        For Each v As StackNode In _nodes
            If _tables.Shift(v.State)(_eof) < 0 Then Continue For
            Dim l As StackLink = v.LinkTo(_root)
            If l IsNot Nothing AndAlso l.Value.Symbol Is _tables.Start Then Return l.Value
        Next
        Return Nothing
    End Function

    Private Shared Function Describe(ByVal token As ParseTokenReference) As String
        Return "'" & token.GetTextString() & "' (" & token.StartLine & "," & token.StartColumn & ")"
    End Function

    ''' <summary>
    ''' Reports the error at the lookahead (once: not again until three tokens are shifted), then
    ''' goes down the stacks to the nearest states that shift the error symbol, shifts it, and skips
    ''' tokens until one of those states can go on. False when no state can.
    ''' </summary>
    Private Function Recover() As Boolean
        HadErrors = True
        If _shiftsSinceError >= 3 Then
            If _reporter IsNot Nothing Then
                Dim what As String = If(_lookahead.Tag = _eof, "end of file", "'" & _lookahead.GetTextString() & "'")
                _reporter.ReportError(FileName, _lookahead.StartLine, _lookahead.StartColumn, "syntax error: unexpected " & what)
            ElseIf _verbose Then
                Console.Out.WriteLine("syntax error at " & Describe(_lookahead))
            End If
        End If
        _shiftsSinceError = 0
        Dim errorId As Integer = _grammar.ErrorSymbol.Id
        ' No token shifted since the last recovery: drop the lookahead so that parsing moves on.
        Dim from As Integer = _level
        If _level = _lastRecovery Then
            If _lookahead.Tag = _eof Then Return False
            from += 1
        End If
        ' Going down the stacks one symbol at a time, the first states that shift the error
        ' symbol and can then go on with a later token.
        Dim candidates As New List(Of StackNode), states As New List(Of Integer)
        Dim frontier As New List(Of StackNode)(_nodes)
        Dim seen As New HashSet(Of StackNode)(_nodes)
        While frontier.Count > 0
            candidates.Clear()
            states.Clear()
            Dim below As New List(Of StackNode)
            For Each v As StackNode In frontier
                If _tables.Shift(v.State)(errorId) >= 0 Then
                    candidates.Add(v)
                    states.Add(_tables.Shift(v.State)(errorId))
                End If
                For Each l As StackLink In v.Links
                    If seen.Add(l.Target) Then below.Add(l.Target)
                Next
            Next
            frontier = below
            If candidates.Count > 0 AndAlso CanResume(states, from) Then Exit While
            candidates.Clear()
        End While
        If candidates.Count = 0 Then Return False
        Dim leaves As New Dictionary(Of Integer, ForestNode)
        Dim byState As New Dictionary(Of Integer, StackNode), nodes As New List(Of StackNode)
        For i As Integer = 0 To candidates.Count - 1
            Dim v As StackNode = candidates(i)
            Dim leaf As ForestNode = Nothing
            If Not leaves.TryGetValue(v.Level, leaf) Then
                leaf = New ForestNode(_grammar.ErrorSymbol, v.Level, _level)
                leaves.Add(v.Level, leaf)
            End If
            Dim w As StackNode = Nothing
            If Not byState.TryGetValue(states(i), w) Then
                w = New StackNode(states(i), _level)
                byState.Add(states(i), w)
                nodes.Add(w)
            End If
            If w.LinkTo(v) Is Nothing Then w.Links.Add(New StackLink(v, leaf))
            If _verbose Then Console.Out.WriteLine("recover: error -> " & states(i))
        Next
        _lastRecovery = _level
        NextLevel(nodes)
        Return True
    End Function

    ''' <summary>
    ''' Skips tokens from index from until one that one of the states can act on; then makes it the
    ''' lookahead at its level. False (nothing changed) when the end of file comes first.
    ''' </summary>
    Private Function CanResume(ByVal states As List(Of Integer), ByVal from As Integer) As Boolean
        Dim saved As Integer = _level
        _level = from
        Do
            If _level >= Tokens.Count Then LexFor(states)
            Dim token As ParseTokenReference = Tokens(_level)
            For Each s As Integer In states
                If _tables.Shift(s)(token.Tag) >= 0 OrElse _tables.Reduce(s)(token.Tag) IsNot Nothing Then
                    _lookahead = token
                    Return True
                End If
            Next
            If token.Tag = _eof Then Exit Do
            If _verbose Then Console.Out.WriteLine("skip " & Describe(token))
            _level += 1
        Loop
        _level = saved
        Return False
    End Function

    Private Sub LexFor(ByVal states As List(Of Integer))
        Dim saved As New List(Of StackNode)(_nodes)
        _nodes.Clear()
        For Each s As Integer In states
            _nodes.Add(New StackNode(s, _level))
        Next
        Lex()
        _nodes.Clear()
        _nodes.AddRange(saved)
    End Sub

    ''' <summary>Runs the actions over the chosen tree, bottom up, without recursion.</summary>
    Private Function Evaluate(ByVal root As ForestNode) As Object
        Dim stack As New Stack(Of Frame)
        stack.Push(NewFrame(root))
        Do
            Dim f As Frame = stack.Peek()
            If f.Index < f.Values.Length Then
                Dim c As ForestNode = f.Family.Children(f.Index)
                If c.Families Is Nothing Then
                    If c.Symbol.Kind = SymbolKind.Token Then f.Values(f.Index) = Tokens(c.Start)
                    f.Index += 1
                Else
                    stack.Push(NewFrame(c))
                End If
            Else
                Dim value As Object = RunAction(f)
                stack.Pop()
                If stack.Count = 0 Then Return value
                Dim parent As Frame = stack.Peek()
                parent.Values(parent.Index) = value
                parent.Index += 1
            End If
        Loop
    End Function

    Private Function NewFrame(ByVal node As ForestNode) As Frame
        Dim f As New Frame()
        f.Node = node
        f.Family = Choose(node)
        f.Values = New Object(f.Family.Children.Length - 1) {}
        Return f
    End Function

    Private Function RunAction(ByVal f As Frame) As Object
        Dim id As Integer = f.Family.Production.Id
        Dim state As New ReductionState(Me, f.Family.Production, f.Values, f.Family.Children)
        Try
            If Not _owner.RunPredicate(id, state) Then Return Nothing
            Return _owner.RunAction(id, state)
        Catch ex As Exception When HadErrors
            ' A tree patched by error recovery may not fit an action; the rest of it is kept.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The derivation of a node to evaluate. Between two, a lower precedence at the top wins (the
    ''' tighter-binding production is the one inside), then the one that is not left-associative
    ''' with a right operand of its own rule and level, then the disambiguator, then the lower
    ''' production number.
    ''' </summary>
    Private Function Choose(ByVal node As ForestNode) As ForestFamily
        If node.Chosen IsNot Nothing Then Return node.Chosen
        Dim best As ForestFamily = node.Families(0)
        For i As Integer = 1 To node.Families.Count - 1
            Dim other As ForestFamily = node.Families(i)
            Dim a As GrammarProduction = best.Production, b As GrammarProduction = other.Production
            Dim pick As ForestFamily = Nothing
            If a.HasPrecedence AndAlso b.HasPrecedence AndAlso a.Precedence <> b.Precedence Then
                pick = If(a.Precedence < b.Precedence, best, other)
            ElseIf NestsRight(best, node) <> NestsRight(other, node) Then
                pick = If(NestsRight(best, node), other, best)
            ElseIf _disambiguator IsNot Nothing Then
                Dim d As Derivation = _disambiguator.Choose(New Derivation(Me, node, best), New Derivation(Me, node, other))
                If d IsNot Nothing Then pick = d.Family
            End If
            If pick Is Nothing Then pick = If(b.Id < a.Id, other, best)
            If _verbose Then Console.Out.WriteLine("choose: " & node.Symbol.Name & " at " & Describe(Tokens(node.Start)) & " production " & pick.Production.Id)
            best = pick
        Next
        node.Chosen = best
        Return best
    End Function

    ''' <summary>Whether a left-associative production takes another binary production of its own rule and operator level as its right operand (a &lt;&lt; (b &gt;&gt; c)).</summary>
    Private Function NestsRight(ByVal f As ForestFamily, ByVal node As ForestNode) As Boolean
        If f.Production.Associativity <> Grammars.TermModifier.LeftAssociative Then Return False
        Dim r As ForestNode = f.Children(f.Children.Length - 1)
        If r.Symbol IsNot node.Symbol OrElse r.Families Is Nothing Then Return False
        Dim inner As GrammarProduction = Choose(r).Production
        Return inner.Rhs.Length > 1 AndAlso Not (inner.HasPrecedence AndAlso inner.Precedence <> f.Production.Precedence)
    End Function
End Class

End Namespace
