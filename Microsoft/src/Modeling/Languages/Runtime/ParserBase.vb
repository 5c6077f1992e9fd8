Imports System.Collections.Generic
Imports System.IO

Namespace Modeling.Languages

''' <summary>
''' Runs the action of a production: the generated parsers hold one per production.
''' </summary>
Public Delegate Function ActionExecHandler(ByVal productionId As Integer, ByVal stack As IStackState) As Object

''' <summary>
''' The values of the production being reduced: Peek(0) is its rightmost symbol, Peek(1) the one
''' before it, and so on.
''' </summary>
Public Interface IStackState
    Function Peek(ByVal depth As Integer) As Object
End Interface

''' <summary>
''' A parser together with its lexer: parses a file or a text into the value of the start rule.
''' </summary>
Public MustInherit Class LexerParser
    Private _parser As Parser

    Friend MustOverride Function LexerCore() As ILexer
    Friend MustOverride Function ParserCore() As Parser

    Public ReadOnly Property Lexer() As ILexer
        Get
            Return LexerCore()
        End Get
    End Property

    ''' <summary>The parser this object parses with (made once, so settings such as Verbose stay).</summary>
    Public ReadOnly Property Parser() As Parser
        Get
            If _parser Is Nothing Then _parser = ParserCore()
            Return _parser
        End Get
    End Property

    ''' <summary>
    ''' Parses the text of reader as the start rule. Syntax errors go to reporter; the tree built by
    ''' error recovery comes back, or Nothing when nothing could be recovered.
    ''' </summary>
    Public Function Parse(Of T)(ByVal fileName As String, ByVal reader As TextReader, ByVal reporter As ErrorReporter) As T
        Dim result As Object = Parser.Run(fileName, reader.ReadToEnd(), reporter, Nothing, True)
        If result Is Nothing Then Return Nothing
        Return DirectCast(result, T)
    End Function

    ''' <summary>Parses the file as the start rule.</summary>
    Public Function ParseObject(ByVal fileName As String, ByVal reporter As ErrorReporter) As Object
        Dim text As String
        Try
            text = File.ReadAllText(fileName)
        Catch ex As IOException
            reporter.ReportError(fileName, 0, 0, ex.Message)
            Return Nothing
        Catch ex As UnauthorizedAccessException
            reporter.ReportError(fileName, 0, 0, ex.Message)
            Return Nothing
        End Try
        Return Parser.Run(fileName, text, reporter, Nothing, True)
    End Function

    ''' <summary>
    ''' Parses the text of reader as the grammar rule named definition (a syntax class name);
    ''' reportErrors False keeps syntax errors quiet.
    ''' </summary>
    Public Function ParseDefinition(ByVal fileName As String, ByVal reader As StreamReader, ByVal reporter As ErrorReporter, ByVal definition As String, ByVal reportErrors As Boolean) As Object
        Return Parser.Run(fileName, reader.ReadToEnd(), reporter, definition, reportErrors)
    End Function
End Class

