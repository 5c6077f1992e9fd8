' Tests for the -3.0 mode, in which each program is compiled and run and its full console output,
' ending with the "exit 0" line, is compared with one string. One program uses only C# 2.0 syntax
' and must give the same result with and without -3.0. Another must fail with positioned errors.
' Values are packed onto few lines, so the expected strings follow C# left-to-right evaluation and
' the sequence order of each query.
Imports Xunit

''' <summary>C# 3.0 programs (-3.0): queries, lambdas, var, initializers, anonymous types and extension methods, compiled by qc and run.</summary>
Public Class CSharp30BackEndTests

    Private Const People As String =
        "using System; using System.Collections.Generic; using System.Linq;" & vbLf &
        "class Person { public string Name; public int Age { get; set; } public string City { get; set; } }" & vbLf &
        "class Order { public string Who; public double Amount; }" & vbLf

    <Fact>
    Public Sub QueriesWithWhereOrderByJoinGroupIntoAndLet()
        ' Each query form is checked in turn: where with orderby, join, group into, let, two from
        ' clauses, group join, plus several Enumerable methods called directly.
        Dim output As String = CompileAndRun(People &
            "class P { static void Main() { int[] nums = { 5, 3, 8, 1, 9, 2 };" & vbLf &
            "  var q = from n in nums where n > 2 orderby n descending select n * 10; foreach (var v in q) Console.Write(v + "" ""); Console.WriteLine();" & vbLf &
            "  var people = new List<Person> { new Person { Name = ""Ann"", Age = 31, City = ""Oslo"" }, new Person { Name = ""Bob"", Age = 25, City = ""Rome"" }, new Person { Name = ""Cid"", Age = 40, City = ""Oslo"" } };" & vbLf &
            "  var orders = new List<Order> { new Order { Who = ""Ann"", Amount = 9.5 }, new Order { Who = ""Cid"", Amount = 3 } };" & vbLf &
            "  foreach (var x in from p in people join o in orders on p.Name equals o.Who select new { p.Name, o.Amount }) Console.WriteLine(x);" & vbLf &
            "  foreach (var x in from p in people group p by p.City into c select new { City = c.Key, Count = c.Count() }) Console.Write(x.City + "" "" + x.Count + "" "");" & vbLf &
            "  foreach (var s in from p in people let twice = p.Age * 2 where twice > 60 select p.Name + twice) Console.Write(s + "" "");" & vbLf &
            "  Console.WriteLine(string.Join("","", (from a in new[] { 1, 2, 3 } from b in new[] { 10, 20 } where a != 2 select a * b).Select(v => v.ToString()).ToArray()));" & vbLf &
            "  Console.Write(people.Max(p => p.Age) + "" "" + string.Join("","", (from p in people join o in orders on p.Name equals o.Who into os select os.Sum(o => o.Amount).ToString()).ToArray()) + "" "");" & vbLf &
            "  foreach (var g in people.ToLookup(p => p.City)) Console.Write(g.Key + g.Count());" & vbLf &
            "  Console.Write(nums.ToList().Reverse<int>().First() + "" "" + new object[] { 1, ""a"" }.OfType<string>().Count() + "" "" + new[] { ""4"", ""5"" }.Select(int.Parse).Sum() + "" "" + string.Join("","", new List<int?> { 1, null }.Select(n => n.ToString()).ToArray())); } }", "-3.0")
        ' nums filtered to 5, 3, 8, 9, sorted down and multiplied by ten gives "90 80 50 30 ". The
        ' join lists Ann and Cid in people order, and the group keeps first-seen order, Oslo 2
        ' then Rome 1. The let keeps Ann (62) and Cid (80) but not Bob (50). The group join sums
        ' 9.5, then 0 for Bob's empty group, then 3. Reverse<int>() binds to Enumerable.Reverse,
        ' so First() is 2. A null int? prints empty, leaving "1,", which Write ends without a
        ' newline before "exit 0".
        Assert.Equal("90 80 50 30 " & vbLf & "{ Name = Ann, Amount = 9.5 }" & vbLf & "{ Name = Cid, Amount = 3 }" & vbLf & "Oslo 2 Rome 1 Ann62 Cid80 10,20,30,60" & vbLf & "40 9.5,0,3 Oslo2Rome12 1 9 1,exit 0", output)
    End Sub

    <Fact>
    Public Sub LambdasInitializersExtensionMethodsAndAnonymousTypes()
        ' Exercises closures over a changing local, curried lambdas, an extension method used as a
        ' method group, object and collection initializers on type parameters, and anonymous type
        ' equality.
        Dim output As String = CompileAndRun(
            "using System; using System.Collections.Generic;" & vbLf &
            "static class Ext { public static string Shout(this string s, int n) { return s.ToUpper() + new string('!', n); } }" & vbLf &
            "class Box { public List<int> Items = new List<int>(); public string Label { get { return label; } set { label = value; } } string label; }" & vbLf &
            "interface IHas { int Id { get; set; } } struct Sv : IHas { int id; public int Id { get { return id; } set { id = value; } } }" & vbLf &
            "class P { static T Apply<T>(Func<T, T> f, T x) { return f(f(x)); } static IEnumerable<object> Wrap<T>(T x) { yield return new { W = x }; }" & vbLf &
            "  static T Make<T>() where T : Box, new() { return new T { Label = ""g"", Items = { 5 } }; } static T MakeS<T>() where T : struct, IHas { return new T { Id = 8 }; }" & vbLf &
            "  static void Main() { var list = new List<int> { 4, 7, 10, 13 }; int limit = 5;" & vbLf &
            "    List<int> big = list.FindAll(x => x > limit); limit = 11; Console.WriteLine(big.Count + "" "" + list.FindAll(x => { return x > limit; }).Count);" & vbLf &
            "    Console.WriteLine(Apply(x => x * 3, 2) + "" "" + Apply((int x) => x - limit, 0) + "" "" + ""hi"".Shout(3));" & vbLf &
            "    Func<int, Func<int, int>> add = a => b => a + b; Action<string> say = s => Console.Write(s + "";""); say(""add"" + add(2)(5) + new Func<int, int>(x => x * 3)(3)); Func<int, string> sh = ""yo"".Shout; say(sh(1)); var grid = new[,] { { 1, 2 }, { 3, 4 } }; say(grid[1, 0] + """" + grid.Rank); say(Apply((long v) => v * 2, 3).GetType().Name); foreach (var w in Wrap(""s"")) say(w + """" + w.Equals(new { W = ""s"" })); say(Make<Box>().Label + Make<Box>().Items[0] + MakeS<Sv>().Id);" & vbLf &
            "    var box = new Box { Label = ""b"", Items = { 1, 2 } }; var d = new Dictionary<string, int> { { ""one"", 1 }, { ""two"", 2 } };" & vbLf &
            "    var o = new { A = 1, B = box.Label }; var same = new { A = 1, B = ""b"" };" & vbLf &
            "    Console.WriteLine(box.Items.Count + box.Label + d[""two""] + "" "" + o + "" "" + o.Equals(same) + (o.GetHashCode() == same.GetHashCode()) + o.Equals(new { A = 2, B = ""b"" })); } }", "-3.0")
        ' big is computed while limit is 5, giving 7, 10, 13, so 3. The second lambda reads limit
        ' after it became 11, so only 13 counts. Apply calls f twice: 2, 6, 18, and 0, -11, -22.
        ' Apply((long v) => ...) infers T as long, hence Int64. The anonymous { W = s } from Wrap
        ' equals a new { W = "s" } made in Main. o and same are equal and hash alike, but A = 2
        ' makes Equals False.
        Assert.Equal("3 1" & vbLf & "18 -22 HI!!!" & vbLf & "add79;YO!;32;Int64;{ W = s }True;g58;2b2 { A = 1, B = b } TrueTrueFalse" & vbLf & "exit 0", output)
    End Sub

    <Fact>
    Public Sub TheProgramWithoutQuerySyntaxCompilesAsCSharp20()
        ' Uses only anonymous methods and static Enumerable calls, with no lambda or query syntax.
        Dim text As String = "using System; using System.Collections.Generic; using System.Linq;" & vbLf &
            "class P { static void Main() { int[] nums = { 5, 3, 8, 1, 9, 2 };" & vbLf &
            "  IEnumerable<int> q = Enumerable.Select(Enumerable.OrderByDescending(Enumerable.Where(nums, delegate(int n) { return n > 2; }), delegate(int n) { return n; }), delegate(int n) { return n * 10; });" & vbLf &
            "  foreach (int v in q) Console.Write(v + "" ""); List<int> list = new List<int>(new int[] { 4, 7, 10, 13 });" & vbLf &
            "  Console.WriteLine(list.FindAll(delegate(int x) { return x % 2 == 0; }).Count); } }"
        Assert.Equal("90 80 50 30 2" & vbLf & "exit 0", CompileAndRun(text))
        ' The same text must print the same output under -3.0: 90 80 50 30, then 2 for the even
        ' items 4 and 10.
        Assert.Equal("90 80 50 30 2" & vbLf & "exit 0", CompileAndRun(text, "-3.0"))
    End Sub

    <Fact>
    Public Sub LambdaAndVarErrorsAreReportedWithTheirPositions()
        Dim file As String = Source(
            "using System; using System.Linq;" & vbLf &
            "class P { static void Main() { var f = x => x; Func<int, int> g = x => x + ""a"";" & vbLf &
            "  int[] nums = { 1 }; var q = nums.Where(n => n.Foo); object o = () => 1; var w = nums.Frob(); } }")
        ' Run with -3.0 is needed so that var and lambdas are parsed at all, and the failure comes
        ' from type checking.
        Dim r = Run("-3.0", file)
        Assert.NotEqual(0, r.Item1)
        ' A lambda has no type of its own, so it cannot set the type of var f.
        Assert.Contains(file & "(2,36): error: Cannot assign lambda expression to an implicitly-typed local variable", r.Item3)
        ' The body x + "a" is a string, but Func<int, int> requires an int result.
        Assert.Contains(file & "(2,72): error: Cannot implicitly convert type 'string' to 'int'", r.Item3)
        Assert.Contains(file & "(3,47): error: 'int' does not contain a definition for 'Foo'", r.Item3)
        ' A lambda converts only to a delegate type, and object is not one.
        Assert.Contains(file & "(3,66): error: Cannot convert lambda expression to type 'object' because it is not a delegate type", r.Item3)
        ' No instance or imported extension method named Frob exists for int[], so this lookup
        ' fails as well.
        Assert.Contains(file & "(3,83): error: 'int[]' does not contain a definition for 'Frob'", r.Item3)
    End Sub
End Class
