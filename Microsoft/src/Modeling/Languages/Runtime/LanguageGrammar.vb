' Reads a parser class's grammar by reflection into numbered symbols and productions, once per
' parser type through a locked cache. The constructor runs everything in a fixed order. Interleave
' tokens get the first tags, then a depth-first discovery from the start rule numbers user
' productions and tags tokens as they are met. Tokens with modifiers are tagged after the plain
' ones, followed by end of file, the error symbol, the nonterminals, the generated collection
' productions and finally the accept rule S'. Lookups are memoized so each rule type, token key
' and collection shape yields one symbol object, and nullability with its shared empty forest
' nodes is computed last, over the finished production list.
Imports System.Collections.Generic
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports Microsoft.Modeling.Grammars

Namespace Modeling.Languages

''' <summary>
''' The kind of a GrammarSymbol. Token, ErrorSymbol and EndOfFile count as terminals in IsTerminal,
''' while Nonterminal and Collection own productions.
''' </summary>
Friend Enum SymbolKind
    Token
    Nonterminal
    Collection
    ErrorSymbol
    EndOfFile
End Enum

''' <summary>
''' A symbol of a parser's grammar. Ids: the tokens first (id = tag), then end of file, the error
''' symbol, and the nonterminals (rules, collections, the start rule S') in discovery order.
''' </summary>
Friend NotInheritable Class GrammarSymbol
    ''' <summary>
    ''' Shared counter behind Serial. It is incremented atomically, so serials stay distinct even
    ''' when symbols are created on several threads, and the first one is 1.
    ''' </summary>
    Private Shared _serials As Integer
    ''' <summary>
    ''' Stays -1 until the grammar numbers the symbol. Collections keep -1 until AddCollection,
    ''' which is how the constructor tells the unnumbered ones apart.
    ''' </summary>
    Public Id As Integer = -1
    ''' <summary>A number unique to this symbol object, for keys.</summary>
    Public ReadOnly Serial As Integer = System.Threading.Interlocked.Increment(_serials)
    Public Kind As SymbolKind
    Public Name As String
    ''' <summary>The syntax class of a rule; the representative class of a token.</summary>
    Public Type As Type
    ''' <summary>All token classes that share this token.</summary>
    Public TokenTypes As New List(Of Type)
    ''' <summary>
    ''' A token with None here is tagged in discovery order. Any other value defers its tag until
    ''' after all plain tokens, and the lexer ranks it first among matches of equal length.
    ''' </summary>
    Public Modifiers As TokenModifiers
    ''' <summary>
    ''' Set from SyntaxModifiers.NoInterleave. Tokens used by such a rule get their own symbols,
    ''' keyed with the rule's type name.
    ''' </summary>
    Public NoInterleave As Boolean
    ''' <summary>A rule whose productions associate left, a later one binding tighter (SyntaxModifiers.LeftAssociative).</summary>
    Public LeftAssociative As Boolean
    ''' <summary>
    ''' Marks a token already given a tag or put on the deferred list. A token met again, or first
    ''' met in the interleave rule, therefore keeps a single tag.
    ''' </summary>
    Public Registered As Boolean
    ''' <summary>
    ''' For collections only: the repeated symbol, and whether zero items (lit0) or more than one
    ''' (Unbounded) are allowed.
    ''' </summary>
    Public Element As GrammarSymbol
    Public Optional_ As Boolean
    Public Unbounded As Boolean
    ''' <summary>
    ''' The numbered productions with this symbol on the left, in id order. Discover fills them for
    ''' rules, and AddProduction for collections and S'.
    ''' </summary>
    Public Productions As New List(Of GrammarProduction)
    ''' <summary>
    ''' Set by ComputeNullable once some production of this symbol has a right-hand side made only
    ''' of nullable symbols. Terminals are never set.
    ''' </summary>
    Public Nullable As Boolean
    ''' <summary>The production an empty match of a nullable symbol is built with.</summary>
    Public EmptyProduction As GrammarProduction

    ''' <summary>
    ''' A collection is not terminal here, since it has generated productions like a rule.
    ''' </summary>
    Public ReadOnly Property IsTerminal() As Boolean
        Get
            Return Kind = SymbolKind.Token OrElse Kind = SymbolKind.ErrorSymbol OrElse Kind = SymbolKind.EndOfFile
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class