''' <summary>
''' The base of the generated parsers. LoadParser and LoadLexer read the grammar from the parser
''' class; the overridables are what the generated code supplies: the actions, the bindings of
''' each production and the token tables.
''' </summary>
Public MustInherit Class ParserBase
    Inherits LexerParser

    Protected Sub New()
    End Sub

    ''' <summary>
    ''' Reads the grammar of parserType and builds its parse tables. The numbering is checked
    ''' against the parser's own bindings when the first parser is made.
    ''' </summary>
    Public Shared Function LoadParser(ByVal parserType As Type, ByVal options As Object) As ParserFactory
        Return New ParserFactory(LanguageGrammar.Get(parserType))
    End Function

    ''' <summary>The lexer of parserType's tokens (one per parser class).</summary>
    Public Shared Function LoadLexer(ByVal parserType As Type) As ILexer
        Dim grammar As LanguageGrammar = LanguageGrammar.Get(parserType)
        SyncLock grammar
            If grammar.Lexer Is Nothing Then grammar.Lexer = New Lexer(grammar)
            Return grammar.Lexer
        End SyncLock
    End Function

    ''' <summary>
    ''' Gives a syntax tree value the file and the span of the symbols reduced (and marks it as an
    ''' error when the production recovered from one); returns the value.
    ''' </summary>
    Protected Function SetSourceInfo(ByVal symbolCount As Integer, ByVal stack As IStackState, ByVal value As Object) As Object
        Dim node As IAst = TryCast(value, IAst)
        Dim state As ReductionState = TryCast(stack, ReductionState)
        If node IsNot Nothing AndAlso state IsNot Nothing Then state.SetSourceInfo(node)
        Return value
    End Function

    ''' <summary>The value of a production without an action: its bound term, or its only term.</summary>
    Protected Function ExecDefault(ByVal productionId As Integer, ByVal stack As IStackState, ByVal bindings As String()) As Object
        Dim state As ReductionState = TryCast(stack, ReductionState)
        Dim count As Integer = If(state Is Nothing, If(bindings Is Nothing, 0, bindings.Length), state.Count)
        If bindings IsNot Nothing Then
            For i As Integer = 0 To Math.Min(bindings.Length, count) - 1
                If bindings(i) IsNot Nothing Then Return stack.Peek(count - 1 - i)
            Next
        End If
        If count = 0 Then Return Nothing
        Return stack.Peek(count - 1)
    End Function

    Protected Overridable Function GetBindings(ByVal productionId As Integer) As String()
        Return Nothing
    End Function

    Protected Overridable Function ExecuteAction(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return Nothing
    End Function

    Protected Overridable Function ExecuteMatch(ByVal productionId As Integer, ByVal stack As IStackState) As Microsoft.Modeling.IEnvironment
        Return Nothing
    End Function

    Protected Overridable Function ExecutePredicate(ByVal productionId As Integer, ByVal stack As IStackState) As Boolean
        Return True
    End Function

    Protected Overridable Function GetDisambiguator() As IDisambiguate
        Return Nothing
    End Function

    Protected Overridable Function GetLexer() As ILexer
        Return Nothing
    End Function

    Protected Overridable Function GetParser() As Parser
        Return Nothing
    End Function

    Protected Overridable Function GetInterleaveName(ByVal token As ParseTokenReference) As String
        Return Nothing
    End Function

    Protected Overridable Function GetTokenInfoInternal(ByVal tokenTag As Integer) As Object()
        Return Nothing
    End Function

    Protected Overridable Function GetTermInfoInternal(ByVal termId As Integer) As Object()
        Return Nothing
    End Function

    Public Overridable ReadOnly Property TokenCount() As Integer
        Get
            Return 0
        End Get
    End Property

    Public Overridable ReadOnly Property TermCount() As Integer
        Get
            Return 0
        End Get
    End Property

    Friend Overrides Function LexerCore() As ILexer
        Return GetLexer()
    End Function

    Friend Overrides Function ParserCore() As Parser
        Return GetParser()
    End Function

    Friend Function RunAction(ByVal productionId As Integer, ByVal stack As IStackState) As Object
        Return ExecuteAction(productionId, stack)
    End Function

    Friend Function RunPredicate(ByVal productionId As Integer, ByVal stack As IStackState) As Boolean
        Return ExecutePredicate(productionId, stack)
    End Function

    Friend Function BindingsOf(ByVal productionId As Integer) As String()
        Return GetBindings(productionId)
    End Function

    Friend Function TokenInfo(ByVal tokenTag As Integer) As Object()
        Return GetTokenInfoInternal(tokenTag)
    End Function

    Friend Function Disambiguator() As IDisambiguate
        Return GetDisambiguator()
    End Function
End Class

''' <summary>
''' Makes the parsers of one parser class; all share the grammar and its tables.
''' </summary>
Public Class ParserFactory
    Private _grammar As LanguageGrammar
    Private _tables As New Dictionary(Of String, ParseTables)
    Private _checked As Boolean

    Friend Sub New(ByVal grammar As LanguageGrammar)
        _grammar = grammar
        TablesFor(Nothing)
    End Sub

    ''' <summary>A parser running owner's actions. The first one checks the numbering.</summary>
    Public Function CreateParser(ByVal owner As ParserBase) As Parser
        SyncLock _tables
            If Not _checked Then
                CheckNumbering(owner)
                _checked = True
            End If
        End SyncLock
        Return New Parser(Me, owner)
    End Function

    Friend ReadOnly Property Grammar() As LanguageGrammar
        Get
            Return _grammar
        End Get
    End Property

    ''' <summary>The tables for a start rule (Nothing: the parser's own), or Nothing for an unknown rule.</summary>
    Friend Function TablesFor(ByVal rule As String) As ParseTables
        SyncLock _tables
            Dim key As String = If(rule, "")
            Dim t As ParseTables = Nothing
            If _tables.TryGetValue(key, t) Then Return t
            Dim start As GrammarSymbol = If(rule Is Nothing, _grammar.Start, _grammar.FindRule(rule))
            If start Is Nothing Then Return Nothing
            t = New ParseTables(_grammar, start)
            _tables.Add(key, t)
            Return t
        End SyncLock
    End Function

    ''' <summary>
    ''' Compares the numbering read from the grammar with the generated parser's: the bindings of
    ''' every production, the token and term counts and the token of every tag. Throws on the first
    ''' difference, since the actions would otherwise run for the wrong productions.
    ''' </summary>
    Private Sub CheckNumbering(ByVal owner As ParserBase)
        Dim g As LanguageGrammar = _grammar
        Dim where As String = g.ParserType.FullName & ": "
        If owner.TokenCount <> g.TokenCount Then Throw New InvalidOperationException(where & "the grammar has " & g.TokenCount & " tokens, the parser " & owner.TokenCount & ".")
        If owner.TermCount <> g.TermCount Then Throw New InvalidOperationException(where & "the grammar has " & g.TermCount & " terms, the parser " & owner.TermCount & ".")
        For Each p As GrammarProduction In g.Productions
            Dim actual As String() = owner.BindingsOf(p.Id)
            Dim ok As Boolean = actual IsNot Nothing
            If ok AndAlso p.Bindings IsNot Nothing Then
                ok = actual.Length = p.Bindings.Length
                For i As Integer = 0 To p.Bindings.Length - 1
                    If ok AndAlso actual(i) <> p.Bindings(i) Then ok = False
                Next
            ElseIf ok Then
                ' A <Production()> method: the bound names are some of its parameters.
                ok = actual.Length = p.ParameterNames.Length
                For i As Integer = 0 To actual.Length - 1
                    If ok AndAlso actual(i) IsNot Nothing AndAlso actual(i) <> p.ParameterNames(i) Then ok = False
                Next
            End If
            If Not ok Then
                Throw New InvalidOperationException(where & "production " & p.Id & " (" & p.Source & ": " & p.ToString() & ") has bindings {" & _
                    If(actual Is Nothing, "none", String.Join(", ", Array.ConvertAll(actual, Function(s As String) If(s, "Nothing")))) & "} in the parser.")
            End If
        Next
        For tag As Integer = 0 To g.TokenCount - 1
            Dim info As Object() = owner.TokenInfo(tag)
            If info Is Nothing Then Continue For
            Dim name As String = Nothing
            For Each a As Object In info
                If TypeOf a Is Microsoft.Modeling.Grammars.TokenAttribute Then name = DirectCast(a, Microsoft.Modeling.Grammars.TokenAttribute).Name
            Next
            Dim known As Boolean = name Is Nothing
            For Each t As Type In g.Symbols(tag).TokenTypes
                Dim a As Microsoft.Modeling.Grammars.TokenAttribute = DirectCast(Attribute.GetCustomAttribute(t, GetType(Microsoft.Modeling.Grammars.TokenAttribute), False), Microsoft.Modeling.Grammars.TokenAttribute)
                If a.Name = name Then known = True
            Next
            If Not known Then
                Throw New InvalidOperationException(where & "token tag " & tag & " is " & g.Symbols(tag).Name & " in the grammar, " & name & " in the parser.")
            End If
        Next
    End Sub
End Class

''' <summary>
''' The values of one reduction, as the actions see them, with the source span of each symbol.
''' </summary>
Friend NotInheritable Class ReductionState
    Implements IStackState

    Private _run As ParseRun
    Private _production As GrammarProduction
    Private _values As Object()
    Private _children As ForestNode()

    Public Sub New(ByVal run As ParseRun, ByVal production As GrammarProduction, ByVal values As Object(), ByVal children As ForestNode())
        _run = run
        _production = production
        _values = values
        _children = children
    End Sub

    Public Function Peek(ByVal depth As Integer) As Object Implements IStackState.Peek
        Return _values(_values.Length - 1 - depth)
    End Function

    Public ReadOnly Property Count() As Integer
        Get
            Return _values.Length
        End Get
    End Property

    ''' <summary>Sets the node's file and span (from the first to the last token reduced).</summary>
    Public Sub SetSourceInfo(ByVal node As IAst)
        Dim first As Integer = -1, last As Integer = -1
        For Each c As ForestNode In _children
            If c.Start < 0 OrElse c.End <= c.Start Then Continue For
            If first < 0 Then first = c.Start
            last = c.End - 1
        Next
        If _production.HasError Then node.IsError = True
        If first < 0 Then Return
        Dim a As ParseTokenReference = _run.Tokens(first), b As ParseTokenReference = _run.Tokens(last)
        node.FileName = _run.FileName
        node.StartLine = a.StartLine
        node.StartColumn = a.StartColumn
        node.EndLine = b.EndLine
        node.EndColumn = b.EndColumn
    End Sub
End Class

End Namespace
