' Checks how QueryTranslator rewrites C# 3.0 query expressions into chains of method calls with
' lambdas. Translate parses a method body of var declarations, runs the translator over a one-unit
' forest, and returns each declaration's initializer as rewritten in place. Render prints those
' trees back as compact C#, so each query is compared as one string. Within one translation the
' transparent identifier numbers keep rising from query to query: t0 in a, t1 and t2 in c, t3 in
' e.
Imports System.IO
Imports Microsoft.Modeling.Languages
Imports Microsoft.Modeling.Languages.Expressions
Imports Microsoft.Modeling.Languages.Namespaces
Imports Microsoft.Modeling.Languages.Statements
Imports Microsoft.Modeling.Languages.Tools.QueryRewrite
Imports Microsoft.Modeling.Languages.TypeMembers
Imports Microsoft.Modeling.Languages.Types
Imports Xunit

''' <summary>
''' Query expressions parsed by the C# 3.0 parser, rewritten by QueryTranslator into method calls,
''' each rendered back as C# (transparent identifiers "&lt;&gt;h__TransparentIdentifierN" shown as tN).
''' </summary>
Public Class QueryTranslatorTests

    ''' <summary>The initializers of the local variables declared by <paramref name="statements"/>, translated.</summary>
    Private Shared Function Translate(ByVal statements As String) As List(Of IExpression)
        Dim reporter As New ErrorReporter(New StringWriter())
        Dim source As String = "class C { void M() {" & vbLf & statements & vbLf & "} }"
        Dim parser As LexerParser = New CCSharp30Parser()
        Dim unit As CompilationUnit = parser.Parse(Of CompilationUnit)("q.cs", New StringReader(source), reporter)
        Assert.Equal(0, reporter.ErrorCount)
        ' The translator rewrites the parsed unit in place, which is why the body is read from
        ' unit afterwards.
        Call New QueryTranslator().Translate(New CompilationForest(New List(Of CompilationUnit) From {unit}))
        Dim body As Block = DirectCast(DirectCast(unit.Declarations(0), ClassDeclaration).Members(0), MethodDeclaration).Body
        ' Every statement must be a local variable declaration; the initializer of its first
        ' declarator is the translated query.
        Return body.Statements.Select(Function(s) DirectCast(s, LocalVariableDeclaration).Declarators(0).Initializer).ToList()
    End Function

    Private Shared Function Render(ByVal node As Object) As String
        ' Renders only the node kinds the translated queries use. Any other node prints as its
        ' type name, which makes a mismatch show in the compared string.
        If TypeOf node Is InvocationExpression Then
            Dim i As InvocationExpression = DirectCast(node, InvocationExpression)
            ' Arguments can be Nothing, which renders as empty parentheses.
            Return Render(i.Target) & "(" & If(i.Arguments Is Nothing, "", String.Join(", ", i.Arguments.Select(AddressOf Render))) & ")"
        ElseIf TypeOf node Is MemberAccess Then
            Return Render(DirectCast(node, MemberAccess).Container) & "." & DirectCast(node, MemberAccess).MemberName
        ElseIf TypeOf node Is GenericMethodExpression Then
            Dim g As GenericMethodExpression = DirectCast(node, GenericMethodExpression)
            Return Render(g.Method) & "<" & String.Join(", ", g.TypeArguments.Select(AddressOf Render)) & ">"
        ElseIf TypeOf node Is ClosureExpression Then
            Dim c As ClosureExpression = DirectCast(node, ClosureExpression)
            ' Every lambda is asserted to be implicitly typed, with a body of exactly one return
            ' statement. One parameter prints bare, and more print in parentheses.
            Assert.True(c.IsLambda AndAlso c.ImplicitlyTyped)
            Dim names As String = String.Join(", ", c.Signature.Parameters.Select(Function(p) CStr(p.Name)))
            Return If(c.Signature.Parameters.Count = 1, names, "(" & names & ")") & " => " & Render(DirectCast(c.Body.Statements.Single(), ReturnStatement).Expression)
        ElseIf TypeOf node Is AnonymousObjectCreationExpression Then
            Return "new { " & String.Join(", ", DirectCast(node, AnonymousObjectCreationExpression).Members.Select(Function(m) m.Name & " = " & Render(m.Value))) & " }"
        ElseIf TypeOf node Is BinaryExpression Then
            Dim b As BinaryExpression = DirectCast(node, BinaryExpression)
            ' Only these four operators occur in the queries; any other one throws
            ' KeyNotFoundException at the lookup.
            Dim ops As New Dictionary(Of PrimitiveOperator, String) From {{PrimitiveOperator.Plus, "+"}, {PrimitiveOperator.Multiply, "*"}, {PrimitiveOperator.GreaterThan, ">"}, {PrimitiveOperator.Mod, "%"}}
            Return Render(b.Left) & " " & ops(b.Operator) & " " & Render(b.Right)
        ElseIf TypeOf node Is SimpleName Then
            Return DirectCast(node, SimpleName).Name
        ElseIf TypeOf node Is Literal Then
            ' Literals print their source text, not their value.
            Return DirectCast(node, Literal).Text
        ElseIf TypeOf node Is ScopeExpression Then
            Return DirectCast(node, ScopeExpression).Name
        End If
        Return node.GetType().Name
    End Function

    ''' <summary>from (typed), where, orderby with descending keys, select, the degenerate select.</summary>
    <Fact>
    Public Sub SimpleClausesBecomeCalls()
        ' from int x adds a Cast<Int32>() call. A select of the bare range variable is dropped
        ' when other clauses come before it (b, d) but kept when it is the whole query (c). The
        ' nested query in e is translated as well.
        Dim queries As List(Of IExpression) = Translate("var a = from x in xs" & vbLf & "  where x > 1 orderby x descending, x % 3, x + 1 descending select x * 2;
var b = from int x in xs orderby x select x;
var c = from x in xs select x;
var d = from x in xs where x > 1 select x;
var e = from x in xs select (from y in ys where y > x select y);")
        ' The first orderby key gives OrderByDescending, and the following keys give ThenBy or
        ' ThenByDescending by their own direction.
        Assert.Equal({"xs.Where(x => x > 1).OrderByDescending(x => x).ThenBy(x => x % 3).ThenByDescending(x => x + 1).Select(x => x * 2)",
                      "xs.Cast<Int32>().OrderBy(x => x)",
                      "xs.Select(x => x)",
                      "xs.Where(x => x > 1)",
                      "xs.Select(x => ys.Where(y => y > x))"}, queries.Select(Function(q) Render(q).Replace("<>h__TransparentIdentifier", "t")).ToArray())
        ' The call spans the query from its start; the method name stands at its clause (line 3).
        Dim where As InvocationExpression = DirectCast(DirectCast(DirectCast(DirectCast(queries(0), InvocationExpression).Target, MemberAccess).Container, InvocationExpression).Target, MemberAccess).Container
        Assert.Equal(New Integer() {2, 9, 3}, New Integer() {where.StartLine, where.StartColumn, DirectCast(where.Target, MemberAccess).StartLine})
        Assert.Equal(3, DirectCast(where.Arguments(0), ClosureExpression).Signature.Parameters(0).Name.StartLine)
    End Sub

    ''' <summary>let, second from, join, join into, group with and without element, into continuations.</summary>
    <Fact>
    Public Sub ClausesWithTransparentIdentifiersAndContinuations()
        ' A let or a non-final second from wraps the range variables in an anonymous object, and
        ' later clauses reach them through a transparent identifier. For example, y > 3 becomes
        ' t0.y > 3.
        Dim queries As List(Of IExpression) = Translate("var a = from x in xs let y = x * 2 where y > 3 select x + y;
var b = from x in xs from y in ys select x + y;
var c = from x in xs from int y in ys let z = x + y where z > 1 select new { x, z };
var d = from c in cs join o in os on c.Id equals o.Cid select o.Total;
var e = from c in cs join o in os on c.Id equals o.Cid into g where c.Ok select g.Count();
var f = from x in xs group x by x % 2 into h select h.Key;
var g = from c in cs group c.Name by c.Age into h where h.Key > 1 select h into k select k;")
        ' A second from followed directly by select puts the projection into SelectMany's second
        ' lambda (b). join into gives GroupJoin. group without an element selector passes only the
        ' key lambda, while group c.Name by c.Age adds c => c.Name. into starts a fresh range
        ' variable (h, k) rather than a transparent identifier.
        Assert.Equal({"xs.Select(x => new { x = x, y = x * 2 }).Where(t0 => t0.y > 3).Select(t0 => t0.x + t0.y)",
                      "xs.SelectMany(x => ys, (x, y) => x + y)",
                      "xs.SelectMany(x => ys.Cast<Int32>(), (x, y) => new { x = x, y = y }).Select(t1 => new { t1 = t1, z = t1.x + t1.y }).Where(t2 => t2.z > 1).Select(t2 => new { x = t2.t1.x, z = t2.z })",
                      "cs.Join(os, c => c.Id, o => o.Cid, (c, o) => o.Total)",
                      "cs.GroupJoin(os, c => c.Id, o => o.Cid, (c, g) => new { c = c, g = g }).Where(t3 => t3.c.Ok).Select(t3 => t3.g.Count())",
                      "xs.GroupBy(x => x % 2).Select(h => h.Key)",
                      "cs.GroupBy(c => c.Age, c => c.Name).Where(h => h.Key > 1).Select(k => k)"}, queries.Select(Function(q) Render(q).Replace("<>h__TransparentIdentifier", "t")).ToArray())
    End Sub
End Class