''' <summary>
''' A numbered production. Bindings are the term names the generated parser must report for it
''' (Nothing for a &lt;Production()&gt; method, whose bindings reflection cannot see).
''' </summary>
Friend NotInheritable Class GrammarProduction
    ''' <summary>
    ''' The index in LanguageGrammar.Productions. User productions get it in Discover, generated
    ''' ones in AddProduction.
    ''' </summary>
    Public Id As Integer
    Public Lhs As GrammarSymbol
    Public Rhs As GrammarSymbol()
    Public Bindings As String()
    ''' <summary>
    ''' Filled only for method productions, from the parameter names. It stays Nothing for class and
    ''' generated productions.
    ''' </summary>
    Public ParameterNames As String()
    ''' <summary>
    ''' Where the production came from. User productions read as 'Rule.__ProductionN' or
    ''' 'Rule.Method'; generated ones read as 'append', 'empty', 'single', 'pass', 'none' or "S'".
    ''' </summary>
    Public Source As String
    ''' <summary>
    ''' The first term that carries a modifier sets this; failing that, a non-zero Production
    ''' attribute level sets it. HasPrecedence tells whether either applied.
    ''' </summary>
    Public Precedence As Integer
    Public Associativity As TermModifier
    Public HasPrecedence As Boolean
    ''' <summary>Per right-hand side position: the precedence a shifted operator term carries (-1 none).</summary>
    Public TermPrecedence As Integer()
    Public TermAssociativity As TermModifier()
    ''' <summary>
    ''' True when the error symbol appears on the right-hand side. Only user productions get this,
    ''' in Discover.
    ''' </summary>
    Public HasError As Boolean

    ''' <summary>
    ''' Renders text such as '3: Expr -&gt; Expr Plus Term'. With an empty right-hand side, the text
    ''' ends in '-&gt; '.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim parts As New List(Of String)
        For Each s As GrammarSymbol In Rhs
            parts.Add(s.Name)
        Next
        Return Id & ": " & Lhs.Name & " -> " & String.Join(" ", parts.ToArray())
    End Function
End Class

