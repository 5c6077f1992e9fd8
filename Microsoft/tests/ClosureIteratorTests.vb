' Compiles small C# programs with qc, runs them under mono and checks everything they print,
' followed by the appended exit code, against fixed text. The first two tests check how captured
' variables and iterators behave at run time. The third compiles invalid code and checks each
' diagnostic's file, line and column on the captured standard error. All three go through the Qc
' module's helpers, which write each source to a uniquely named file in the current directory.
Imports Xunit

''' <summary>Anonymous methods capturing variables and iterators, compiled by qc and run.</summary>
Public Class ClosureIteratorTests

    <Fact>
    Public Sub AnonymousMethodsShareCapturedLocalsParametersAndThis()
        ' Captures must share one variable, not copy it. The for loop's i is one variable across
        ' all iterations, while each j is new per iteration. Outer and inner anonymous methods
        ' share x and y.
        Dim output As String = CompileAndRun(
            "using System; using System.Collections.Generic;" & vbLf &
            "delegate int Counter(); delegate void Act();" & vbLf &
            "class P { int field = 100;" & vbLf &
            "  static Counter MakeCounter(int start) { int n = start; return delegate { n++; return n + start - start; }; }" & vbLf &
            "  Counter Member() { return delegate { field += 1; return field; }; }" & vbLf &
            "  static void Main() { Counter c = MakeCounter(5); c(); c(); Console.WriteLine(c()); Counter d = MakeCounter(0); Console.WriteLine(d() + "" "" + c());" & vbLf &
            "    List<Act> acts = new List<Act>();" & vbLf &
            "    for (int i = 0; i < 3; i++) { int j = i; acts.Add(delegate { Console.Write(j + "","" + i + "" ""); }); }" & vbLf &
            "    foreach (Act a in acts) a(); Console.WriteLine();" & vbLf &
            "    P p = new P(); Counter m = p.Member(); m(); Console.WriteLine(m() + "" "" + p.field);" & vbLf &
            "    int x = 1; Act outer = delegate { int y = 10; Act inner = delegate { x += y; y++; }; inner(); inner(); Console.WriteLine(x + "" "" + y); }; outer(); x++; outer(); } }")
        ' Traced: c counts 6, 7, 8, so it prints 8. d starts at 0, giving 1, and c goes on to 9.
        ' Each delegate prints its own j but the final i, which is 3. m raises field from 100 to
        ' 102. In outer, x becomes 1+10+11=22 with y at 12; after x++ it becomes 23+10+11=44,
        ' again with y at 12.
        Assert.Equal("8" & vbLf & "1 9" & vbLf & "0,3 1,3 2,3 " & vbLf & "102 102" & vbLf & "22 12" & vbLf & "44 12" & vbLf & "exit 0", output)
    End Sub

    <Fact>
    Public Sub IteratorsResumeAfterEachYieldAndRunTheirFinallyWhenLeftEarly()
        ' Fib puts its loop inside try/finally, so the finally must run both when the loop ends
        ' and when the caller breaks out early. Nested checks that a finally runs on each
        ' resumption past it.
        Dim output As String = CompileAndRun(
            "using System; using System.Collections; using System.Collections.Generic;" & vbLf &
            "delegate int F();" & vbLf &
            "class P { string name = ""fib"";" & vbLf &
            "  static IEnumerable<long> Fib(int max) { long a = 0, b = 1; try { for (int i = 0; i < max; i++) { yield return a; long t = a + b; a = b; b = t; } } finally { Console.WriteLine(""finally""); } }" & vbLf &
            "  IEnumerator Names() { yield return name; ; yield return name.Length; yield break; }" & vbLf &
            "  static IEnumerable<int> Nested(List<int> xs) { foreach (int x in xs) { try { yield return x * 10; } finally { Console.Write(""f"" + x + "" ""); } } }" & vbLf &
            "  static IEnumerable<F> Makers(int n) { for (int i = 0; i < n; i++) { int j = i; yield return delegate { return j * 10 + n; }; } }" & vbLf &
            "  static void Main() { foreach (long f in Fib(50)) { if (f > 20) break; Console.Write(f + "" ""); }" & vbLf &
            "    IEnumerable<long> e = Fib(3); int count = 0; foreach (long f in e) count++; foreach (long f in e) count++; Console.WriteLine(count);" & vbLf &
            "    IEnumerator n = new P().Names(); while (n.MoveNext()) Console.Write(n.Current + "" ""); Console.WriteLine();" & vbLf &
            "    List<int> l = new List<int>(); l.Add(1); l.Add(2); l.Add(3); foreach (int v in Nested(l)) { Console.Write(v + "" ""); if (v == 20) break; } Console.WriteLine();" & vbLf &
            "    foreach (F m in Makers(2)) Console.Write(m() + "" ""); } }")
        ' Traced: Fib(50) is broken off at 21, after 13 is printed, which runs the finally on the
        ' same line. Fib(3) enumerated twice yields 3+3=6 and prints "finally" twice. Nested
        ' prints "f1" only when it resumes after 10, then breaking at 20 runs "f2". Makers(2)
        ' gives 0*10+2 and 1*10+2. No newline follows, so "exit 0" joins the last line.
        Assert.Equal("0 1 1 2 3 5 8 13 finally" & vbLf & "finally" & vbLf & "finally" & vbLf & "6" & vbLf & "fib 3 " & vbLf & "10 f1 20 f2 " & vbLf & "2 12 exit 0", output)
    End Sub

    <Fact>
    Public Sub MisusedYieldsAndCapturesAreReportedWithTheirPositions()
        ' Source returns the generated file name, and each expected message below begins with that
        ' name.
        Dim file As String = Source(
            "using System.Collections.Generic; delegate void D();" & vbLf &
            "class P { static IEnumerable<int> A() { yield return 1; return; }" & vbLf &
            "  static int B() { yield return 1; }" & vbLf &
            "  static void C(ref int r) { D d = delegate { r++; }; }" & vbLf &
            "  static IEnumerable<int> E() { D d = delegate { yield break; }; try { yield return 1; } catch { } yield break; } }")
        Dim r = Run(file)
        ' A nonzero exit code is the only requirement; the exact value is not checked.
        Assert.NotEqual(0, r.Item1)
        Assert.Contains(file & "(2,57): error: Cannot return a value from an iterator", r.Item3)
        Assert.Contains(file & "(3,3): error: The body of 'P.B()' cannot be an iterator block because 'int' is not an iterator interface type", r.Item3)
        Assert.Contains(file & "(4,47): error: Cannot use ref or out parameter 'r' inside an anonymous method block", r.Item3)
        Assert.Contains(file & "(5,50): error: The yield statement cannot be used inside anonymous method blocks", r.Item3)
        Assert.Contains(file & "(5,72): error: Cannot yield a value in the body of a try block with a catch clause", r.Item3)
    End Sub
End Class
