' Checks the C# source printer. Regenerate parses a text, has LanguageCompiler.GenerateSource
' write the unit into a fresh temporary directory, reads back t.cs and deletes the directory.
' PrintedSourceIsAFixpoint prints twice, demands the same text, and spot-checks how some
' constructs are printed. PrecedenceSurvivesTheRoundTrip checks which parentheses the printer
' keeps, and that the given and the printed programs both produce the same output.
Imports System.IO
Imports Microsoft.Languages.CSharp
Imports Microsoft.Modeling.Languages
Imports Microsoft.Modeling.Languages.Namespaces
Imports Xunit

''' <summary>
''' Target = Source: GenerateSource prints each compilation unit as C# into a directory.
''' </summary>
Public Class SourceOutputTests

    ''' <summary>Declarations and statements of C# 2.0 (names need not resolve: it is printed untyped).</summary>
    Private Const Program20 As String =
        "using System;" & vbLf &
        "using IO = System.IO;" & vbLf &
        "[assembly: CLSCompliant(false)]" & vbLf &
        "namespace N.M {" & vbLf &
        "  public delegate T Maker<T>(int n) where T : ICloneable, new();" & vbLf &
        "  enum Color : byte { Red, Green = 2, Blue }" & vbLf &
        "  interface IShape { double Area(); string Name { get; } event EventHandler Changed; int this[int i] { get; set; } }" & vbLf &
        "  [Serializable] public abstract partial class Shape<T> : IShape where T : struct {" & vbLf &
        "    public const int Sides = 0, Max = 10;" & vbLf &
        "    protected static readonly string[] names = { ""a\tb"", @""c\d"" + '\n' };" & vbLf &
        "    private long big = 1L; float f = 2.5f; decimal m = 3m; uint u = 7u; double d = 1e3;" & vbLf &
        "    public event EventHandler Changed; event EventHandler E { add { } remove { } }" & vbLf &
        "    public abstract double Area();" & vbLf &
        "    public virtual string Name { get { return ""shape""; } private set { } }" & vbLf &
        "    int IShape.this[int i] { get { return i; } set { } }" & vbLf &
        "    protected Shape(int x) : base() { }" & vbLf &
        "    static Shape() { }" & vbLf &
        "    ~Shape() { }" & vbLf &
        "    public static Shape<T> operator +(Shape<T> a, Shape<T> b) { return a; }" & vbLf &
        "    public static explicit operator int(Shape<T> s) { return 0; }" & vbLf &
        "    public IEnumerable<U> Run<U>(ref int a, out int b, params object[] rest) where U : IComparable<U> {" & vbLf &
        "      b = a; int i = 0, j; const int k = 3;" & vbLf &
        "      if (a > 0) if (b > 0) i++; else i--; else { j = 1; }" & vbLf &
        "      while (i < 10) { i += 2; continue; }" & vbLf &
        "      do i--; while (i > 0); if (i > 0) do i--; while (i > 0) else i = 1;" & vbLf &
        "      for (int x = 0, y = 1; x < y; x++, y--) ; for (;;) break;" & vbLf &
        "      foreach (object o in rest) Console.WriteLine(o);" & vbLf &
        "      switch (k) { case 1: case 2: goto default; default: yield break; }" & vbLf &
        "      try { throw new InvalidOperationException(""x""); } catch (InvalidOperationException e) { throw; } catch { } finally { }" & vbLf &
        "      lock (this) { } using (IDisposable r = null) { } checked { i = unchecked(i * 2); }" & vbLf &
        "      L: i = a < b ? a : b ?? c; bool z = !(i is int) && names as object != null; goto L;" & vbLf &
        "      Maker<object> mk = delegate(int n) { return new object(); }; int? ns = null; yield return default(U);" & vbLf &
        "      int[][,] jag = new int[2][,]; object t = typeof(Maker<>); char c = '\''; Run<U>(ref i, out j, 1, ""s"");" & vbLf &
        "    }" & vbLf &
        "    unsafe void G(int[] a) { fixed (int* p = a) { *p = sizeof(int); int* q = &a[0]; } }" & vbLf &
        "  }" & vbLf &
        "  struct P { public int X; public P(int x) { X = x; } }" & vbLf &
        "}" & vbLf

    ''' <summary>The expressions C# 3.0 adds.</summary>
    Private Const Program30 As String =
        "static class E { static IEnumerable<T> Twice<T>(this T x) { yield return x; }" & vbLf &
        "  static void H() {" & vbLf &
        "    var xs = new[] { 1, 2 }; var o = new { A = 1, xs.Length }; var l = new List<int> { 1, 2 }; var pt = new P { X = 0x10 };" & vbLf &
        "    Func<int, int> sq = x => x * x; Func<int, int, int> add = (int a, int b) => { a++; return a + b; };" & vbLf &
        "    var q = from x in xs where x > 1 let y = x * 2 orderby y descending, x select new { x, y };" & vbLf &
        "    var g = from x in xs join z in l on x equals z group x by x % 2 into h select h.Key; long mn = -9223372036854775808;" & vbLf &
        "  }" & vbLf &
        "}" & vbLf

    ''' <summary>Parses C# text, writes its source with GenerateSource and returns the text written.</summary>
    Private Shared Function Regenerate(ByVal parser As LexerParser, ByVal source As String) As String
        ' A GUID-named directory under the temp path keeps each call's output apart.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "qc-src-" & Guid.NewGuid().ToString("N"))
        Dim log As New StringWriter()
        Dim reporter As New ErrorReporter(log)
        Dim unit As CompilationUnit = parser.Parse(Of CompilationUnit)("t.cs", New StringReader(source), reporter)
        ' The log and the source go into the failure message, so a parse error shows both what
        ' failed and on which text.
        Assert.True(reporter.ErrorCount = 0, log.ToString() & source)
        Dim forest As New CompilationForest(New List(Of CompilationUnit)(New CompilationUnit() {unit}))
        Try
            ' The directory is passed with a trailing backslash. The unit comes out as t.cs inside
            ' it, named after the file name given to Parse.
            Call New LanguageCompiler(forest, reporter).GenerateSource(dir & "\")
            Return File.ReadAllText(Path.Combine(dir, "t.cs"))
        Finally
            ' Runs even when generation throws, removing the directory and everything in it.
            Directory.Delete(dir, True)
        End Try
    End Function

    ''' <summary>Printing the parse of the printed source gives the same text again.</summary>
    <Fact>
    Public Sub PrintedSourceIsAFixpoint()
        ' The first print normalizes the hand-written layout. From then on printing must be
        ' stable, so the second print is compared with the first, not with Program20.
        Dim first As String = Regenerate(New CCSharp20Parser(), Program20)
        Assert.Equal(first, Regenerate(New CCSharp20Parser(), first))
        ' The destructor keeps its ~, and ?: and ?? print without added parentheses. The verbatim
        ' @"c\d" becomes "c\\d", 1e3 prints as 1000.0, and the if after the do loop starts its own
        ' line, indented twelve spaces.
        For Each expected As String In {"~Shape()", "i = a < b ? a : b ?? c;", "names = { ""a\tb"", ""c\\d"" + '\n' };", "double d = 1000.0;", "while (i > 0);" & Environment.NewLine & "            if"}
            Assert.Contains(expected, first)
        Next
        ' The C# 3.0 program goes through the 3.0 parser, and its query prints back in query
        ' syntax with projection initializers kept.
        first = Regenerate(New CCSharp30Parser(), Program30)
        Assert.Equal(first, Regenerate(New CCSharp30Parser(), first))
        Assert.Contains("orderby y descending, x select new { x, y };", first)
    End Sub

    ''' <summary>
    ''' Through qc with Target = Source: the parentheses the tree needs are printed, only those, and
    ''' the source compiles again to a program that prints the same; -generateSource[:dir] writes it.
    ''' </summary>
    <Fact>
    Public Sub PrecedenceSurvivesTheRoundTrip()
        ' file is used as a path relative to the working directory, so the generated copies are
        ' looked up under gen and output by the same name.
        Dim file As String = Source(
            "class P { static void Main() { int a = 7, b = 3, c = 2; long x = 5; object o = a;" & vbLf &
            "  System.Console.WriteLine((a + b) * c + "" "" + (a - (b - c)) + "" "" + ((a - b) - c) + "" "" + -(a) + "" "" + -(a - b) + "" "" + -(-a));" & vbLf &
            "  System.Console.WriteLine((int)(x + b) + "" "" + (double)-a / c + "" "" + ((int)o).ToString() + (a < b ? a : b) + (a << (b - c)) + ((a & b) == 3)); } }")
        Dim text As String = Regenerated(IO.File.ReadAllText(file))
        ' Only needed parentheses survive. (a - b) - c drops them because - groups left, while a -
        ' (b - c) keeps them, and -(a) becomes -a. << binds looser than -, so a << (b - c) prints
        ' as a << b - c.
        For Each expected As String In {"(a + b) * c", "a - (b - c)", "a - b - c", "-a + ", "-(a - b)", "-(-a)", "(int)(x + b)", "(double)-a / c", "((int)o).ToString()", "(a < b ? a : b)", "a << b - c", "(a & b) == 3"}
            Assert.Contains(expected, text)
        Next
        ' With a = 7, b = 3, c = 2: (7 + 3) * 2 = 20, 7 - (3 - 2) = 6, (7 - 3) - 2 = 2, -7, -(7 -
        ' 3) = -4 and -(-7) = 7. Then (int)(5 + 3) = 8 and -7.0 / 2 = -3.5. Next come 7, the
        ' smaller of 7 and 3, which is 3, then 7 << 1 = 14 and (7 & 3) == 3, which is True, all
        ' joined as 7314True.
        Dim expectedOutput As String = "20 6 2 -7 -4 7" & vbLf & "8 -3.5 7314True" & vbLf & "exit 0"
        Assert.Equal(expectedOutput, CompileAndRun(IO.File.ReadAllText(file)))
        Assert.Equal(expectedOutput, CompileAndRun(text))
        ' The two first items must add up to 0. -generateSource:gen writes into gen and the bare
        ' option into output, and each copy must equal the printed text.
        Assert.Equal(0, Run("-generateSource:gen", file).Item1 + Run("-generateSource", file).Item1)
        Assert.Equal(text, IO.File.ReadAllText(Path.Combine("gen", file)))
        Assert.Equal(text, IO.File.ReadAllText(Path.Combine("output", file)))
        ' The pointer member access pp->X comes back as written.
        Assert.Contains("pp->X = 1;", Regenerated("struct Q { public int X; } class U { static unsafe void Main() { Q q; Q* pp = &q; pp->X = 1; } }"))
    End Sub
End Class
