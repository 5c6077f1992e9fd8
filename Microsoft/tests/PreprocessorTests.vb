' Runs the preprocessor over small C# sources and compares its output line by line. Directive
' lines and lines in inactive blocks come out empty, so the number of lines stays the same. The
' two-argument Run returns the output split on line feeds. The one-argument form also asserts that
' nothing was reported.
Imports System.IO
Imports Microsoft.Languages.CSharp
Imports Microsoft.Modeling.Languages
Imports Microsoft.Modeling.Languages.Namespaces
Imports Microsoft.Modeling.Preprocessor
Imports Xunit

''' <summary>
''' The preprocessor run on small sources with the real preprocessor parser: what it passes on,
''' line by line, and what it reports.
''' </summary>
Public Class PreprocessorTests

    Private Shared Function Run(ByVal source As String, ByVal reporter As ErrorReporter) As String()
        Dim reader As New Preprocessor("t.cs", New CSharpPreprocessorParser, New StringReader(source), Nothing, reporter)
        ' Splitting on line feeds means a source ending in a line feed yields a last empty
        ' element, and the expected arrays include it.
        Return reader.ReadToEnd().Split(ChrW(10))
    End Function

    Private Shared Function Run(ByVal source As String) As String()
        Dim messages As New StringWriter()
        Dim lines As String() = Run(source, New ErrorReporter(messages))
        Assert.Equal("", messages.ToString())
        Return lines
    End Function

    <Fact>
    Public Sub FalseIfBlockIsSkippedAndBlanked()
        ' Seven lines plus a final line feed give eight elements. #if X, its body b, #else and
        ' #endif come out blank, and else is kept because X is not defined.
        Assert.Equal(New String() {"a", "", "", "", "else", "", "c", ""}, _
            Run("a" & vbLf & "#if X" & vbLf & "b" & vbLf & "#else" & vbLf & "else" & vbLf & "#endif" & vbLf & "c" & vbLf))
        Assert.Equal(New String() {"", "a", "", ""}, Run("#pragma warning disable 168" & vbLf & "a" & vbLf & "  #line 200 ""x.cs""" & vbLf))
        ' A # line inside a delimited comment or a verbatim string is text; a "/*" in a string or after // starts nothing.
        Assert.Equal(New String() {"/* x", "#if N", "*/ v = @""", "#endif", """; c = '""'; t = ""/*""; // /*", "", "", ""}, _
            Run("/* x" & vbLf & "#if N" & vbLf & "*/ v = @""" & vbLf & "#endif" & vbLf & """; c = '""'; t = ""/*""; // /*" & vbLf & "#if N" & vbLf & "gone" & vbLf & "#endif"))
    End Sub

    <Theory>
    <InlineData("", 5)>
    <InlineData("#define A" & vbLf & "#define B", 1)>
    <InlineData("#define A", 1)>
    <InlineData("#define B", 3)>
    <InlineData("#define B" & vbLf & "#define A", 1)>
    Public Sub ElifElseChainPicksTheRightBranch(ByVal defines As String, ByVal taken As Integer)
        Dim lines As String() = Run(defines & vbLf & _
            "#if A" & vbLf & "one" & vbLf & _
            "#elif (B && !A) || false" & vbLf & "two" & vbLf & _
            "#else" & vbLf & "three" & vbLf & "#endif" & vbLf)
        ' first counts the define lines. Split gives one element even for an empty string, so the
        ' #if A line always sits at index first.
        Dim first As Integer = defines.Split(ChrW(10)).Length
        Dim active As New List(Of Integer)
        For i As Integer = first To lines.Length - 1
            If lines(i) <> "" Then active.Add(i - first)
        Next
        ' Relative to #if A, one, two and three sit at 1, 3 and 5, and exactly one of them may be
        ' non-blank. With only B defined, A is false and (B && !A) || false is true, so taken is
        ' 3.
        Assert.Equal(New Integer() {taken}, active.ToArray())
    End Sub

    ''' <summary>|| binds looser than &amp;&amp;, and &amp;&amp; looser than ==.</summary>
    <Fact>
    Public Sub OperatorsBindAsInCSharp()
        ' true || (false && false) is true, so a is kept. false && (false == false) is false, so b
        ' is blank. With || binding tighter, the first condition would be (true || false) &&
        ' false, which is false.
        Assert.Equal(New String() {"", "a", "", "", "", ""}, _
            Run("#if true || false && false" & vbLf & "a" & vbLf & "#endif" & vbLf & "#if false && false == false" & vbLf & "b" & vbLf & "#endif"))
    End Sub

    <Fact>
    Public Sub NestedIfInsideSkippedBlockStaysSkipped()
        ' The inner #if true does not revive its lines: everything inside the outer false block, y
        ' included, comes out blank.
        Assert.Equal(New String() {"", "", "", "", "", "", "after"}, _
            Run("#if false" & vbLf & "#if true" & vbLf & "x" & vbLf & "#endif" & vbLf & "y" & vbLf & "#endif" & vbLf & "after"))
    End Sub

    <Fact>
    Public Sub UndefTakesASymbolBack()
        ' After #undef A, #if A is false and kept is blanked. The #else branch is empty, and gone
        ' lies outside the block, so it passes.
        Assert.Equal(New String() {"", "", "", "", "", "", "gone", ""}, _
            Run("#define A" & vbLf & "#undef A" & vbLf & "#if A" & vbLf & "kept" & vbLf & "#else" & vbLf & "#endif" & vbLf & "gone" & vbLf))
    End Sub

    ''' <summary>
    ''' Through the C# parser: the bad code under a false #if is not reported, the syntax error
    ''' after it is, at its line and column in the file.
    ''' </summary>
    <Fact>
    Public Sub SyntaxErrorAfterASkippedBlockKeepsItsLine()
        Dim messages As New StringWriter()
        Dim reporter As New ErrorReporter(messages)
        Dim source As String = "class A {" & vbLf & "#if NOTDEFINED" & vbLf & "  int = = ;" & vbLf & "#endif" & vbLf & "  int x = ;" & vbLf & "}"
        Dim parser As LexerParser = New CCSharp20Parser()
        ' The preprocessor is the reader the C# parser consumes, and both share one reporter, so
        ' ErrorCount covers messages from both.
        parser.Parse(Of CompilationUnit)("t.cs", New Preprocessor("t.cs", New CSharpPreprocessorParser, New StringReader(source), Nothing, reporter), reporter)
        Assert.Equal(1, reporter.ErrorCount)
        Assert.StartsWith("t.cs(5,11): error: ", messages.ToString())
    End Sub

    <Fact>
    Public Sub ErrorAndUnbalancedEndifAreReportedWithTheirLines()
        Dim messages As New StringWriter()
        Dim reporter As New ErrorReporter(messages)
        Run("class C {}" & vbLf & "  #error stop here" & vbLf & "#warning careful" & vbLf & "#endif" & vbLf & "#if A" & vbLf, reporter)
        Dim lines As String() = messages.ToString().Split(New String() {Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal(4, lines.Length)
        Assert.Equal("t.cs(2,3): error: #error: stop here", lines(0))
        Assert.StartsWith("t.cs(3,1): warning:", lines(1))
        Assert.StartsWith("t.cs(4,1): error:", lines(2))
        Assert.StartsWith("t.cs(5,1): error:", lines(3))
        ' The warning is printed but not counted, which leaves three errors.
        Assert.Equal(3, reporter.ErrorCount)
    End Sub
End Class
