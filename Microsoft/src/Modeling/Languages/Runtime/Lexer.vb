Imports System.Collections.Generic
Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports Microsoft.Modeling.Grammars

Namespace Modeling.Languages

''' <summary>
''' The lexer of a parser, as the parser classes hold it.
''' </summary>
Public Interface ILexer
End Interface

''' <summary>
''' The text being read and the position reached: offset, 1-based line and column.
''' </summary>
Friend NotInheritable Class SourceCursor
    Public FileName As String
    Public Text As String
    Public Offset As Integer
    Public Line As Integer = 1
    Public Column As Integer = 1

    Public Sub New(ByVal fileName As String, ByVal text As String)
        Me.FileName = fileName
        Me.Text = text
    End Sub

    Public Sub Advance(ByVal length As Integer)
        For i As Integer = Offset To Offset + length - 1
            Dim c As Char = Text(i)
            If c = ControlChars.Lf OrElse (c = ControlChars.Cr AndAlso (i + 1 >= Text.Length OrElse Text(i + 1) <> ControlChars.Lf)) Then
                Line += 1
                Column = 1
            Else
                Column += 1
            End If
        Next
        Offset += length
    End Sub
End Class

''' <summary>
''' The lexer built from a parser's token classes: one automaton over all its tokens (literals,
''' character classes, sub-tokens inlined, collections). It takes the longest match among the
''' tokens the parser accepts at that point (among all tokens when no parser drives it); on equal
''' length a Final or Keyword token beats a None token such as Identifier. Interleave tokens
''' (Whitespace, Comment) are skipped where the grammar allows them.
''' </summary>
Public Class Lexer
    Implements ILexer

    Private Const BF As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic
    Private Shared ReadOnly ProductionName As New Regex("^__Production(\d+)$")

    Private _grammar As LanguageGrammar
    ' The automaton: NFA states with character edges, class edges and empty edges.
    Private _edgeChar As New List(Of Char)
    Private _edgeClass As New List(Of LiteralAttribute)
    Private _edgeTo As New List(Of Integer)
    Private _out As New List(Of List(Of Integer))
    Private _empty As New List(Of List(Of Integer))
    Private _acceptTag As New List(Of Integer)
    Private _dfa As New Dictionary(Of String, DfaState)
    Private _start As DfaState
    Private _dead As New DfaState()

    Private NotInheritable Class DfaState
        Public States As Integer()
        ''' <summary>The tokens matched here, best first: keyword tokens, then by tag.</summary>
        Public Tags As Integer()
        Public Ascii(127) As DfaState
        Public Other As New Dictionary(Of Char, DfaState)
    End Class

    Friend Sub New(ByVal grammar As LanguageGrammar)
        _grammar = grammar
        Dim starts As New List(Of Integer)
        For tag As Integer = 0 To grammar.TokenCount - 1
            Dim fragment As Integer() = BuildToken(grammar.Symbols(tag).Type, 0)
            _acceptTag(fragment(1)) = tag
            starts.Add(fragment(0))
        Next
        _start = StateOf(Closure(starts))
    End Sub

    Friend ReadOnly Property Grammar() As LanguageGrammar
        Get
            Return _grammar
        End Get
    End Property

    Private Function NewState() As Integer
        _out.Add(New List(Of Integer))
        _empty.Add(New List(Of Integer))
        _acceptTag.Add(-1)
        Return _out.Count - 1
    End Function

    Private Sub AddEdge(ByVal source As Integer, ByVal target As Integer, ByVal c As Char, ByVal cls As LiteralAttribute)
        _out(source).Add(_edgeTo.Count)
        _edgeTo.Add(target)
        _edgeChar.Add(c)
        _edgeClass.Add(cls)
    End Sub

    ''' <summary>A token class as an NFA fragment {start, end}: its productions are alternatives.</summary>
    Private Function BuildToken(ByVal t As Type, ByVal depth As Integer) As Integer()
        If depth > 50 Then Throw New InvalidOperationException("The token " & t.FullName & " refers to itself.")
        Dim s As Integer = NewState(), e As Integer = NewState()
        Dim found As New SortedList(Of Integer, Type)
        For Each nested As Type In t.GetNestedTypes(BF)
            Dim m As Match = ProductionName.Match(nested.Name)
            If m.Success Then found.Add(Integer.Parse(m.Groups(1).Value), nested)
        Next
        For Each p As Type In found.Values
            Dim fields As New List(Of FieldInfo)
            For Each f As FieldInfo In p.GetFields(BF Or BindingFlags.Static Or BindingFlags.DeclaredOnly)
                If f.IsDefined(GetType(TermAttribute), False) Then fields.Add(f)
            Next
            fields.Sort(Function(a As FieldInfo, b As FieldInfo) IndexOf(a).CompareTo(IndexOf(b)))
            Dim current As Integer = NewState()
            _empty(s).Add(current)
            For Each f As FieldInfo In fields
                Dim part As Integer() = BuildTerm(f.FieldType, depth + 1)
                _empty(current).Add(part(0))
                current = part(1)
            Next
            _empty(current).Add(e)
        Next
        Return New Integer() {s, e}
    End Function

    Private Shared Function IndexOf(ByVal f As FieldInfo) As Integer
        Return DirectCast(f.GetCustomAttributes(GetType(TermAttribute), False)(0), TermAttribute).Index
    End Function

    Private Function BuildTerm(ByVal t As Type, ByVal depth As Integer) As Integer()
        If t.IsGenericType AndAlso t.GetGenericTypeDefinition() Is GetType(ICollection(Of ,,)) Then
            Dim args As Type() = t.GetGenericArguments()
            Dim inner As Integer() = BuildTerm(args(2), depth)
            Dim s As Integer = NewState(), e As Integer = NewState()
            _empty(s).Add(inner(0))
            _empty(inner(1)).Add(e)
            If args(0) Is GetType(lit0) Then _empty(s).Add(e)
            If args(1) Is GetType(Unbounded) Then _empty(inner(1)).Add(inner(0))
            Return New Integer() {s, e}
        End If
        Dim literal As LiteralAttribute = DirectCast(Attribute.GetCustomAttribute(t, GetType(LiteralAttribute), False), LiteralAttribute)
        If literal IsNot Nothing Then
            Dim s As Integer = NewState()
            Dim current As Integer = s
            If literal.Text IsNot Nothing Then
                For Each c As Char In literal.Text
                    Dim [next] As Integer = NewState()
                    AddEdge(current, [next], c, Nothing)
                    current = [next]
                Next
            Else
                Dim [next] As Integer = NewState()
                AddEdge(current, [next], Nothing, literal)
                current = [next]
            End If
            Return New Integer() {s, current}
        End If
        If t.IsDefined(GetType(TokenAttribute), False) Then Return BuildToken(t, depth)
        Throw New InvalidOperationException("The token term " & t.FullName & " is neither a literal nor a token.")
    End Function

    Private Function Closure(ByVal states As IEnumerable(Of Integer)) As Integer()
        Dim seen As New HashSet(Of Integer)
        Dim work As New Stack(Of Integer)
        For Each s As Integer In states
            If seen.Add(s) Then work.Push(s)
        Next
        While work.Count > 0
            For Each t As Integer In _empty(work.Pop())
                If seen.Add(t) Then work.Push(t)
            Next
        End While
        Dim result As New List(Of Integer)(seen)
        result.Sort()
        Return result.ToArray()
    End Function

    Private Function StateOf(ByVal states As Integer()) As DfaState
        If states.Length = 0 Then Return _dead
        Dim key As String = String.Join(",", Array.ConvertAll(states, Function(i As Integer) i.ToString()))
        Dim d As DfaState = Nothing
        If _dfa.TryGetValue(key, d) Then Return d
        d = New DfaState()
        d.States = states
        Dim tags As New List(Of Integer)
        For Each s As Integer In states
            If _acceptTag(s) >= 0 Then tags.Add(_acceptTag(s))
        Next
        tags.Sort(Function(a As Integer, b As Integer)
                      Dim ka As Boolean = _grammar.Symbols(a).Modifiers <> TokenModifiers.None
                      Dim kb As Boolean = _grammar.Symbols(b).Modifiers <> TokenModifiers.None
                      If ka <> kb Then Return If(ka, -1, 1)
                      Return a.CompareTo(b)
                  End Function)
        d.Tags = tags.ToArray()
        _dfa.Add(key, d)
        Return d
    End Function

    ''' <summary>The automaton's move on a character, computed once (the lexer is shared by threads).</summary>
    Private Function Move(ByVal d As DfaState, ByVal c As Char) As DfaState
        Dim code As Integer = AscW(c)
        If code < 128 Then
            Dim known As DfaState = d.Ascii(code)
            If known IsNot Nothing Then Return known
        End If
        SyncLock _dfa
            Dim result As DfaState = Nothing
            If code < 128 Then
                result = d.Ascii(code)
            ElseIf d.Other.TryGetValue(c, result) Then
                Return result
            End If
            If result IsNot Nothing Then Return result
            Dim targets As New List(Of Integer)
            For Each s As Integer In d.States
                For Each edge As Integer In _out(s)
                    Dim cls As LiteralAttribute = _edgeClass(edge)
                    If If(cls Is Nothing, _edgeChar(edge) = c, cls.Matches(c)) Then targets.Add(_edgeTo(edge))
                Next
            Next
            result = StateOf(Closure(targets))
            If code < 128 Then d.Ascii(code) = result Else d.Other.Add(c, result)
            Return result
        End SyncLock
    End Function

    ''' <summary>
    ''' Reads the next token at the cursor and moves past it. acceptable (by tag) limits the tokens
    ''' taken, Nothing allows all; interleave tokens are skipped when allowed, or returned when
    ''' keepInterleave is set. Among the acceptable matches, longest first and keywords before other
    ''' tokens of the same length, the first that viable (when given: whether the parser can shift a
    ''' sequence of tags) approves is taken, or else the first. A keyword that a name of the same text
    ''' could replace is kept only when the token after it can follow it and not the name (so "from"
    ''' starts a query in "from x in" but is a name in "from;"). At the end of the text the
    ''' end-of-file token (tag TokenCount) comes back. A character no token matches is reported and
    ''' skipped.
    ''' </summary>
    Friend Function NextToken(ByVal cursor As SourceCursor, ByVal acceptable As Boolean(), ByVal allowInterleave As Boolean, ByVal keepInterleave As Boolean, ByVal viable As Func(Of Integer(), Boolean), ByVal reporter As ErrorReporter) As ParseTokenReference
        Dim ends As New List(Of Integer), states As New List(Of DfaState)
        Do
            If cursor.Offset >= cursor.Text.Length Then
                Return New ParseTokenReference(_grammar.TokenCount, "", cursor.FileName, cursor.Line, cursor.Column, cursor.Line, cursor.Column)
            End If
            ends.Clear()
            states.Clear()
            Dim d As DfaState = _start
            Dim i As Integer = cursor.Offset
            While i < cursor.Text.Length
                d = Move(d, cursor.Text(i))
                If d Is _dead Then Exit While
                i += 1
                If d.Tags.Length = 0 Then Continue While
                ends.Add(i - cursor.Offset)
                states.Add(d)
            End While
            If ends.Count = 0 Then
                If reporter IsNot Nothing Then
                    reporter.ReportError(cursor.FileName, cursor.Line, cursor.Column, "unexpected character '" & cursor.Text(cursor.Offset) & "'")
                End If
                cursor.Advance(1)
                Continue Do
            End If
            ' The acceptable matches in order; with none, the longest match of any token (the
            ' parser reports it).
            Dim candidates As New List(Of Integer())
            For k As Integer = ends.Count - 1 To 0 Step -1
                For Each tag As Integer In states(k).Tags
                    If If(tag < _grammar.InterleaveCount, allowInterleave OrElse acceptable Is Nothing, acceptable Is Nothing OrElse acceptable(tag)) Then candidates.Add(New Integer() {ends(k), tag})
                Next
            Next
            If candidates.Count = 0 Then candidates.Add(New Integer() {ends(ends.Count - 1), states(states.Count - 1).Tags(0)})
            Dim best As Integer() = candidates(0)
            If viable IsNot Nothing AndAlso candidates.Count > 1 Then
                For Each c As Integer() In candidates
                    If c(1) < _grammar.InterleaveCount OrElse viable(New Integer() {c(1)}) Then
                        best = c
                        Exit For
                    End If
                Next
                If _grammar.Symbols(best(1)).Modifiers <> TokenModifiers.None Then
                    For Each c As Integer() In candidates
                        If c(0) <> best(0) OrElse c(1) < _grammar.InterleaveCount OrElse _grammar.Symbols(c(1)).Modifiers <> TokenModifiers.None OrElse Not viable(New Integer() {c(1)}) Then Continue For
                        Dim following As List(Of Integer) = FollowingTags(cursor.Text, cursor.Offset + best(0))
                        If Not following.Exists(Function(t As Integer) viable(New Integer() {best(1), t})) AndAlso following.Exists(Function(t As Integer) viable(New Integer() {c(1), t})) Then best = c
                        Exit For
                    Next
                End If
            End If
            Dim bestLength As Integer = best(0), bestTag As Integer = best(1)
            Dim line As Integer = cursor.Line, column As Integer = cursor.Column
            Dim text As String = cursor.Text.Substring(cursor.Offset, bestLength)
            cursor.Advance(bestLength)
            If bestTag < _grammar.InterleaveCount AndAlso Not keepInterleave Then Continue Do
            Return New ParseTokenReference(bestTag, text, cursor.FileName, line, column, cursor.Line, cursor.Column)
        Loop
    End Function

    ''' <summary>
    ''' The tags of the token that starts at offset after any interleave tokens: those of every
    ''' match there (the end-of-file tag at the end of the text).
    ''' </summary>
    Private Function FollowingTags(ByVal text As String, ByVal offset As Integer) As List(Of Integer)
        Dim tags As New List(Of Integer)
        While offset < text.Length
            Dim d As DfaState = _start, i As Integer = offset, longest As DfaState = Nothing, length As Integer
            tags.Clear()
            While i < text.Length
                d = Move(d, text(i))
                If d Is _dead Then Exit While
                i += 1
                If d.Tags.Length = 0 Then Continue While
                longest = d
                length = i - offset
                tags.AddRange(d.Tags)
            End While
            If longest Is Nothing OrElse longest.Tags(0) >= _grammar.InterleaveCount Then Return tags
            offset += length
        End While
        tags.Add(_grammar.TokenCount)
        Return tags
    End Function

    ''' <summary>The name of a token tag, as its class's Token attribute gives it.</summary>
    Friend Function TokenName(ByVal tag As Integer) As String
        If tag >= _grammar.TokenCount Then Return "end of file"
        Return _grammar.Symbols(tag).Name
    End Function
