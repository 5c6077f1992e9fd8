' Provides the shared helpers that drive qc in-process and run what it builds, plus end-to-end
' code-generation tests. Run swaps the process console for string writers around
' CCSharpCompiler.Execute and returns the exit code, output and error text. Source writes a
' uniquely named .cs file, CompileAndRun builds it into an exe beside it, and Execute runs that
' exe with mono. CompileAndRunBothWays also compiles the C# that Regenerated obtains from qc's
' source target and requires identical output. Because the console is process-wide, parallel tests
' are turned off for the assembly.
Imports System.Diagnostics
Imports System.IO
Imports Microsoft.Languages.CSharp
Imports Microsoft.Modeling.Languages
Imports Xunit

' The tests capture the console, which is one for the whole process: they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Runs qc (CCSharpCompiler.Execute) on C# sources and the programs it writes under mono.</summary>
Friend Module Qc
    ''' <summary>The compiler reads NUMBER_OF_PROCESSORS, which only Windows sets.</summary>
    Public Sub SetProcessorCount()
        ' Sets the variable only when it is absent, so a value already present on Windows is left
        ' alone.
        If Environment.GetEnvironmentVariable("NUMBER_OF_PROCESSORS") Is Nothing Then
            Environment.SetEnvironmentVariable("NUMBER_OF_PROCESSORS", Environment.ProcessorCount.ToString())
        End If
    End Sub

    ''' <summary>Runs qc and returns its exit code, standard output and standard error.</summary>
    Public Function Run(ByVal ParamArray args As String()) As Tuple(Of Integer, String, String)
        ' Called on every run so each helper path, and DriverTests using Run directly, sets the
        ' variable before the compiler reads it.
        SetProcessorCount()
        Dim out As New StringWriter(), err As New StringWriter()
        ' Both writers are saved before swapping so the Finally can put them back even when
        ' Execute throws; otherwise later tests and the test runner would keep writing into this
        ' call's buffers.
        Dim oldOut As TextWriter = Console.Out, oldErr As TextWriter = Console.Error
        Console.SetOut(out)
        Console.SetError(err)
        Try
            ' The reporter gets no writer of its own, and the tests read diagnostics from the
            ' captured standard error.
            Dim code As Integer = New CCSharpCompiler().Execute(args, New ErrorReporter(Nothing))
            Return Tuple.Create(code, out.ToString(), err.ToString())
        Finally
            Console.SetOut(oldOut)
            Console.SetError(oldErr)
        End Try
    End Function

    ''' <summary>A source file with a unique name in the current directory (qc writes its output beside it).</summary>
    Public Function Source(ByVal text As String) As String
        ' Twelve hex characters of a new GUID make the name unique. The file lands in the current
        ' directory, and outputs derived from it with Path.ChangeExtension land there too.
        Dim name As String = "qc" & Guid.NewGuid().ToString("N").Substring(0, 12) & ".cs"
        File.WriteAllText(name, text)
        Return name
    End Function

    ''' <summary>Compiles the sources (options first) to an exe and returns what it prints when run with mono.</summary>
    Public Function CompileAndRun(ByVal text As String, ByVal ParamArray options As String()) As String
        Dim file As String = Source(text)
        ' The exe takes the source's name with its extension changed, for example qcXXXX.cs
        ' becomes qcXXXX.exe.
        Dim exe As String = Path.ChangeExtension(file, ".exe")
        ' Caller options come first, then the output path, and the source file is always last.
        Dim args As New List(Of String)(options)
        args.Add("-out:" & exe)
        args.Add(file)
        Dim r = Run(args.ToArray())
        ' On failure, the assertion message is the compiler's standard error, so the test report
        ' shows the diagnostics.
        Assert.True(r.Item1 = 0, r.Item3)
        ' No program arguments are passed, so a compiled Main sees args.Length 0.
        Return Execute(exe, "")
    End Function

    ''' <summary>
    ''' CompileAndRun, and the same for the C# that qc regenerates from the source (Target = Source),
    ''' which must print the same.
    ''' </summary>
    Public Function CompileAndRunBothWays(ByVal text As String, ByVal ParamArray options As String()) As String
        Dim output As String = CompileAndRun(text, options)
        ' The regenerated text is compiled with the same options and must print exactly the same,
        ' exit line included, so a difference shows where source generation changes behaviour.
        Assert.Equal(output, CompileAndRun(Regenerated(text), options))
        Return output
    End Function

    ''' <summary>The C# source qc writes for the text with Target = Source.</summary>
    Public Function Regenerated(ByVal text As String) As String
        Dim file As String = Source(text)
        ' A fresh directory per call keeps regenerated files from different tests apart. It is
        ' deleted once the text has been read.
        Dim dir As String = "qc-src-" & Guid.NewGuid().ToString("N")
        SetProcessorCount()
        ' With the Source target, qc writes C# into GeneratedSourceDir instead of producing a
        ' binary.
        Dim compiler As New CCSharpCompiler() With {.Target = CCSharpCompiler.TargetType.Source, .GeneratedSourceDir = dir}
        Dim log As New StringWriter()
        Assert.True(compiler.Execute({file}, New ErrorReporter(log)) = 0, log.ToString())
        ' The regenerated file keeps the input's relative name inside dir, so the path is dir
        ' joined with the source name.
        Dim result As String = IO.File.ReadAllText(Path.Combine(dir, file))
        Directory.Delete(dir, True)
        Return result
    End Function

    Public Function Execute(ByVal exe As String, ByVal arguments As String) As String
        ' The exe path and arguments are joined with one space into mono's command line. With
        ' empty arguments a trailing space is left.
        Dim info As New ProcessStartInfo("mono", exe & " " & arguments)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        Using p As Process = Process.Start(info)
            ' The output is read to the end before WaitForExit, because a child that fills the
            ' redirected pipe would block forever if the parent waited first.
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            ' Carriage returns are stripped so expectations use bare line feeds. "exit N" is
            ' appended with no separator, so output not ending in a newline runs into it, for
            ' example "2 12 exit 0".
            Return output.Replace(vbCr, "") & "exit " & p.ExitCode
        End Using
    End Function
End Module

''' <summary>Programs that exercise groups of the Core constructs, compiled and run.</summary>
Public Class CodeGenTests

    <Fact>
    Public Sub ClassesInterfacesStructsEnumsAndStatics()
        ' Covers inheritance with static and instance constructors, overridden properties and
        ' indexers, base calls, constructor chaining in classes and structs, value-type copies in
        ' arrays, enums with explicit values, and a nonzero return from Main.
        Dim output As String = CompileAndRunBothWays(
            "using System; using System.Collections.Generic;" & vbLf &
            "namespace N.M {" & vbLf &
            "interface IShape { double Area(); string Name { get; } }" & vbLf &
            "abstract class Shape : IShape { protected static int count; static Shape() { count = 100; } protected Shape() { count++; }" & vbLf &
            "  public abstract double Area(); public virtual string Name { get { return ""shape""; } }" & vbLf &
            "  public override string ToString() { return Name + ""("" + Area() + "")""; } public static int Count { get { return count; } } }" & vbLf &
            "class Circle : Shape { double r; public Circle(double r) : base() { this.r = r; } public override double Area() { return 3 * r * r; } public override string Name { get { return ""circle""; } } }" & vbLf &
            "sealed class Rect : Shape { double w, h; public Rect(double w, double h) { this.w = w; this.h = h; } public Rect(double s) : this(s, s) { } public override double Area() { return w * h; } }" & vbLf &
            "struct Point { public int X, Y; public Point(int x, int y) { X = x; Y = y; } public Point(int v) : this(v, v + 1) { } public Point(string s) : this() { Y = s.Length; } public void Move(int d) { X += d; } public override string ToString() { return X + "","" + Y; } }" & vbLf &
            "enum Color { Red, Green = 5, Blue }" & vbLf &
            "class VBag { string[] d = new string[2]; public virtual string this[int i] { get { return d[i]; } set { d[i] = value; } } public string this[string k] { get { return k; } } public virtual int N { get { return 1; } set { } } }" & vbLf &
            "class VBag2 : VBag { public override string this[int i] { get { return ""<"" + base[i] + "">""; } } public override int N { get { return base.N + 1; } } }" & vbLf &
            "delegate string Str(); class Ring : Circle { public Ring() : base(1) { } public override string ToString() { Str s = base.ToString; return ""ring "" + base.ToString() + s(); } }" & vbLf &
            "class Bag { int[] items = new int[4]; public int this[int i] { get { return items[i]; } set { items[i] = value; } } }" & vbLf &
            "class P { static string D(Color c) { switch (c) { case Color.Red: return ""red""; case Color.Green: return ""green""; default: return ""other"" + (int)c; } }" & vbLf &
            "  static int Main(string[] args) { List<IShape> all = new List<IShape>(); all.Add(new Circle(2)); all.Add(new Rect(4));" & vbLf &
            "    foreach (IShape s in all) Console.WriteLine(s.Name + "" "" + s);" & vbLf &
            "    Console.WriteLine(Shape.Count); Point p = new Point(1, 2); p.Move(5); p.X++; Point[] ps = new Point[2]; ps[1].Move(8);" & vbLf &
            "    Bag b = new Bag(); b[2] = 42; b[2] += 1; Console.WriteLine(p + "" "" + ps[1] + "" "" + b[2]);" & vbLf &
            "    Console.WriteLine(D(Color.Red) + D(Color.Green) + D(Color.Blue) + Color.Blue + args.Length); global::System.Console.WriteLine(new Ring()); VBag2 vb = new VBag2(); vb[0] = ""v""; vb.N = 5; Point[,] pg = new Point[2, 2]; pg[1, 1].Move(3); Console.WriteLine(vb[0] + vb[""k""] + vb.N + new Point(4) + new Point(""abc"") + pg[1, 1]); return 3; } } }")
        ' Traced: Circle(2) has area 3*2*2=12, and Rect(4) has 16 with the inherited name "shape".
        ' The static constructor sets count to 100, and two constructions give 102. Point(1,2)
        ' moved by 5 and incremented is 7,2. b[2] is 42+1=43. Blue follows Green=5, so it is 6.
        ' vb.N ignores the set and returns 1+1=2. Point(4) is 4,5, and Point("abc") is 0,3. Main
        ' returns 3, hence "exit 3".
        Assert.Equal("circle circle(12)" & vbLf & "shape shape(16)" & vbLf & "102" & vbLf & "7,2 8,0 43" & vbLf & "redgreenother6Blue0" & vbLf & "ring circle(3)circle(3)" & vbLf & "<v>k24,50,33,0" & vbLf & "exit 3", output)
    End Sub

    <Fact>
    Public Sub ArithmeticPromotionsStringsAndOverflow()
        ' The text runs twice, once in the default context and once with -checked. Only "x = x +
        ' 1" differs between the two runs; the explicit unchecked and checked regions behave the
        ' same in both.
        Dim text As String =
            "class P { static void Main() {" & vbLf &
            "  byte b = 200; sbyte sb = -5; short s = 300; ushort us = 60000; int i = -7; uint ui = 4000000000u; long l = 1L << 40;" & vbLf &
            "  ulong ul = 18000000000000000000UL; float f = 1.5f; double d = 2.25; decimal m = 1.1m; char ch = 'A';" & vbLf &
            "  System.Console.WriteLine((b + sb) + "" "" + s * us + "" "" + i / 2 + "" "" + i % 3 + "" "" + (i >> 1) + "" "" + (ui + 1) + "" "" + (ui + l) + "" "" + ul / 3);" & vbLf &
            "  System.Console.WriteLine(f * d + "" "" + (m * 3 + 0.5m) + "" "" + (ch + 1) + (char)(ch + 2) + unchecked((byte)(b + 100)) + 'c' + true + null + 2.5);" & vbLf &
            "  foreach (string w in new string[] { ""one"", ""two"", ""six"" }) switch (w) { case ""one"": System.Console.Write(1); break; case ""two"": case ""three"": System.Console.Write(23); break; default: System.Console.Write(""?""); break; }" & vbLf &
            "  System.Console.WriteLine(string.Format("" {0}-{1}"", 3, ""y""));" & vbLf &
            "  const double z = 0.0; System.Console.WriteLine(1 / -0.0 + "" "" + 1 / -z + "" "" + unchecked(long.MinValue - 1));" & vbLf &
            "  int x = int.MaxValue; try { x = x + 1; System.Console.WriteLine(x); } catch (System.OverflowException) { System.Console.WriteLine(""overflow""); }" & vbLf &
            "  try { checked { int y = int.MinValue; y--; } } catch (System.OverflowException) { System.Console.WriteLine(""checked block""); } } }"
        ' Traced: 200+(-5)=195, 300*60000=18000000, and -7/2=-3 and -7%3=-1 because both truncate
        ' toward zero. -7>>1=-4 by arithmetic shift. (byte)(200+100) wraps to 44. null adds
        ' nothing to the string. Both divisions by negative zero give -Infinity, and MinValue-1
        ' wraps to MaxValue.
        Dim expected As String = "195 18000000 -3 -1 -4 4000000001 1103511627776 6000000000000000000" & vbLf & "3.375 3.8 66C44cTrue2.5" & vbLf & "123? 3-y" & vbLf & "-Infinity -Infinity 9223372036854775807" & vbLf
        ' Without -checked, int.MaxValue+1 wraps to -2147483648. The checked block throws either
        ' way.
        Assert.Equal(expected & "-2147483648" & vbLf & "checked block" & vbLf & "exit 0", CompileAndRunBothWays(text))
        ' With -checked, the unmarked addition now throws and prints "overflow".
        Assert.Equal(expected & "overflow" & vbLf & "checked block" & vbLf & "exit 0", CompileAndRunBothWays(text, "-checked"))
    End Sub

    <Fact>
    Public Sub ArraysCollectionsExceptionsDelegatesAndEvents()
        ' Covers jagged and rectangular arrays, generic collections, using with exceptions,
        ' rethrow, delegates from static and instance methods, params/out/ref parameters,
        ' multicast events, casts, the as, is and ?? operators, typeof, default and sizeof, and a
        ' constant defined through a constant declared after it.
        Dim output As String = CompileAndRunBothWays(
            "using System; using System.Collections.Generic;" & vbLf &
            "class Res : IDisposable { string n; public Res(string n) { this.n = n; } public void Dispose() { Console.Write(""close "" + n + "";""); } }" & vbLf &
            "class MyError : Exception { public MyError(string m) : base(m) { } }" & vbLf &
            "delegate int Op(int a, int b);" & vbLf &
            "class Counter { public event EventHandler Changed; int v; public int Value { get { return v; } } public void Inc() { v++; if (Changed != null) Changed(this, EventArgs.Empty); } }" & vbLf &
            "class P { int k = 10; static int Add(int a, int b) { return a + b; } int Mul(int a, int b) { return a * b * k; }" & vbLf &
            "  static void H1(object s, EventArgs e) { Console.Write(""h1:"" + ((Counter)s).Value + "";""); } static void H2(object s, EventArgs e) { Console.Write(""h2;""); }" & vbLf &
            "  static int Max(params int[] xs) { int m = xs[0]; foreach (int x in xs) if (x > m) m = x; return m; } static void Half(int v, out int h, ref int c) { h = v / 2; c++; }" & vbLf &
            "  static void Main() { int[][] jag = new int[3][]; for (int r = 0; r < 3; r++) { jag[r] = new int[r + 1]; jag[r][r] = r * 10; }" & vbLf &
            "    int[,] grid = { { 1, 2, 3 }, { 4, 5, 6 } }; grid[1, 2] += 10; Console.WriteLine(jag[2][2] + jag[1].Length + "" "" + grid[1, 2] + grid.GetLength(1));" & vbLf &
            "    Dictionary<string, int> dict = new Dictionary<string, int>(); dict[""a""] = 1; dict[""b""] = 2; int sum = 0; foreach (KeyValuePair<string, int> kv in dict) sum += kv.Value;" & vbLf &
            "    List<int> li = new List<int>(new int[] { 3, 1, 2 }); li.Sort(); foreach (int x in li) Console.Write(x); Console.WriteLine("" "" + sum + Array.IndexOf(new int[] { 5, 7 }, 7));" & vbLf &
            "    try { using (Res r = new Res(""r"")) { throw new MyError(""boom""); } } catch (MyError e) { Console.Write(""caught "" + e.Message + "";""); } finally { Console.WriteLine(""finally""); }" & vbLf &
            "    try { try { throw new InvalidOperationException(""inner""); } catch (Exception) { Console.Write(""rethrow"" + K.Z + "";""); throw; } } catch (InvalidOperationException e) { Console.WriteLine(e.Message); }" & vbLf &
            "    Op op = new Op(Add); Op op2 = new P().Mul; int h, c = 0; Half(17, out h, ref c); Console.WriteLine(op(2, 3) + op2(2, 3) + Max(3, 9, 4) + h + c);" & vbLf &
            "    Counter cn = new Counter(); cn.Changed += H1; cn.Changed += new EventHandler(H2); cn.Inc(); cn.Changed -= H1; cn.Inc(); Console.WriteLine();" & vbLf &
            "    object o = 5; string nn = null; Console.WriteLine(((int)o + (o is int ? 1 : 0)) + (o as string) + (nn ?? ""dflt"") + typeof(List<int>).Name + default(int) + sizeof(long)); } } class K { public const int Z = Y; public const int Y = 0; }")
        ' Traced: 20+2 is added as ints before the string starts, giving 22, then 16 and 3 are
        ' appended as text. Dispose prints before the catch. K.Z takes Y=0. 5+60+9+8+1=83, where
        ' Mul uses k=10 and Half gives h=8 and c=1. After H1 is removed, the second Inc calls only
        ' H2. 5+1 gives 6, and typeof(List<int>).Name is List`1.
        Assert.Equal("22 163" & vbLf & "123 31" & vbLf & "close r;caught boom;finally" & vbLf & "rethrow0;inner" & vbLf & "83" & vbLf & "h1:1;h2;h2;" & vbLf & "6dfltList`108" & vbLf & "exit 0", output)
    End Sub

    <Fact>
    Public Sub LibraryReferencedByAnExe()
        ' The library is compiled alone into a dll first. Its public class, enum and decimal
        ' constant must then be usable from a separate compilation.
        Dim library As String = Source("namespace Lib { public class Greeter { string n; public Greeter(string n) { this.n = n; } public string Greet() { return ""hello "" + n; } public static int Twice(int x) { return 2 * x; } public const decimal Rate = -1.25m; } public enum Mode { A, B } }")
        Dim dll As String = Path.ChangeExtension(library, ".dll")
        ' Run is called directly here, without CompileAndRun's assertion, because the output is a
        ' dll rather than a runnable exe.
        Assert.Equal(0, Run("-out:" & dll, library).Item1)
        Dim main As String = Source("using Lib; class P { static void Main() { const decimal m = decimal.MinusOne; System.Console.WriteLine(new Greeter(""bob"").Greet() + Greeter.Twice(21) + Mode.B + Greeter.Rate + m); } }")
        Dim exe As String = Path.ChangeExtension(main, ".exe")
        ' -reference: points the exe's compilation at the dll built above.
        Assert.Equal(0, Run("-reference:" & dll, "-out:" & exe, main).Item1)
        ' Greeter.Twice(21) gives 42, Mode.B prints its name, and the two decimals print -1.25 and
        ' -1.
        Assert.Equal("hello bob42B-1.25-1" & vbLf & "exit 0", Execute(exe, ""))
    End Sub
End Class
