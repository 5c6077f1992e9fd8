' Runs qc's command-line front end with different options and checks what it prints and returns.
' Each test instance creates its own uniquely named relative directory, writes inputs into it with
' WriteFile and passes the paths to Qc.Run. Run returns the exit code, the captured standard
' output (token listings, printed trees, timings) and the captured standard error (usage text and
' diagnostics). Some tests run the same inputs under two option sets and require identical output.
Imports System.IO
Imports Microsoft.Languages.CSharp
Imports Microsoft.Modeling.Languages
Imports Xunit

''' <summary>
''' The jobs of qc's front end, run as the program runs them: CCSharpCompiler.Execute with the
''' console captured.
''' </summary>
Public Class DriverTests
    ' Relative: qc takes an argument that starts with "/" for an option, as on Windows.
    Private ReadOnly _dir As String = "qc-driver-" & Guid.NewGuid().ToString("N")

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets a fresh directory and files
    ''' with the same name in different tests do not collide.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(_dir)
    End Sub

    ''' <summary>
    ''' Returns the path relative to the current directory, which is the form passed to qc.
    ''' </summary>
    Private Function WriteFile(ByVal name As String, ByVal text As String) As String
        Dim fileName As String = Path.Combine(_dir, name)
        File.WriteAllText(fileName, text)
        Return fileName
    End Function

    <Fact>
    Public Sub NoArgumentsOrAnUnknownOptionPrintTheUsage()
        ' Covers both an empty command line and an unrecognised option followed by a file.
        For Each args As String() In {New String() {}, New String() {"-nosuchoption", "a.cs"}}
            Dim r = Run(args)
            ' Both cases exit with -1 and print usage text to standard error.
            Assert.Equal(-1, r.Item1)
            Assert.Contains("usage: qc", r.Item3)
        Next
    End Sub

    <Fact>
    Public Sub LexOnlyPrintsTheTokens()
        ' -lexonly writes each token to standard output with its kind and text, and at least the
        ' identifier line carries its position.
        Dim r = Run("-lexonly", WriteFile("a.cs", "class A { int x; }"))
        Assert.Equal(0, r.Item1)
        Assert.Contains("ClassKeyword class", r.Item2)
        Assert.Contains("(1,15) Identifier x", r.Item2)
    End Sub

    <Fact>
    Public Sub ParseOnlyReportsSyntaxErrorsWithTheirPosition()
        Dim good As String = WriteFile("good.cs", "class A { void M() { int y = 1; } }")
        Dim bad As String = WriteFile("bad.cs", "class B {" & vbLf & "  void M() { int y = ; } }")
        Dim r = Run("-parseonly", good, bad)
        Assert.Equal(0, r.Item1)
        Assert.Contains("bad.cs(2,22): error:", r.Item3)
        Assert.DoesNotContain("good.cs", r.Item3)
        ' Without -parseonly the syntax error fails the run.
        Assert.Equal(-1, Run(bad).Item1)
    End Sub

    <Fact>
    Public Sub SeeTreePrintsTheTreeAndItsClone()
        Dim file As String = WriteFile("t.cs", "class A { int x = 1 + 2; void M(int y) { switch (y) { case 1: default: break; } } }")
        ' The source includes "case 1: default:", two labels on one section, so the printed tree
        ' shows an expression label and a default label.
        Dim tree As String = Run("-seetree", file).Item2
        Assert.Contains("ClassDeclaration", tree)
        Assert.Contains("Operator: Plus", tree)
        ' The default label prints as Nothing at index 1 after the literal at index 0. (.|\n)*
        ' lets the match span lines.
        Assert.Matches("Labels:\s+\[0\]:\s+Literal(.|\n)*\[1\]: Nothing", tree)
        ' Printing the cloned tree must give exactly the text of the original tree.
        Assert.Equal(tree, Run("-seetree", "-cloneast", file).Item2)
    End Sub

    <Fact>
    Public Sub ParseDefPrintsTheTreeOfTheNamedRule()
        ' -parsedef:NAME parses the file as that grammar rule instead of a compilation unit. In "a
        ' + b * c" the multiplication must nest under the addition.
        Dim expr As String = Run("-parsedef:Expression", WriteFile("e.txt", "a + b * c")).Item2
        Assert.Matches("BinaryExpression(.|\n)*Plus(.|\n)*BinaryExpression(.|\n)*Multiply", expr)
        Assert.Contains("ReturnStatement", Run("-parsedef:Statement", WriteFile("s.txt", "return x;")).Item2)
        ' Several files on several threads still take the definition's path.
        Assert.Contains("BreakStatement", Run("-threads:2", "-parsedef:Statement", WriteFile("s.txt", "return x;"), WriteFile("b.txt", "break;")).Item2)
    End Sub

    <Fact>
    Public Sub ThreadsParseLikeOneThread()
        Dim files As New List(Of String)
        ' Twelve files, C1 to C12, give the threaded run several units to share out.
        For i As Integer = 1 To 12
            files.Add(WriteFile("m" & i & ".cs", "class C" & i & " { void M() { int y = " & i & "; } }"))
        Next
        Dim args As New List(Of String)(files)
        args.Insert(0, "-seetree")
        Dim one As String = Run(args.ToArray()).Item2
        ' The same file list with -threads:4 must print exactly what one thread printed, so the
        ' output order follows the command line.
        args.Insert(0, "-threads:4")
        Assert.Equal(one, Run(args.ToArray()).Item2)
        Assert.Contains("C12", one)
    End Sub

    <Fact>
    Public Sub TimerAndOptionFile()
        Dim file As String = WriteFile("a.cs", "class A { }")
        ' The option file holds options and file names over two lines, so options are read across
        ' line breaks.
        Dim options As String = WriteFile("opts.txt", "-timer" & vbLf & "-parseonly " & file)
        Dim r = Run("-optionfile:" & options)
        Assert.Equal(0, r.Item1)
        ' -timer writes a section named Parse with its time in milliseconds to standard output.
        Assert.Matches("Parse: \d+ ms", r.Item2)
        ' A file that fails to parse leaves its Parse section, so the next file's is not nested in it.
        Dim individual As String = Run("-timer", "-individual", WriteFile("bad.cs", "}}}"), file).Item2
        ' The leading space matters: only an indented "Parse:" entry fails the assertion, and a
        ' line starting with "Parse:" still passes.
        Assert.DoesNotContain(" Parse:", individual)
    End Sub

    <Fact>
    Public Sub CSharp30ParsesQueries()
        Dim file As String = WriteFile("q.cs", "class P { void M(int[] xs) { var q = from x in xs where x > 1 select x; } }")
        ' With -3.0 the query parses into a QueryExpression. Without it, the 2.0 parser reads
        ' "from" as a name and fails at x, column 43, the first token after it.
        Assert.Contains("QueryExpression", Run("-3.0", "-seetree", file).Item2)
        ' The 2.0 parser knows no query expressions.
        Assert.Contains("q.cs(1,43): error:", Run("-parseonly", file).Item3)
    End Sub

    <Fact>
    Public Sub SourcesArePreprocessed()
        ' X is defined, so only "class A { }" survives preprocessing. The unbalanced "class B {"
        ' sits in the skipped branch.
        Dim file As String = WriteFile("p.cs", "#define X" & vbLf & "#if X" & vbLf & "class A { }" & vbLf & "#else" & vbLf & "class B {" & vbLf & "#endif" & vbLf)
        Dim r = Run("-seetree", file)
        ' A present and B absent show that the skipped branch never reached the parser.
        Assert.Contains("Name: A", r.Item2)
        Assert.DoesNotContain("Name: B", r.Item2)
        ' Empty standard error shows that the unclosed brace in the skipped branch caused no
        ' diagnostic.
        Assert.Equal("", r.Item3)
    End Sub
End Class
