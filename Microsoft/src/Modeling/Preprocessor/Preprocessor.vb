Imports System.Collections.Generic
Imports System.IO
Imports System.Text
Imports Microsoft.Modeling.Languages

Namespace Modeling.Preprocessor

''' <summary>
''' The source as the C# parser must see it: each line whose first non-blank character is # is a
''' directive, parsed with the preprocessor parser; #define/#undef keep the defined symbols;
''' #if/#elif/#else/#endif choose the active lines. Directive lines and skipped lines are passed on
''' empty (their line ends kept), so every line and column stays that of the file. A line that
''' starts inside a delimited comment or a verbatim string is no directive. The whole
''' source is read, and its directives reported, when the reader is made.
''' </summary>
Public Class Preprocessor
    Inherits TextReader

    ''' <summary>One #if ... #endif being read.</summary>
    Private Class Conditional
        ''' <summary>The line of the #if.</summary>
        Public Line As Integer
        ''' <summary>Whether the text around the #if is active.</summary>
        Public OuterActive As Boolean
        ''' <summary>Whether a branch has been taken already.</summary>
        Public Taken As Boolean
        Public SeenElse As Boolean
        Public Active As Boolean
    End Class

    Private Shared ReadOnly Blanks As Char() = BlankCharacters.ToCharArray()
    Private Shared ReadOnly LineEnds As Char() = NewLineCharacters.ToCharArray()

    Private _fileName As String
    Private _parser As LexerParser
    Private _reporter As ErrorReporter
    Private _symbols As HashSet(Of String)
    Private _conditionals As New Stack(Of Conditional)
    Private _output As StringReader
    ''' <summary>Where the next line starts: inside a delimited comment ("*"c), a verbatim string ("@"c) or neither (Nothing).</summary>
    Private _inside As Char

    ''' <param name="parser">The preprocessor parser, as LexerParser: CSharpPreprocessorParser's own
    ''' Parse(fileName) hides Parse(Of T).</param>
    ''' <param name="symbols">The symbols defined before the first line (Nothing: none).</param>
    Public Sub New(ByVal fileName As String, ByVal parser As LexerParser, ByVal reader As TextReader, ByVal symbols As IEnumerable(Of String), ByVal reporter As ErrorReporter)
        _fileName = fileName
        _parser = parser
        _reporter = reporter
        _symbols = If(symbols Is Nothing, New HashSet(Of String), New HashSet(Of String)(symbols))
        Dim text As String
        Try
            text = reader.ReadToEnd()
        Finally
            reader.Dispose()
        End Try
        _output = New StringReader(Process(text))
        SyncLock _fileSymbols
            _fileSymbols(fileName) = _symbols
        End SyncLock
    End Sub

    Private Shared ReadOnly _fileSymbols As New Dictionary(Of String, HashSet(Of String))

    ''' <summary>The symbols defined in a file read last under that name (for [Conditional] methods); Nothing when none was read.</summary>
    Public Shared Function SymbolsOf(ByVal fileName As String) As HashSet(Of String)
        Dim result As HashSet(Of String) = Nothing
        SyncLock _fileSymbols
            If fileName IsNot Nothing Then _fileSymbols.TryGetValue(fileName, result)
        End SyncLock
        Return result
    End Function

    Private ReadOnly Property Active() As Boolean
        Get
            Return _conditionals.Count = 0 OrElse _conditionals.Peek().Active
        End Get
    End Property

    Private Function Process(ByVal text As String) As String
        Dim result As New StringBuilder(text.Length)
        Dim start As Integer = 0
        Dim line As Integer = 1
        While start < text.Length
            Dim lineEnd As Integer = text.IndexOfAny(LineEnds, start)
            Dim nextStart As Integer
            If lineEnd < 0 Then
                lineEnd = text.Length
                nextStart = lineEnd
            ElseIf text(lineEnd) = ChrW(13) AndAlso lineEnd + 1 < text.Length AndAlso text(lineEnd + 1) = ChrW(10) Then
                nextStart = lineEnd + 2
            Else
                nextStart = lineEnd + 1
            End If
            Dim lineText As String = text.Substring(start, lineEnd - start)
            Dim column As Integer = lineText.Length - lineText.TrimStart(Blanks).Length
            If _inside = Nothing AndAlso column < lineText.Length AndAlso lineText(column) = "#"c Then
                Directive(lineText, line, column + 1)
            ElseIf Active Then
                result.Append(lineText)
                _inside = Continues(lineText, _inside)
            End If
            result.Append(text, lineEnd, nextStart - lineEnd)
            start = nextStart
            line += 1
        End While
        For Each open As Conditional In _conditionals
            ReportError(open.Line, 1, "#endif expected for this #if")
        Next
        Return result.ToString()
    End Function

    ''' <summary>
    ''' Where the text after an active line goes on, from where the line starts: inside a delimited
    ''' comment ("*"c), a verbatim string ("@"c) or neither (Nothing). Regular strings, character
    ''' literals and // comments end with their line.
    ''' </summary>
    Private Shared Function Continues(ByVal lineText As String, ByVal inside As Char) As Char
        Dim i As Integer = 0
        While i < lineText.Length
            Dim c As Char = lineText(i)
            Dim nextC As Char = If(i + 1 < lineText.Length, lineText(i + 1), Nothing)
            If inside = "*"c Then
                If c = "*"c AndAlso nextC = "/"c Then inside = Nothing : i += 1
            ElseIf inside = "@"c Then
                If c = """"c AndAlso nextC = """"c Then
                    i += 1
                ElseIf c = """"c Then
                    inside = Nothing
                End If
            ElseIf c = "/"c AndAlso nextC = "/"c Then
                Return Nothing
            ElseIf (c = "/"c AndAlso nextC = "*"c) OrElse (c = "@"c AndAlso nextC = """"c) Then
                inside = If(c = "/"c, "*"c, "@"c)
                i += 1
            ElseIf c = """"c OrElse c = "'"c Then
                i += 1
                While i < lineText.Length AndAlso lineText(i) <> c
                    If lineText(i) = "\"c Then i += 1
                    i += 1
                End While
            End If
            i += 1
        End While
        Return inside
    End Function

    ''' <summary>Parses the directive on a line and acts on it.</summary>
    Private Sub Directive(ByVal lineText As String, ByVal line As Integer, ByVal column As Integer)
        ' #pragma and #line (not in the directive grammar) leave the text as it is: skipped
        Dim name As String = lineText.Substring(column).TrimStart(Blanks).Split(Blanks)(0)
        If name = "pragma" OrElse name = "line" Then Return
        Dim quiet As New ErrorReporter(TextWriter.Null)
        Dim d As Object = Nothing
        Try
            d = _parser.Parse(Of Object)(_fileName, New StringReader(lineText & vbLf), quiet)
        Catch ex As Exception
            d = Nothing
        End Try
        If d Is Nothing OrElse quiet.ErrorCount > 0 Then
            If Active Then ReportError(line, column, "bad preprocessor directive")
            Return
        End If
        If TypeOf d Is PreprocessorIfDirective Then
            Dim c As New Conditional()
            c.Line = line
            c.OuterActive = Active
            c.Active = c.OuterActive AndAlso DirectCast(d, PreprocessorIfDirective).Condition.Evaluate(_symbols)
            c.Taken = c.Active
            _conditionals.Push(c)
        ElseIf TypeOf d Is PreprocessorElifDirective OrElse TypeOf d Is PreprocessorElseDirective Then
            Dim isElse As Boolean = TypeOf d Is PreprocessorElseDirective
            If _conditionals.Count = 0 Then
                ReportError(line, column, If(isElse, "#else", "#elif") & " without #if")
                Return
            End If
            Dim c As Conditional = _conditionals.Peek()
            If c.SeenElse Then
                ReportError(line, column, If(isElse, "#else", "#elif") & " after #else")
                Return
            End If
            c.SeenElse = isElse
            c.Active = c.OuterActive AndAlso Not c.Taken AndAlso _
                (isElse OrElse DirectCast(d, PreprocessorElifDirective).Condition.Evaluate(_symbols))
            c.Taken = c.Taken OrElse c.Active
        ElseIf TypeOf d Is PreprocessorEndifDirective Then
            If _conditionals.Count = 0 Then
                ReportError(line, column, "#endif without #if")
            Else
                _conditionals.Pop()
            End If
        ElseIf Not Active Then
            Return
        ElseIf TypeOf d Is PreprocessorDefineDirective Then
            _symbols.Add(DirectCast(d, PreprocessorDefineDirective).Symbol)
        ElseIf TypeOf d Is PreprocessorUndefDirective Then
            _symbols.Remove(DirectCast(d, PreprocessorUndefDirective).Symbol)
        ElseIf TypeOf d Is PreprocessorWarningDirective Then
            ReportWarning(line, column, "#warning: " & DirectCast(d, PreprocessorWarningDirective).Text.Trim())
        ElseIf TypeOf d Is PreprocessorErrorDirective Then
            ReportError(line, column, "#error: " & DirectCast(d, PreprocessorErrorDirective).Text.Trim())
        End If
    End Sub

    Private Sub ReportError(ByVal line As Integer, ByVal column As Integer, ByVal message As String)
        _reporter.ReportError(_fileName, line, column, message)
    End Sub

    Private Sub ReportWarning(ByVal line As Integer, ByVal column As Integer, ByVal message As String)
        _reporter.ReportWarning(_fileName, line, column, message)
    End Sub

    Public Overrides Function Peek() As Integer
        Return _output.Peek()
    End Function

    Public Overrides Function Read() As Integer
        Return _output.Read()
    End Function

    Public Overloads Overrides Function Read(ByVal buffer() As Char, ByVal index As Integer, ByVal count As Integer) As Integer
        Return _output.Read(buffer, index, count)
    End Function

    Public Overrides Function ReadLine() As String
        Return _output.ReadLine()
    End Function

    Public Overrides Function ReadToEnd() As String
        Return _output.ReadToEnd()
    End Function
End Class

End Namespace
