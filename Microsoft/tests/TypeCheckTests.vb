' Tests the qc compiler's type checker by compiling small C# programs from strings and checking
' what qc prints. The first test compiles and runs a program and compares its whole console
' output, so each overload choice and conversion shows up as a word or number. The second test
' compiles a file full of faults and looks for every expected error with its position, with no
' executable produced. The third runs qc with -symbols and then -print on one file and looks for
' declaration signatures and typed tree nodes. Items 1, 2 and 3 of Run's result serve as exit
' code, standard output and error text.
Imports Xunit

''' <summary>Type checking through qc: overload resolution and conversions, the errors, -symbols and -print.</summary>
Public Class TypeCheckTests

    <Fact>
    Public Sub OverloadResolutionPicksTheBetterConversion()
        ' Each call in Main writes one token, and the expected text is those tokens in call order,
        ' so a wrong overload or conversion changes the matching word.
        Dim output As String = CompileAndRun(
            "enum Color { Red, Green } class P { static void F(int x) { System.Console.Write(""int ""); } static void F(long x) { System.Console.Write(""long ""); }" & vbLf &
            "  static void F(object x) { System.Console.Write(""object ""); } static void G(uint x) { System.Console.Write(""uint ""); } static void G(int x) { System.Console.Write(""int ""); }" & vbLf &
            "  static void H(params object[] xs) { System.Console.Write(""params"" + xs.Length + "" ""); } static void H(string s, int i) { System.Console.Write(""fixed ""); }" & vbLf &
            "  static void R(ref int x) { x++; } static void R(int x) { } struct Pt { public int X, Y; } static void O(out Pt p) { p.X = 4; p.Y = 5; }" & vbLf &
            "  struct Cnt { public int N; public static implicit operator int(Cnt c) { return c.N; } } static int Sw(int x) { switch (x) { case 0: return 0; break; default: while (true) { return 1; break; } } }" & vbLf &
            "  static string Sk(Cnt c) { switch (c) { case 7: return ""seven""; default: return ""?""; } } class Tok { public static implicit operator string(Tok t) { return ""tk""; } }" & vbLf &
            "  Color Color { get { return Color.Green; } } static bool IsRed(Color Color) { return Color == Color.Red; }" & vbLf &
            "  class Nm { public static string Name() { return ""s""; } public string Name(int x) { return ""i"" + x; } } static string K(params object[] a) { return ""obj""; } static string K(string s, params object[] a) { return ""str""; }" & vbLf &
            "  static void Main() { short s = 1; long l = 2; byte b = 3; F(s); F(l); F(null); F(""str""); F(2.5); G(b); H(); H(""a"", 1); H(""a"", 1L); H(null, 1, 2);" & vbLf &
            "    int n = 1; R(ref n); R(n); System.Console.Write(n); System.Console.Write(System.Math.Max(b, s)); Pt pt; O(out pt); System.Console.Write(pt.X + pt.Y); Cnt k; k.N = 7; System.Console.Write((k + k) + "" "" + (-k) + (k << 1) + Sw(5)); string ab = ""ab""; object ab2 = string.Concat(""a"", ""b""); System.Console.Write(Sk(k) + (new Tok() == ""tk"") + (ab == ab2));" & vbLf &
            "    System.Console.Write("" "" + new P().Color + IsRed(Color.Red) + string.Concat(""a"", 1, 'b', 2.5)); Nm Nm = new Nm(); bool t = true; System.Console.Write(Nm.Name() + Nm.Name(1) + (t ? s : 2) + (null ?? ""lit"") + K(null)); unchecked { short us = (short)70000; System.Console.Write(us); } } }")
        ' Traced values: short s goes to F(int) and byte b to G(int) rather than G(uint). H("a",
        ' 1L) cannot use the fixed (string, int) form, so it prints params2. "23914" is n = 2
        ' after R(ref n), Max(3, 1) = 3, then 4 + 5 = 9, then k + k = 14. "-7141" is -7, then k <<
        ' 1 = 14, then Sw(5) = 1. (short)70000 wraps to 70000 - 65536 = 4464, just before "exit
        ' 0".
        Assert.Equal("int long object object object int params0 fixed params2 params3 23914 -7141sevenTrueFalse GreenTruea1b2.5si11litobj4464exit 0", output)
    End Sub

    <Fact>
    Public Sub EachErrorIsReportedAtItsPosition()
        ' Each source line holds one or more faults, so every expected error below can be pinned
        ' to a line and column.
        Dim file As String = Source(
            "using System;" & vbLf &
            "interface I { void M(); }" & vbLf &
            "abstract class A { public abstract int F(); }" & vbLf &
            "class C : A, I {" & vbLf &
            "  int x; int x;" & vbLf &
            "  int G() { if (x > 0) return 1; }" & vbLf &
            "  void J(int a, long b) { } void J(long a, int b) { }" & vbLf &
            "  void K() { Undefined u = null; int y = zz; string s = 5; J(1); J(1, 2); }" & vbLf &
            "  void L() { { int w = 1; } int w = 2; }" & vbLf &
            "  C(int q) : this(q) { }" & vbLf &
            "  void R() { int[,] g = { { 1 }, { 1, 2 } }; J(1, 2L).ToString(); using (System.IO.StringReader rd = null) { rd = null; } }" & vbLf &
            "  struct V { public int X; } V Pv { get { return new V(); } } void Q() { Pv.X = 1; }" & vbLf &
            "}")
        Dim r = Run(file)
        ' An exit code of -1 marks a failed compilation.
        Assert.Equal(-1, r.Item1)
        ' Positions are 1-based (line, column). For example, (5,14) is the second 'x' in "  int x;
        ' int x;", so a duplicate is reported at its later declaration. The two (4,7) entries
        ' point at 'C' in "class C", because missing interface and abstract members belong to the
        ' class as a whole.
        For Each expected As String In {"(5,14): error: The type 'C' already contains a definition for 'x'",
                                        "(6,7): error: 'C.G()': not all code paths return a value",
                                        "(8,14): error: The type or namespace name 'Undefined' could not be found",
                                        "(8,42): error: The name 'zz' does not exist in the current context",
                                        "(8,57): error: Cannot implicitly convert type 'int' to 'string'",
                                        "(8,60): error: No overload for method 'J' matches the arguments (int)",
                                        "(8,66): error: The call is ambiguous between the overloads of 'J' for the arguments (int, int)",
                                        "(9,33): error: A local variable named 'w' cannot be declared in this scope because it would give a different meaning to 'w', which is used in a child scope",
                                        "(10,12): error: Constructor 'C(int)' cannot call itself",
                                        "(11,34): error: An array initializer of length '1' is expected",
                                        "(11,46): error: Operator '.' cannot be applied to operand of type 'void'",
                                        "(11,110): error: The left-hand side of an assignment must be a variable, property or indexer",
                                        "(12,74): error: Cannot modify the return value of 'C.Pv' because it is not a variable",
                                        "(4,7): error: 'C' does not implement interface member 'I.M()'",
                                        "(4,7): error: 'C' does not implement inherited abstract member 'A.F()'"}
            ' Each message is expected to be prefixed by the source path, so matching file &
            ' expected checks the file, the position and the text together.
            Assert.Contains(file & expected, r.Item3)
        Next
        ' Assigning to the using variable rd must not produce any error text starting with this
        ' phrase.
        Assert.DoesNotContain("A ref or out argument", r.Item3)
        ' A failed build must leave no .exe beside the source.
        Assert.False(IO.File.Exists(IO.Path.ChangeExtension(file, ".exe")))
    End Sub

    <Fact>
    Public Sub SymbolsListTheDeclarationsAndPrintShowsTypes()
        ' The declarations cover a delegate, an enum with an explicit base, an interface property,
        ' a struct, a constant, an event, chained constructors, overloads with params and an
        ' indexer.
        Dim file As String = Source(
            "namespace N { public delegate int D(int x); public enum E : byte { A, B = 4, C } interface I { string P { get; } }" & vbLf &
            "  struct S { public int V; } public class K : I { const int Z = 2; public event D Ev; public K(int a) { } K() : this(1) { }" & vbLf &
            "    public int F(int a) { return a; } public long F(long a, params int[] r) { return a + Z; } public string P { get { return """"; } } public int this[string s] { get { return 0; } set { } } } }")
        Dim symbols As String = Run("-symbols", file).Item2
        ' E.C follows B = 4 with no value of its own, so it is listed as 5. The indexer shows {
        ' get; set; } because both accessors are declared.
        For Each expected As String In {"delegate N.D", "int N.D.Invoke(int)", "enum N.E : byte", "const N.E N.E.C = 5", "interface N.I", "string N.I.P { get; }",
                                        "struct N.S", "int N.S.V", "class N.K : N.I", "const int N.K.Z = 2", "event N.D N.K.Ev", "N.K(int)",
                                        "int N.K.F(int)", "long N.K.F(long, params int[])", "int N.K.this[string] { get; set; }"}
            Assert.Contains(expected, symbols)
        Next
        ' In F(long a, params int[] r), "a + Z" adds a long to the int constant Z. Z is therefore
        ' converted, which is why the tree must show an Int64 result type, an Int64 converted type
        ' and the Z constant symbol.
        Dim tree As String = Run("-print", file).Item2
        Assert.Contains("ResultType: System.Int64", tree)
        Assert.Contains("ConvertedType: System.Int64", tree)
        Assert.Contains("Symbol: const int N.K.Z", tree)
    End Sub
End Class