End Class

''' <summary>
''' Prints the tokens of a file as the lexer alone reads them, one per line.
''' </summary>
Public Class TokenReader
    ''' <summary>
    ''' Writes "(line,column) Name text" for each token of the file, over all the lexer's tokens;
    ''' interleave tokens (whitespace, comments) are printed too when showInterleave is set.
    ''' </summary>
    Public Shared Sub PrintTokens(ByVal writer As TextWriter, ByVal lexer As Lexer, ByVal fileName As String, ByVal reporter As ErrorReporter, ByVal showInterleave As Boolean)
        Dim text As String
        Try
            text = File.ReadAllText(fileName)
        Catch ex As IOException
            reporter.ReportError(fileName, 0, 0, ex.Message)
            Return
        Catch ex As UnauthorizedAccessException
            reporter.ReportError(fileName, 0, 0, ex.Message)
            Return
        End Try
        Dim cursor As New SourceCursor(fileName, text)
        Do
            Dim token As ParseTokenReference = lexer.NextToken(cursor, Nothing, True, showInterleave, Nothing, reporter)
            If token.Tag >= lexer.Grammar.TokenCount Then Exit Do
            Dim shown As String = token.GetTextString().Replace(vbCr, "\r").Replace(vbLf, "\n").Replace(vbTab, "\t")
            writer.WriteLine("(" & token.StartLine & "," & token.StartColumn & ") " & lexer.TokenName(token.Tag) & " " & shown)
        Loop
    End Sub
End Class

End Namespace