''' <summary>
''' The grammar of a parser class, read by reflection and numbered by the rule the generated parsers
''' were produced with: productions per rule sorted by N, rules discovered depth first with a LIFO
''' stack, generated collection productions after the user productions, S' last; token tags for the
''' interleave tokens first, then the None tokens, then the keyword tokens.
''' </summary>
Friend NotInheritable Class LanguageGrammar
    ''' <summary>
    ''' Nested types and fields are found whether public or not. Static and instance are added where
    ''' fields and methods are read.
    ''' </summary>
    Private Const BF As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic
    ''' <summary>
    ''' Nested production classes are named __Production followed by a number, and that number sets
    ''' their order.
    ''' </summary>
    Private Shared ReadOnly ProductionName As New Regex("^__Production(\d+)$")
    ''' <summary>
    ''' One grammar per parser type, shared by every caller and guarded by the SyncLock in Get.
    ''' </summary>
    Private Shared ReadOnly Cache As New Dictionary(Of Type, LanguageGrammar)

    Public ParserType As Type
    Public Symbols As New List(Of GrammarSymbol)
    Public Productions As New List(Of GrammarProduction)
    ''' <summary>
    ''' The number of token tags: interleave tokens, then plain tokens, then deferred tokens. It is
    ''' also the id of end of file and the tag the lexer gives it.
    ''' </summary>
    Public TokenCount As Integer
    Public InterleaveCount As Integer
    ''' <summary>
    ''' The sum of right-hand side lengths over all productions, S' included.
    ''' </summary>
    Public TermCount As Integer
    Public Start As GrammarSymbol
    Public EndOfFile As GrammarSymbol
    Public ErrorSymbol As GrammarSymbol
    ''' <summary>
    ''' Always TokenCount + 2, after end of file and the error symbol.
    ''' </summary>
    Public FirstNonterminal As Integer
    ''' <summary>The lexer of the grammar's tokens, made by ParserBase.LoadLexer.</summary>
    Public Lexer As Lexer
    ''' <summary>The empty match of each symbol that can match nothing, shared by all parses.</summary>
    Public EmptyNodes As New Dictionary(Of GrammarSymbol, ForestNode)

    ''' <summary>
    ''' The module class that declares the rule the start production references; SymbolOf swaps in
    ''' its redeclared rules. It is Nothing when no start production names a rule.
    ''' </summary>
    Private _language As Type
    Private _nonterminals As New Dictionary(Of Type, GrammarSymbol)
    ''' <summary>
    ''' Token symbols keyed by the token text when it has one, else by the class's full name. A
    ''' NoInterleave owning rule is added to the key.
    ''' </summary>
    Private _tokens As New Dictionary(Of String, GrammarSymbol)
    ''' <summary>
    ''' Collection symbols keyed by optionality, boundedness and the element's serial, so equal
    ''' shapes share one symbol.
    ''' </summary>
    Private _collections As New Dictionary(Of String, GrammarSymbol)
    ''' <summary>
    ''' Memo of ProductionsOf. The constructor's second walk over a rule therefore sees the same
    ''' production objects that Discover numbered.
    ''' </summary>
    Private _userProductions As New Dictionary(Of GrammarSymbol, List(Of GrammarProduction))
    Private _discovered As New List(Of GrammarSymbol)
    Private _seen As New HashSet(Of GrammarSymbol)
    Private _tagged As New List(Of GrammarSymbol)
    ''' <summary>
    ''' Tokens whose modifiers are not None, held until discovery ends and then tagged.
    ''' </summary>
    Private _deferred As New List(Of GrammarSymbol)

    ''' <summary>The grammar of a parser type, read once.</summary>
    Public Shared Function [Get](ByVal parserType As Type) As LanguageGrammar
        ' The constructor runs under the lock. If it throws, nothing is cached and a later call
        ' tries again.
        SyncLock Cache
            Dim g As LanguageGrammar = Nothing
            If Not Cache.TryGetValue(parserType, g) Then
                g = New LanguageGrammar(parserType)
                Cache.Add(parserType, g)
            End If
            Return g
        End SyncLock
    End Function

    Private Sub New(ByVal parserType As Type)
        Me.ParserType = parserType
        Dim startType As Type = Nothing, interleaveType As Type = Nothing
        ' When several nested syntax classes carry Interleave or Start, the last one scanned wins.
        ' A class marked with both is taken as the interleave rule.
        For Each nested As Type In parserType.GetNestedTypes(BF)
            Dim mods As SyntaxModifiers = SyntaxModifiersOf(nested)
            If Not IsSyntax(nested) Then Continue For
            If (mods And SyntaxModifiers.Interleave) <> 0 Then
                interleaveType = nested
            ElseIf (mods And SyntaxModifiers.Start) <> 0 Then
                startType = nested
            End If
        Next
        If startType Is Nothing Then Throw New InvalidOperationException(parserType.FullName & " has no start rule.")
        _language = FindLanguage(startType)
        ' The error and end-of-file symbols exist before discovery so SymbolOf can return the
        ' error symbol. Their ids are set only after all tokens are tagged.
        ErrorSymbol = New GrammarSymbol()
        ErrorSymbol.Kind = SymbolKind.ErrorSymbol
        ErrorSymbol.Name = "ErrorToken"
        EndOfFile = New GrammarSymbol()
        EndOfFile.Kind = SymbolKind.EndOfFile
        EndOfFile.Name = "EOF"

        ' Tagging interleave tokens first makes every tag below InterleaveCount an interleave
        ' token, which the lexer relies on to skip them.
        If interleaveType IsNot Nothing Then RegisterInterleave(interleaveType, New HashSet(Of Type))
        InterleaveCount = _tagged.Count

        ' Discovery (production-order.md 2.3).
        Start = NonterminalOf(startType)
        Dim stack As New Stack(Of GrammarSymbol)
        Discover(Start, stack, False)
        While stack.Count > 0
            Dim x As GrammarSymbol = stack.Pop()
            For Each p As GrammarProduction In ProductionsOf(x)
                For Each t As GrammarSymbol In p.Rhs
                    Discover(t, stack, True)
                Next
            Next
        End While
        ' Deferred tokens take the tags after all plain ones, in the order they were first met.
        For Each s As GrammarSymbol In _deferred
            s.Id = _tagged.Count
            _tagged.Add(s)
        Next
        TokenCount = _tagged.Count
        Symbols.AddRange(_tagged)
        ' End of file gets TokenCount, the same tag the lexer returns at the end of the text. The
        ' error symbol gets TokenCount + 1.
        EndOfFile.Id = Symbols.Count : Symbols.Add(EndOfFile)
        ErrorSymbol.Id = Symbols.Count : Symbols.Add(ErrorSymbol)
        FirstNonterminal = Symbols.Count
        ' Nonterminal ids follow discovery order. Collections are not in this list and get their
        ' ids later.
        For Each s As GrammarSymbol In _discovered
            s.Id = Symbols.Count
            Symbols.Add(s)
        Next

        ' Generated collection productions (2.4), in order of first occurrence.
        Dim i As Integer = 0
        While i < Productions.Count
            For Each t As GrammarSymbol In Productions(i).Rhs
                If t.Kind = SymbolKind.Collection AndAlso t.Id < 0 Then AddCollection(t)
            Next
            i += 1
        End While

        ' S' -> start EOF
        Dim accept As New GrammarSymbol()
        accept.Kind = SymbolKind.Nonterminal
        accept.Name = "S'"
        accept.Id = Symbols.Count
        Symbols.Add(accept)
        ' Its bindings are an empty array, not Nothing.
        AddProduction(accept, New GrammarSymbol() {Start, EndOfFile}, New String() {}, "S'")

        For Each p As GrammarProduction In Productions
            TermCount += p.Rhs.Length
        Next
        ' Runs only once every production exists, since nullability depends on all of them.
        ComputeNullable()
    End Sub

    ''' <summary>The start production of the default start rule (the last production).</summary>
    Public ReadOnly Property AcceptProduction() As GrammarProduction
        Get
            ' Holds because S' is the last production added, and nothing adds productions after
            ' construction.
            Return Productions(Productions.Count - 1)
        End Get
    End Property

    ''' <summary>A rule by its class name, for ParseDefinition; a derived module's class wins.</summary>
    Public Function FindRule(ByVal name As String) As GrammarSymbol
        ' Keeps the first rule with that class name unless a later one is declared directly in the
        ' language module. For example, an Expr in a base module and an Expr in the language
        ' module give the language module's rule. Collections fail the Kind test and S' fails the
        ' Type test.
        Dim found As GrammarSymbol = Nothing
        For Each s As GrammarSymbol In Symbols
            If s.Kind = SymbolKind.Nonterminal AndAlso s.Type IsNot Nothing AndAlso s.Type.Name = name Then
                If found Is Nothing OrElse s.Type.DeclaringType Is _language Then found = s
            End If
        Next
        Return found
    End Function

    Private Shared Function IsSyntax(ByVal t As Type) As Boolean
        Return t.IsDefined(GetType(SyntaxAttribute), False)
    End Function

    Private Shared Function SyntaxModifiersOf(ByVal t As Type) As SyntaxModifiers
        ' Only an attribute declared on the type itself counts, since inherit is False. No
        ' attribute means None.
        Dim a As SyntaxAttribute = DirectCast(Attribute.GetCustomAttribute(t, GetType(SyntaxAttribute), False), SyntaxAttribute)
        If a Is Nothing Then Return SyntaxModifiers.None
        Return a.Modifiers
    End Function

    ''' <summary>The module that declares the rule the start production references (2.2).</summary>
    Private Function FindLanguage(ByVal startType As Type) As Type
        ' Takes the first term field whose type is a syntax rule, across the start rule's
        ' productions in number order, and returns the class declaring that rule.
        For Each p As Type In ProductionClasses(startType)
            For Each f As FieldInfo In TermFields(p)
                If IsSyntax(f.FieldType) Then Return f.FieldType.DeclaringType
            Next
        Next
        Return Nothing
    End Function

    Private Shared Function ProductionClasses(ByVal t As Type) As List(Of Type)
        ' Sorted by the number after __Production. Two nested classes with the same number make
        ' SortedList.Add throw.
        Dim found As New SortedList(Of Integer, Type)
        For Each nested As Type In t.GetNestedTypes(BF)
            Dim m As Match = ProductionName.Match(nested.Name)
            If Not m.Success Then Continue For
            Dim n As Type = nested
            ' Nested classes of a generic rule are generic definitions themselves. They are closed
            ' with the rule's own type arguments so the field types read as the rule uses them.
            If t.IsGenericType AndAlso n.IsGenericTypeDefinition Then n = n.MakeGenericType(t.GetGenericArguments())
            found.Add(Integer.Parse(m.Groups(1).Value), n)
        Next
        Return New List(Of Type)(found.Values)
    End Function

    Private Shared Function TermFields(ByVal p As Type) As List(Of FieldInfo)
        Dim fields As New List(Of FieldInfo)
        ' Only fields declared on the production class itself, static or instance, that carry a
        ' Term attribute. They are ordered by the attribute's Index.
        For Each f As FieldInfo In p.GetFields(BF Or BindingFlags.Static Or BindingFlags.DeclaredOnly)
            If f.IsDefined(GetType(TermAttribute), False) Then fields.Add(f)
        Next
        fields.Sort(Function(a As FieldInfo, b As FieldInfo) TermOf(a).Index.CompareTo(TermOf(b).Index))
        Return fields
    End Function

    Private Shared Function TermOf(ByVal m As ICustomAttributeProvider) As TermAttribute
        Dim attrs As Object() = m.GetCustomAttributes(GetType(TermAttribute), False)
        If attrs.Length = 0 Then Return Nothing
        Return DirectCast(attrs(0), TermAttribute)
    End Function

    Private Function NonterminalOf(ByVal t As Type) As GrammarSymbol
        ' One symbol per rule type, so repeated references share it. The modifier flags are read
        ' once, here.
        Dim s As GrammarSymbol = Nothing
        If Not _nonterminals.TryGetValue(t, s) Then
            s = New GrammarSymbol()
            s.Kind = SymbolKind.Nonterminal
            s.Type = t
            s.Name = TypeName(t)
            s.NoInterleave = (SyntaxModifiersOf(t) And SyntaxModifiers.NoInterleave) <> 0
            s.LeftAssociative = (SyntaxModifiersOf(t) And SyntaxModifiers.LeftAssociative) <> 0
            _nonterminals.Add(t, s)
        End If
        Return s
    End Function

    ''' <summary>
    ''' Builds a readable name recursively. For example, Pair`2 closed over Int32 and String becomes
    ''' 'Pair(Of Int32, String)'.
    ''' </summary>
    Private Shared Function TypeName(ByVal t As Type) As String
        If t.IsGenericType Then
            Dim args As New List(Of String)
            For Each a As Type In t.GetGenericArguments()
                args.Add(TypeName(a))
            Next
            Return t.Name.Split("`"c)(0) & "(Of " & String.Join(", ", args.ToArray()) & ")"
        End If
        Return t.Name
    End Function

    ''' <summary>The symbol a term type stands for, seen from a production of owner.</summary>
    Private Function SymbolOf(ByVal t As Type, ByVal owner As GrammarSymbol) As GrammarSymbol
        ' A collection term is the three-argument ICollection. lit0 as the first argument makes it
        ' optional, Unbounded as the second allows repeats, and the third is the element, resolved
        ' first so it has a serial for the key.
        If t.IsGenericType AndAlso t.GetGenericTypeDefinition() Is GetType(ICollection(Of ,,)) Then
            Dim args As Type() = t.GetGenericArguments()
            Dim element As GrammarSymbol = SymbolOf(args(2), owner)
            Dim optional_ As Boolean = args(0) Is GetType(lit0)
            Dim unbounded As Boolean = args(1) Is GetType(Unbounded)
            Dim key As String = optional_ & ":" & unbounded & ":" & element.Serial
            Dim c As GrammarSymbol = Nothing
            If Not _collections.TryGetValue(key, c) Then
                c = New GrammarSymbol()
                c.Kind = SymbolKind.Collection
                c.Element = element
                c.Optional_ = optional_
                c.Unbounded = unbounded
                ' Suffixes: '*' for optional unbounded, '+' for required unbounded, and '?' for
                ' any bounded collection.
                c.Name = element.Name & If(unbounded, If(optional_, "*", "+"), "?")
                _collections.Add(key, c)
            End If
            Return c
        End If
        If t Is GetType(ErrorToken) Then Return ErrorSymbol
        Dim token As TokenAttribute = DirectCast(Attribute.GetCustomAttribute(t, GetType(TokenAttribute), False), TokenAttribute)
        If token IsNot Nothing Then
            ' Token classes with the same non-empty text share one symbol; with no text, each
            ' class is its own token. A NoInterleave owner appends '|in:' and its full name, so a
            ' '(' in such a rule is a different token from '(' elsewhere. Interleave scanning
            ' passes no owner.
            Dim key As String = If(String.IsNullOrEmpty(token.Text), "type:" & t.FullName, "text:" & token.Text)
            If owner IsNot Nothing AndAlso owner.NoInterleave Then key &= "|in:" & owner.Type.FullName
            Dim s As GrammarSymbol = Nothing
            If Not _tokens.TryGetValue(key, s) Then
                s = New GrammarSymbol()
                s.Kind = SymbolKind.Token
                s.Modifiers = token.Modifiers
                _tokens.Add(key, s)
            End If
            ' The last distinct class met with a key represents it.
            If Not s.TokenTypes.Contains(t) Then
                s.TokenTypes.Add(t)
                s.Type = t
                s.Name = token.Name
            End If
            Return s
        End If
        If IsSyntax(t) Then
            ' A rule that the language module redeclares stands for the redeclared one (2.2).
            If _language IsNot Nothing AndAlso t.DeclaringType IsNot Nothing AndAlso Not t.IsGenericType _
                AndAlso _language.IsSubclassOf(t.DeclaringType) Then
                Dim d As Type = _language.GetNestedType(t.Name, BF)
                If d IsNot Nothing AndAlso IsSyntax(d) AndAlso (owner Is Nothing OrElse owner.Type IsNot d) Then t = d
            End If
            Return NonterminalOf(t)
        End If
        Throw New InvalidOperationException("The term type " & t.FullName & " is neither a token nor a syntax rule.")
    End Function

    ''' <summary>The user productions of a rule, built once (2.1), not yet numbered.</summary>
    Private Function ProductionsOf(ByVal s As GrammarSymbol) As List(Of GrammarProduction)
        Dim list As List(Of GrammarProduction) = Nothing
        ' Memoized per rule. The productions built here are not yet numbered; Discover assigns
        ' their ids.
        If _userProductions.TryGetValue(s, list) Then Return list
        list = New List(Of GrammarProduction)
        _userProductions.Add(s, list)
        ' Class productions come first, in __Production number order. Each term field gives one
        ' right-hand side symbol and its binding name.
        For Each pc As Type In ProductionClasses(s.Type)
            Dim fields As List(Of FieldInfo) = TermFields(pc)
            Dim p As New GrammarProduction()
            p.Lhs = s
            p.Source = TypeName(s.Type) & "." & pc.Name
            ' With no term fields, ReDim to -1 yields empty arrays, which makes an empty
            ' production.
            ReDim p.Rhs(fields.Count - 1), p.Bindings(fields.Count - 1)
            ReDim p.TermPrecedence(fields.Count - 1), p.TermAssociativity(fields.Count - 1)
            For i As Integer = 0 To fields.Count - 1
                Dim term As TermAttribute = TermOf(fields(i))
                p.Rhs(i) = SymbolOf(fields(i).FieldType, s)
                p.Bindings(i) = term.Name
                SetTermPrecedence(p, i, term)
            Next
            SetProductionPrecedence(p, pc)
            list.Add(p)
        Next
        ' Method productions follow the class ones, ordered by metadata token. Their parameters
        ' give the right-hand side, and Bindings stays Nothing.
        Dim methods As New List(Of MethodInfo)
        For Each m As MethodInfo In s.Type.GetMethods(BF Or BindingFlags.Static Or BindingFlags.DeclaredOnly)
            If m.IsDefined(GetType(ProductionAttribute), False) Then methods.Add(m)
        Next
        methods.Sort(Function(a As MethodInfo, b As MethodInfo) a.MetadataToken.CompareTo(b.MetadataToken))
        For Each m As MethodInfo In methods
            Dim params As ParameterInfo() = m.GetParameters()
            Dim p As New GrammarProduction()
            p.Lhs = s
            p.Source = TypeName(s.Type) & "." & m.Name
            ReDim p.Rhs(params.Length - 1), p.ParameterNames(params.Length - 1)
            ReDim p.TermPrecedence(params.Length - 1), p.TermAssociativity(params.Length - 1)
            For i As Integer = 0 To params.Length - 1
                p.Rhs(i) = SymbolOf(params(i).ParameterType, s)
                p.ParameterNames(i) = params(i).Name
                SetTermPrecedence(p, i, TermOf(params(i)))
            Next
            SetProductionPrecedence(p, m)
            list.Add(p)
        Next
        Return list
    End Function

    ''' <summary>
    ''' A term with no Term attribute, or a None modifier, gets -1. The first term with a modifier
    ''' also sets the production's precedence and associativity; later ones set only their own
    ''' position.
    ''' </summary>
    Private Shared Sub SetTermPrecedence(ByVal p As GrammarProduction, ByVal i As Integer, ByVal term As TermAttribute)
        p.TermPrecedence(i) = -1
        If term Is Nothing OrElse term.Modifier = TermModifier.None Then Return
        p.TermPrecedence(i) = term.Precedence
        p.TermAssociativity(i) = term.Modifier
        If Not p.HasPrecedence Then
            p.HasPrecedence = True
            p.Precedence = term.Precedence
            p.Associativity = term.Modifier
        End If
    End Sub

    ''' <summary>
    ''' A Production attribute level applies only when no term has set precedence and the level is
    ''' non-zero. Associativity then keeps its default.
    ''' </summary>
    Private Shared Sub SetProductionPrecedence(ByVal p As GrammarProduction, ByVal source As ICustomAttributeProvider)
        Dim attrs As Object() = source.GetCustomAttributes(GetType(ProductionAttribute), False)
        If attrs.Length = 0 OrElse p.HasPrecedence Then Return
        Dim level As Integer = DirectCast(attrs(0), ProductionAttribute).Precedence
        If level = 0 Then Return
        p.HasPrecedence = True
        p.Precedence = level
    End Sub

    ''' <summary>
    ''' Tokens met on right-hand sides are tagged through RegisterToken, and a collection passes
    ''' through to its element. Each rule is handled once because of _seen: its productions get
    ''' consecutive ids, then it is pushed for the constructor to expand.
    ''' </summary>
    Private Sub Discover(ByVal s As GrammarSymbol, ByVal stack As Stack(Of GrammarSymbol), ByVal register As Boolean)
        Select Case s.Kind
            Case SymbolKind.Collection
                Discover(s.Element, stack, register)
            Case SymbolKind.Token
                If register Then RegisterToken(s)
            Case SymbolKind.Nonterminal
                If Not _seen.Add(s) Then Return
                _discovered.Add(s)
                For Each p As GrammarProduction In ProductionsOf(s)
                    p.Id = Productions.Count
                    Productions.Add(p)
                    s.Productions.Add(p)
                    ' IndexOf compares by reference here, which finds the one shared error symbol.
                    If Array.IndexOf(p.Rhs, ErrorSymbol) >= 0 Then p.HasError = True
                Next
                stack.Push(s)
        End Select
    End Sub

    Private Sub RegisterToken(ByVal s As GrammarSymbol)
        If s.Registered Then Return
        s.Registered = True
        ' Tokens without modifiers are tagged at once; the rest wait in _deferred.
        If s.Modifiers = TokenModifiers.None Then
            s.Id = _tagged.Count
            _tagged.Add(s)
        Else
            _deferred.Add(s)
        End If
    End Sub

    ''' <summary>The interleave rule's tokens take the first tags, in scan order.</summary>
    Private Sub RegisterInterleave(ByVal t As Type, ByVal seen As HashSet(Of Type))
        ' seen stops cycles between rules reached from the interleave rule. Collection wrappers
        ' are peeled however deeply they nest; rules recurse and tokens are tagged in the order
        ' met. The interleave rule's productions are not added to Productions here.
        If Not seen.Add(t) Then Return
        For Each pc As Type In ProductionClasses(t)
            For Each f As FieldInfo In TermFields(pc)
                Dim ft As Type = f.FieldType
                While ft.IsGenericType AndAlso ft.GetGenericTypeDefinition() Is GetType(ICollection(Of ,,))
                    ft = ft.GetGenericArguments()(2)
                End While
                If IsSyntax(ft) Then
                    RegisterInterleave(ft, seen)
                Else
                    Dim s As GrammarSymbol = SymbolOf(ft, Nothing)
                    If Not s.Registered Then
                        s.Registered = True
                        s.Id = _tagged.Count
                        _tagged.Add(s)
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Gives the collection the next symbol id, and an unnumbered element collection the id after
    ''' it. The inner collection's productions come first. Item* gets 'Item* -&gt; Item* Item' and
    ''' 'Item* -&gt; ', Item+ gets the append and 'Item+ -&gt; Item', and a bounded one gets 'Item?
    ''' -&gt; Item' and 'Item? -&gt; ' whether optional or not.
    ''' </summary>
    Private Sub AddCollection(ByVal c As GrammarSymbol)
        c.Kind = SymbolKind.Collection
        c.Id = Symbols.Count
        Symbols.Add(c)
        If c.Element.Kind = SymbolKind.Collection AndAlso c.Element.Id < 0 Then AddCollection(c.Element)
        If c.Unbounded Then
            AddProduction(c, New GrammarSymbol() {c, c.Element}, New String() {}, "append")
            If c.Optional_ Then
                AddProduction(c, New GrammarSymbol() {}, New String() {}, "empty")
            Else
                AddProduction(c, New GrammarSymbol() {c.Element}, New String() {}, "single")
            End If
        Else
            AddProduction(c, New GrammarSymbol() {c.Element}, New String() {}, "pass")
            AddProduction(c, New GrammarSymbol() {}, New String() {}, "none")
        End If
    End Sub

    ''' <summary>
    ''' Generated productions get the next id, -1 term precedence at every position and no
    ''' production precedence. ParameterNames stays Nothing.
    ''' </summary>
    Private Sub AddProduction(ByVal lhs As GrammarSymbol, ByVal rhs As GrammarSymbol(), ByVal bindings As String(), ByVal source As String)
        Dim p As New GrammarProduction()
        p.Id = Productions.Count
        p.Lhs = lhs
        p.Rhs = rhs
        p.Bindings = bindings
        p.Source = source
        p.TermPrecedence = New Integer(rhs.Length - 1) {}
        p.TermAssociativity = New TermModifier(rhs.Length - 1) {}
        For i As Integer = 0 To rhs.Length - 1
            p.TermPrecedence(i) = -1
        Next
        Productions.Add(p)
        lhs.Productions.Add(p)
    End Sub

    ''' <summary>Which symbols derive the empty string, and the production that builds each one's empty match.</summary>
    Private Sub ComputeNullable()
        ' A fixed point: passes repeat until one marks nothing new. A production whose right-hand
        ' side is empty or all nullable marks its left side, and the first such production found
        ' becomes the EmptyProduction. For Item*, 'append' fails while Item* is not yet nullable,
        ' so 'empty' is chosen.
        Dim changed As Boolean = True
        While changed
            changed = False
            For Each p As GrammarProduction In Productions
                If p.Lhs.Nullable Then Continue For
                Dim all As Boolean = True
                For Each s As GrammarSymbol In p.Rhs
                    If Not s.Nullable Then all = False : Exit For
                Next
                If all Then
                    p.Lhs.Nullable = True
                    p.Lhs.EmptyProduction = p
                    changed = True
                End If
            Next
        End While
        ' Every empty node is built here, so EmptyNodes is complete once construction ends.
        For Each s As GrammarSymbol In Symbols
            If s.Nullable Then EmptyNodeOf(s)
        Next
    End Sub

    ''' <summary>
    ''' Memoized, so each nullable symbol has one empty node, shared as a child wherever it occurs.
    ''' The recursion ends because every symbol in an EmptyProduction was marked nullable before its
    ''' left side.
    ''' </summary>
    Private Function EmptyNodeOf(ByVal s As GrammarSymbol) As ForestNode
        Dim node As ForestNode = Nothing
        If EmptyNodes.TryGetValue(s, node) Then Return node
        ' One child per right-hand side symbol, each being that symbol's own empty node. An empty
        ' production gives no children.
        Dim children(s.EmptyProduction.Rhs.Length - 1) As ForestNode
        For i As Integer = 0 To children.Length - 1
            children(i) = EmptyNodeOf(s.EmptyProduction.Rhs(i))
        Next
        ' The node gets a single family, from EmptyProduction, and that family is already the
        ' chosen one.
        node = New ForestNode(s, -1, -1)
        node.Families = New List(Of ForestFamily)
        node.Families.Add(New ForestFamily(s.EmptyProduction, children))
        node.Chosen = node.Families(0)
        EmptyNodes.Add(s, node)
        Return node
    End Function
End Class

End Namespace
