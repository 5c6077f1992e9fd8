' Parses C# text with the 3.0 and 2.0 parsers and checks the trees they build. Every test goes
' through Parse, which fails the test on any reported syntax error and then returns the
' compilation unit. The first test walks down through declarations, members, statements and
' initializers, casting at each step to the node type each C# 3.0 construct should produce.
' Initializer shortens the step from a local declaration to its first initializer. The second test
' compares printed trees rather than walking them.
Imports System.IO
Imports Microsoft.Languages.CSharp
Imports Microsoft.Modeling.CSharp.CSharpTypes
Imports Microsoft.Modeling.Languages
Imports Microsoft.Modeling.Languages.Expressions
Imports Microsoft.Modeling.Languages.Namespaces
Imports Microsoft.Modeling.Languages.Queries
Imports Microsoft.Modeling.Languages.Statements
Imports Microsoft.Modeling.Languages.TypeMembers
Imports Microsoft.Modeling.Languages.Types
Imports Xunit

''' <summary>
''' The C# 3.0 parser (its numbering checked when it is made), driven as the driver's -3.0 does.
''' </summary>
Public Class CSharp30ParserTests

    ''' <summary>
    ''' Diagnostics go into a throwaway StringWriter, so only the reporter's ErrorCount shows a
    ''' failed parse. Asserting it is zero stops later casts from running on a partial tree.
    ''' </summary>
    Private Shared Function Parse(ByVal parser As LexerParser, ByVal source As String) As CompilationUnit
        Dim reporter As New ErrorReporter(New StringWriter())
        Dim unit As CompilationUnit = parser.Parse(Of CompilationUnit)("t.cs", New StringReader(source), reporter)
        Assert.Equal(0, reporter.ErrorCount)
        Return unit
    End Function

    ''' <summary>
    ''' Takes the first declarator's initializer. It throws InvalidCastException if the statement is
    ''' not a local variable declaration, so the statement index passed in must point at one.
    ''' </summary>
    Private Shared Function Initializer(ByVal statement As IStatement) As IExpression
        Return DirectCast(statement, LocalVariableDeclaration).Declarators(0).Initializer
    End Function

    ''' <summary>
    ''' Queries with every clause, lambdas of each form, var, initializers, anonymous types and an
    ''' extension method; "var" and "from" stay names where a name is meant ("from;" starts no query).
    ''' </summary>
    <Fact>
    Public Sub CSharp30FileParsesIntoTheRightTree()
        Dim unit As CompilationUnit = Parse(New CCSharp30Parser(), "static class Q {
  static int Twice(this int n) { return n * 2; }
  static void M() {
    var q = from c in cs where c.Age > 18 let n = c.Name orderby n descending, c.Age
            join o in os on c.Id equals o.Cid into g select new { n, Count = g.Count() };
    var r = from x in xs group x by x.Key into k select k.Key;
    Func<int, int> f = x => x + 1;
    Func<int, int, int> h = (a, b) => a * b;
    Func<int, int> t = (int y) => { return y; };
    var p = new Point { X = 1, Y = 2 };
    var l = new List<int> { 1, 2, 3 };
    int var = from;
  }
}")
        Dim members As List(Of IMemberDeclaration) = DirectCast(unit.Declarations(0), ClassDeclaration).Members
        ' The "this" on Twice's first parameter is what makes it an extension method, and the
        ' parser records it as the parameter's modifier.
        Assert.Equal(VariableProperty.This, DirectCast(members(0), MethodDeclaration).Header.Parameters.Parameters(0).Modifier)
        Dim body As List(Of IStatement) = DirectCast(members(1), MethodDeclaration).Body.Statements
        ' "var" is kept as a primitive-type node named "var", not as an ordinary type name.
        Assert.Equal("var", DirectCast(DirectCast(body(0), LocalVariableDeclaration).Type, CSharpPrimitiveTypeExpression).Name)
        Dim q As QueryExpression = DirectCast(Initializer(body(0)), QueryExpression)
        Assert.Equal("c", q.From.Identifier)
        Dim clauses As List(Of IQueryBodyClause) = q.Body.Clauses
        Assert.IsType(Of WhereClause)(clauses(0))
        Assert.Equal("n", DirectCast(clauses(1), LetClause).Identifier)
        Dim orderings As List(Of Ordering) = DirectCast(clauses(2), OrderByClause).Orderings
        ' "orderby n descending, c.Age" gives two orderings: the first with Ascending False and
        ' the second, which has no direction keyword, True.
        Assert.Equal(New Boolean() {False, True}, New Boolean() {orderings(0).Ascending, orderings(1).Ascending})
        Assert.Equal("g", DirectCast(clauses(3), JoinClause).IntoIdentifier)
        ' The anonymous object "new { n, Count = g.Count() }" has two members: the projected name
        ' n and the named Count.
        Assert.Equal(2, DirectCast(q.Body.SelectClause.Selector, AnonymousObjectCreationExpression).Members.Count)
        ' "group ... into k select k.Key" ends the first body with a group clause and carries its
        ' continuation in Into, whose own Body holds the select.
        Dim r As QueryBody = DirectCast(Initializer(body(1)), QueryExpression).Body
        Assert.NotNull(r.GroupClause)
        Assert.Equal("k", r.Into.Identifier)
        Assert.NotNull(r.Into.Body.SelectClause)
        Dim f As ClosureExpression = DirectCast(Initializer(body(2)), ClosureExpression)
        ' "x => x + 1" has an untyped parameter, so it is an implicitly typed lambda with one
        ' parameter.
        Assert.True(f.IsLambda AndAlso f.ImplicitlyTyped)
        Assert.Equal(1, f.Signature.Parameters.Count)
        Assert.Equal(2, DirectCast(Initializer(body(3)), ClosureExpression).Signature.Parameters.Count)
        Dim typed As ClosureExpression = DirectCast(Initializer(body(4)), ClosureExpression)
        ' "(int y) => { ... }" names its parameter type, so ImplicitlyTyped is False, and its body
        ' is a block whose first statement is the return.
        Assert.False(typed.ImplicitlyTyped)
        Assert.IsType(Of ReturnStatement)(typed.Body.Statements(0))
        ' "{ X = 1, Y = 2 }" fills MemberInitializers with 2 entries. The collection form "{ 1, 2,
        ' 3 }" fills ElementInitializers with 3.
        Assert.Equal(2, DirectCast(Initializer(body(5)), AllocExpression).Initializer.MemberInitializers.Count)
        Assert.Equal(3, DirectCast(Initializer(body(6)), AllocExpression).Initializer.ElementInitializers.Count)
        ' In "int var = from;" both contextual keywords stay identifiers: the declarator is named
        ' "var" and the initializer is the plain name "from", not a query.
        Assert.Equal("var", CStr(DirectCast(body(7), LocalVariableDeclaration).Declarators(0).Name))
        Assert.Equal("from", DirectCast(Initializer(body(7)), SimpleName).Name)
    End Sub

    ''' <summary>The C# 2.0 file of ParserTests gives the same printed tree under both parsers.</summary>
    <Fact>
    Public Sub CSharp20FileParsesTheSameUnderBothParsers()
        Dim trees As New List(Of String)
        ' The same source text is printed under each parser in turn, so trees(0) comes from the
        ' 2.0 parser and trees(1) from the 3.0 parser.
        For Each parser As LexerParser In New LexerParser() {New CCSharp20Parser(), New CCSharp30Parser()}
            Dim writer As New StringWriter()
            Parse(parser, ParserTests.CSharp20Source).Print(writer, 0)
            trees.Add(writer.ToString())
        Next
        ' Checks that the source reached an iterator statement, so the equality below compares
        ' trees that hold more than a trivial parse.
        Assert.Contains("YieldReturnStatement", trees(0))
        Assert.Equal(trees(0), trees(1))
    End Sub
End Class
