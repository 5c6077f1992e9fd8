' End-to-end tests that compile C# source with qc, run the result and compare the whole console
' output with one expected string. That output ends with an "exit 0" line. Other tests build a
' library and an exe that references it, or check that faulty programs fail with positioned
' diagnostics. Each expected string packs many values into a few lines, so its order is fixed by
' C# left-to-right evaluation and by when side effects inside call arguments run. Diagnostics are
' matched as file path plus "(line,column): error: message", so editing a source line shifts the
' columns that must be updated.
Imports System.IO
Imports Xunit

''' <summary>The rest of C# 2.0 and the project's extensions, compiled by qc and run under mono.</summary>
Public Class CSharp20BackEndTests

    ''' <summary>
    ''' Covers constrained calls on value types. Inc and Sub mutate their own parameter copy through
    ''' the interface constraint, so the returned structs show N = 2 and K = 1. NoVal receives p
    ''' lifted to a non-null Pair? and therefore reports False.
    ''' </summary>
    <Fact>
    Public Sub GenericTypesAndMethodsWithConstraintsAndExplicitImplementations()
        Dim output As String = CompileAndRun(
            "using System; using System.Collections; using System.Collections.Generic;" & vbLf &
            "class Stack<T> where T : IComparable<T> { T[] items = new T[8]; int n; public void Push(T x) { items[n++] = x; } public T Pop() { return items[--n]; }" & vbLf &
            "  public int Count { get { return n; } } public override string ToString() { return ""Stack("" + items[0] + "")""; } }" & vbLf &
            "interface IBox<T> { T Get(); } struct Pair<A, B> : IBox<A> { A a; B b; public Pair(A a, B b) { this.a = a; this.b = b; } public A Get() { return a; } public Pair<B, A> Swap() { return new Pair<B, A>(b, a); } }" & vbLf &
            "class Bag<T> : IEnumerable<T> where T : class { List<T> l = new List<T>(); public void Add(T x) { l.Add(x); } public T Any() { return l.Count == 0 ? null : l[0]; }" & vbLf &
            "  IEnumerator<T> IEnumerable<T>.GetEnumerator() { return l.GetEnumerator(); } IEnumerator IEnumerable.GetEnumerator() { return l.GetEnumerator(); } }" & vbLf &
            "interface IGreeter { string Greet(string n); int Level { get; } } class G : IGreeter { string IGreeter.Greet(string n) { return ""hi "" + n; } int IGreeter.Level { get { return 3; } } }" & vbLf &
            "delegate R Fn<A, R>(A a); class Make<T> where T : new() { public T New() { return new T(); } } static class Reg<T> { public static int N; static Reg() { Console.Write(""init;""); } }" & vbLf &
            "abstract class Ent<TS> where TS : Ent<TS>, new() { public static TS Make() { return new TS(); } } class Usr : Ent<Usr> { } class Bs<T> { public string O() { return typeof(T).Name; } } class Ma : Bs<Mb> { } class Mb : Bs<Ma> { }" & vbLf &
            "class P { static T Max<T>(T a, T b) where T : IComparable<T> { return a.CompareTo(b) > 0 ? a : b; } static void Swap<T>(ref T a, ref T b) { T t = a; a = b; b = t; }" & vbLf &
            "  static U Apply<T, U>(T x, Fn<T, U> f) { return f(x); } static string Show(int i) { return ""#"" + i; } static bool NoVal<T>(T? x) where T : struct { return x == null; }" & vbLf &
            "  interface ICnt { int N { get; set; } } struct Cn : ICnt { int n; public int N { get { return n; } set { n = value; } } } static T Inc<T>(T x) where T : ICnt { x.N += 2; return x; }" & vbLf &
            "  interface IEv { event EventHandler E; } struct Se : IEv { public int K; public event EventHandler E { add { K++; } remove { } } } static T Sub<T>(T x) where T : IEv { x.E += null; return x; }" & vbLf &
            "  struct Dz : IDisposable { public void Dispose() { Console.Write(""dz;""); } } static int Dsp<T>(T x) where T : IDisposable { using (x) { } return 1; }" & vbLf &
            "  static void Main() { Stack<int> s = new Stack<int>(); s.Push(1); s.Push(2); Console.WriteLine(s.Pop() + "" "" + s.Count + "" "" + s + "" "" + Max(3, 7) + Max<string>(""x"", ""b""));" & vbLf &
            "    Pair<int, string> p = new Pair<int, string>(1, ""one""); IBox<string> box = p.Swap(); int i = 1, j = 2; Swap(ref i, ref j); Console.WriteLine(box.Get() + i + j + Apply<int, string>(5, Show));" & vbLf &
            "    Bag<string> bag = new Bag<string>(); bag.Add(""a""); bag.Add(""b""); foreach (string x in bag) Console.Write(x); IGreeter g = new G(); Console.Write(""x;""); Reg<int>.N++;" & vbLf &
            "    Console.WriteLine("" "" + bag.Any() + "" "" + g.Greet(""bob"") + g.Level + new Make<List<int>>().New().Count + new Make<int>().New() + typeof(Dictionary<,>).Name + typeof(Fn<,>).IsGenericTypeDefinition + Usr.Make().GetType().Name + new Ma().O() + NoVal<int>(null) + NoVal<Pair<int, string>>(p) + Inc(new Cn()).N + Sub(new Se()).K + Dsp(new Dz())); } }")
        ' The third line is built as follows. The foreach writes "ab", then "x;" is written, then
        ' Reg<int>.N++ runs the static constructor ("init;"). Dsp's Dispose writes "dz;" while the
        ' WriteLine arguments are still being built, so all three appear before the line's own
        ' text. Max<string>("x", "b") yields "x" because "x" compares greater. new Ma().O() prints
        ' "Mb" because Ma derives from Bs<Mb>. new Make<int>().New() and the new list's Count both
        ' print 0.
        Assert.Equal("2 1 Stack(1) 7x" & vbLf & "one21#5" & vbLf & "abx;init;dz; a hi bob300Dictionary`2TrueUsrMbTrueFalse211" & vbLf & "exit 0", output)
    End Sub

    <Fact>
    Public Sub OperatorsConversionsNullablesAndEventAccessors()
        ' Complex mixes user operators with the implicit double conversion. b = 3.5 becomes (3.5,
        ' 0), c = a + b is (4.5, 2), and c += 1 converts 1 to (1, 0) before adding, giving (5.5,
        ' 2).
        Dim output As String = CompileAndRun(
            "using System;" & vbLf &
            "struct Complex { public double Re, Im; public Complex(double re, double im) { Re = re; Im = im; }" & vbLf &
            "  public static Complex operator +(Complex a, Complex b) { return new Complex(a.Re + b.Re, a.Im + b.Im); } public static Complex operator -(Complex a) { return new Complex(-a.Re, -a.Im); }" & vbLf &
            "  public static bool operator ==(Complex a, Complex b) { return a.Re == b.Re && a.Im == b.Im; } public static bool operator !=(Complex a, Complex b) { return !(a == b); }" & vbLf &
            "  public static implicit operator Complex(double d) { return new Complex(d, 0); } public static explicit operator double(Complex c) { return c.Re; }" & vbLf &
            "  public override bool Equals(object o) { return o is Complex && this == (Complex)o; } public override int GetHashCode() { return 0; } public override string ToString() { return ""("" + Re + "", "" + Im + "")""; } }" & vbLf &
            "class Clock { EventHandler h; public event EventHandler Tick { add { Console.Write(""add;""); h += value; } remove { h -= value; } } public void Fire() { if (h != null) h(this, EventArgs.Empty); } }" & vbLf &
            "class P { static void OnTick(object s, EventArgs e) { Console.Write(""tick;""); } static string S(int? x) { return x.HasValue ? x.Value.ToString() : ""null""; }" & vbLf &
            "  static string W(int? x) { switch (x) { case 0: return ""z""; case null: return ""n""; default: return ""d""; } }" & vbLf &
            "  static void Main() { Complex a = new Complex(1, 2); Complex b = 3.5; Complex c = a + b; c += 1; Console.WriteLine(c + "" "" + (c == new Complex(5.5, 2)) + "" "" + (a != c) + "" "" + -a + (double)c);" & vbLf &
            "    Complex? cn = a, cz = null; int? x = 5, y = null; long? l = x; x++; Console.WriteLine(S(x + y) + "" "" + S(x * 2) + "" "" + (y ?? -1) + "" "" + (x ?? 0) + "" "" + (l + 1) + "" "" + S(-y));" & vbLf &
            "    Console.WriteLine((x > 3) + "" "" + (y > 3) + "" "" + (y == null) + "" "" + (x != null) + "" "" + (x == 6) + "" "" + (int)x + (object)y + (y == x) + S((object)x as int?) + S((object)""s"" as int?) + (cn + cn) + (cn == cz) + (cz + cn) + (-cn) + (x << 2) + (y >> 1) + (y ?? 2.5) + (x ?? 0.5));" & vbLf &
            "    Clock k = new Clock(); k.Tick += OnTick; k.Fire(); k.Tick -= OnTick; k.Fire(); Console.WriteLine(new DateTime(2020, 1, 2) - new DateTime(2020, 1, 1) + W(null) + W(0) + W(7)); } }")
        ' Nullable lifting: x++ turns 5 into 6 while l keeps the 5 it copied earlier, so l + 1 is
        ' 6. Arithmetic with y (null) yields null, which S prints as "null" and concatenation as
        ' empty text, and y > 3 is False rather than null. Casting y to object gives Nothing,
        ' adding nothing to the string. Only the first Fire prints "tick;" because OnTick is
        ' removed before the second. The DateTime difference prints as 1.00:00:00.
        Assert.Equal("(5.5, 2) True True (-1, -2)5.5" & vbLf & "null 12 -1 6 6 null" & vbLf & "True False True True True 6False6null(2, 4)False(-1, -2)242.56" & vbLf & "add;tick;1.00:00:00nzd" & vbLf & "exit 0", output)
    End Sub

    <Fact>
    Public Sub UnsafeCodeGotoAndTheProjectsExtensions()
        ' Because of #define ON, the call to C.On is kept. The call to C.Off, conditional on the
        ' undefined OFF, is dropped together with its argument, so only "on;" is printed.
        Dim output As String = CompileAndRun(
            "#define ON" & vbLf & "using System; using System.Collections.Generic;" & vbLf &
            "struct Pt { public int X, Y; }" & vbLf &
            "class C { [System.Diagnostics.Conditional(""ON"")] public static void On(string s) { Console.Write(s); } [System.Diagnostics.Conditional(""OFF"")] public static void Off(string s) { Console.Write(s); } }" & vbLf &
            "enum Lv { Lo, Hi } class Nest { public enum Kd { K1, K2 } } class InfoAttribute : Attribute { public Lv L; public int[] N; public Nest.Kd K; public InfoAttribute(Lv l) { L = l; } } class At { [Info(Lv.Hi, N = new int[] { 1, 2 }, K = Nest.Kd.K2)] public void M([Info(Lv.Lo)] int x) { } }" & vbLf &
            "class P { static unsafe int Sum(int[] a) { int s = 0; fixed (int* p = a) { for (int* q = p; q < p + a.Length; q++) s += *q; p[0] = 100; } return s; }" & vbLf &
            "  static int Loop(int n) { int i = 0, sum = 0; top: if (i >= n) goto done; sum += i; i++; goto top; done: return sum; }" & vbLf &
            "  static string Sw(int k) { switch (k) { case 1: goto case 2; case 2: return ""low""; default: return ""high""; } }" & vbLf &
            "  pure static int Twice(object`read x) { return 2 * (int)x; } isolated async static void Log(string`const s) { Console.WriteLine(s); }" & vbLf &
            "  static unsafe void Main() { int[] a = { 1, 2, 3, 4 }; Console.WriteLine(Sum(a) + "" "" + a[0]);" & vbLf &
            "    Pt pt; pt.X = 1; pt.Y = 2; Pt* pp = &pt; pp->X = 7; pp->Y += pp->X; int n = 5; int* pn = &n; *pn += 1; (*pn)++;" & vbLf &
            "    Console.WriteLine(pt.X + "","" + pt.Y + "" "" + n + "" "" + sizeof(Pt) + "" "" + (pn != null) + "" "" + Loop(5) + Sw(1) + Sw(3));" & vbLf &
            "    List<int> l = new List<int>(); l.Add(1); l.Add(2); int t = 0; interleave (int x in l) { t += x * 10; } interleave { t += 1; t *= 2; } shared { t--; } System.Reflection.MethodInfo mi = typeof(At).GetMethod(""M""); InfoAttribute ia = (InfoAttribute)mi.GetCustomAttributes(false)[0];" & vbLf &
            "    Console.Write(ia.L + """" + ia.N.Length + ((InfoAttribute)mi.GetParameters()[0].GetCustomAttributes(false)[0]).L + ia.K + "";""); C.On(""on;""); C.Off(""off;""); System.Diagnostics.Trace.Assert(t++ < 0); Log(""t="" + t + "" "" + Twice(21)); } }")
        ' Sum reads 1+2+3+4 = 10 through the pinned pointer and then writes 100 into a[0]. Sum(a)
        ' is evaluated before a[0] is read, which gives "10 100". Through pp, X becomes 7 and Y
        ' becomes 2 + 7 = 9. n goes 5, 6, 7 through pn. sizeof(Pt) is 8 for two ints. Loop(5) sums
        ' 0..4 = 10, and Sw(1) reaches "low" through goto case. The reflected attributes give Hi,
        ' a two-item array, Lo from the parameter, and K2.
        Assert.Equal("10 100" & vbLf & "7,9 7 8 True 10lowhigh" & vbLf & "Hi2LoK2;on;t=61 42" & vbLf & "exit 0", output)
    End Sub

    <Fact>
    Public Sub GenericLibraryUsedByAnExe()
        ' The library's Stack<T> carries an IComparable<T> constraint, and the bad program below
        ' relies on it being readable from the compiled dll.
        Dim library As String = Source("using System; namespace Lib { public class Stack<T> where T : IComparable<T> { T[] items = new T[8]; int n; public void Push(T x) { items[n++] = x; } public T Pop() { return items[--n]; }" & vbLf &
            "  public T Max() { T m = items[0]; for (int i = 1; i < n; i++) if (items[i].CompareTo(m) > 0) m = items[i]; return m; } } public static class Algo { public static T Max<T>(T a, T b) where T : IComparable<T> { return a.CompareTo(b) >= 0 ? a : b; } } }")
        Dim dll As String = Path.ChangeExtension(library, ".dll")
        ' -out: names the dll file to produce. The first item of Run's result is compared with 0
        ' as the success status.
        Assert.Equal(0, Run("-out:" & dll, library).Item1)
        Dim main As String = Source("using Lib; class P { static void Main() { Stack<int> s = new Stack<int>(); s.Push(3); s.Push(9); s.Push(4); System.Console.WriteLine(s.Max() + "" "" + s.Pop() + Algo.Max(""pear"", ""apple"")); } }")
        Dim exe As String = Path.ChangeExtension(main, ".exe")
        ' -reference: makes Lib's types visible to the exe, whose own output path is set with
        ' -out:.
        Assert.Equal(0, Run("-reference:" & dll, "-out:" & exe, main).Item1)
        ' After pushing 3, 9 and 4, Max scans the items and finds 9 before Pop removes 4.
        ' Algo.Max("pear", "apple") picks "pear" because it compares greater.
        Assert.Equal("9 4pear" & vbLf & "exit 0", Execute(exe, ""))
        Dim bad As String = Source("using Lib; class X { } class P { static void Main() { Stack<X> s = null; } }")
        ' Column 55 is where Stack<X> starts in the one-line source. The message names the type
        ' with the library's namespace, Lib.Stack<T>, and the check reads the third item of Run's
        ' result.
        Assert.Contains(bad & "(1,55): error: The type 'X' must be convertible to 'System.IComparable<X>' in order to use it as parameter 'T' in the generic type or method 'Lib.Stack<T>'", Run("-reference:" & dll, bad).Item3)
    End Sub

    <Fact>
    Public Sub ClosuresIteratorsAndNestedTypesInGenericsAccessorModifiersAndSmallerRules()
        ' Push links each node at the head, so o holds b and then a. Map therefore yields length 1
        ' plus Count 2, that is 3, twice, and At()(1) follows one Next to reach "a". The trailing
        ' "-3.0" switches on the lambdas, extension method and auto-property used here.
        Dim output As String = CompileAndRun(
            "using System; using System.Collections.Generic;" & vbLf &
            "static class Ext { public static string Add(this List<int> l, string s) { return s + l.Count; } }" & vbLf &
            "class Res : IDisposable { public void Dispose() { Console.Write(""disposed ""); } }" & vbLf &
            "class Outer<T> { public class Node { public T V; public Node Next; } Node head; public int Count { get; private set; }" & vbLf &
            "  public void Push(T v) { Node n = new Node(); n.V = v; n.Next = head; head = n; Count++; }" & vbLf &
            "  public IEnumerable<T> Items() { for (Node n = head; n != null; n = n.Next) yield return n.V; }" & vbLf &
            "  public Func<int, T> At() { return delegate(int k) { Node n = head; while (k-- > 0) n = n.Next; return n.V; }; }" & vbLf &
            "  public IEnumerable<U> Map<U>(Func<T, U> f) { foreach (T x in Items()) yield return f(x); } }" & vbLf &
            "class P { static bool IsNull<T>(T x) { return x == null; } static string S(bool? b) { return b.HasValue ? b.Value.ToString() : ""null""; }" & vbLf &
            "  static void Main() { Outer<string> o = new Outer<string>(); o.Push(""a""); o.Push(""b""); Outer<string>.Node n = new Outer<string>.Node(); n.V = ""c"";" & vbLf &
            "    foreach (int x in o.Map(s => s.Length + o.Count)) Console.Write(x); Console.WriteLine("" "" + o.At()(1) + n.V + o.Count + IsNull<string>(null) + IsNull(0));" & vbLf &
            "    bool? t = true, f = false, u = null; Console.WriteLine(S(f & u) + S(t & u) + S(t | u) + S(f | u) + "" "" + new List<int>().Add(""n""));" & vbLf &
            "    Func<string> g; using (Res r = new Res()) g = () => r.ToString(); Console.WriteLine(g()); } }", "-3.0")
        ' Lifted bool? logic: false & null is False and true | null is True, while true & null and
        ' false | null stay null. new List<int>().Add("n") binds to the extension method because
        ' List's own Add takes an int, giving "n0". The lambda captures r, so after the using
        ' block has printed "disposed " it still returns "Res".
        Assert.Equal("33 ac2TrueFalse" & vbLf & "FalsenullTruenull n0" & vbLf & "disposed Res" & vbLf & "exit 0", output)
    End Sub

    <Fact>
    Public Sub MisusedGenericsOperatorsPointersLabelsAndAccessAreReported()
        ' Every line holds constructs that qc must reject. The expected positions below refer to
        ' the line and column of each construct in this text.
        Dim file As String = Source(
            "using System;" & vbLf &
            "interface I { void M(); } class C : I { void I.M() { } void I.N() { } }" & vbLf &
            "class D { public Complex F() { return null; } }" & vbLf &
            "struct Complex { public Complex operator +(Complex a, Complex b) { return a; } public static bool operator ==(Complex a, Complex b) { return true; } }" & vbLf &
            "class G<T> where T : struct { public T Make() { return new T(); } } class H<T> { public T Make() { return new T(); } }" & vbLf &
            "class P { static void Main() { G<string> g = null; int* p = null; object o = null; object* q = null; goto nowhere; } }" & vbLf &
            "class A { int secret; protected int prot; class Hidden { } public int P { get { return 0; } private set { } } A(int x) { } public A() { } public int Q { private get { return 0; } private set { } } }" & vbLf &
            "class B { void M(A a) { int x = a.secret + a.prot; A.Hidden h = null; a.P = 1; A b = new A(1); } }")
        Dim r = Run(file)
        ' The compile must fail. Each expected diagnostic is then checked by substring, so their
        ' order and any additional messages do not affect the test.
        Assert.NotEqual(0, r.Item1)
        ' Each entry pairs a position with a message. For example, (4,18) points at the non-static
        ' operator +, (6,84) at the object* pointer, and (8,86) at the call to the private A(int)
        ' constructor.
        For Each expected As String In {"(2,61): error: 'C.I.N()' in explicit interface declaration is not a member of interface",
                                        "(3,39): error: Cannot convert null to 'Complex' because it is a value type",
                                        "(4,18): error: User-defined operator 'Complex.operator +' must be declared static and public",
                                        "(4,80): error: The operator 'Complex.operator ==' requires a matching operator '!=' to also be defined",
                                        "(5,107): error: Cannot create an instance of the variable type 'T' because it does not have the new() constraint",
                                        "(6,32): error: The type 'string' must be a non-nullable value type in order to use it as parameter 'T' in the generic type or method 'G<T>'",
                                        "(6,84): error: Cannot take the address of, get the size of, or declare a pointer to a managed type ('object')",
                                        "(6,102): error: No such label 'nowhere' within the scope of the goto statement",
                                        "(7,139): error: Cannot specify accessibility modifiers for both accessors of the property or indexer 'A.Q'",
                                        "(8,33): error: 'A.secret' is inaccessible due to its protection level",
                                        "(8,44): error: 'A.prot' is inaccessible due to its protection level",
                                        "(8,52): error: 'A.Hidden' is inaccessible due to its protection level",
                                        "(8,71): error: The property or indexer 'A.P' cannot be used in this context because the set accessor is inaccessible",
                                        "(8,86): error: 'A.A(int)' is inaccessible due to its protection level"}
            ' Prefixing the file path ties each message to this source file and not just to a
            ' matching position.
            Assert.Contains(file & expected, r.Item3)
        Next
    End Sub
End Class
