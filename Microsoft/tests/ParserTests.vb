' Drives the generated preprocessor and C# 2.0 parsers on small sources. The tests check the trees
' the parsers build, the positions they record, how a syntax error is reported and recovered from,
' and the token stream the lexer gives on its own. Helpers parse text with a fresh parser and dig
' statements out of the first method of a class. Each test gives its own ErrorReporter over a
' StringWriter, so messages stay in memory and ErrorCount can be checked.
Imports System.Collections.Generic
Imports System.IO
Imports Microsoft.Languages.CSharp
Imports Microsoft.Modeling.Languages
Imports Microsoft.Modeling.Languages.Expressions
Imports Microsoft.Modeling.Languages.Namespaces
Imports Microsoft.Modeling.Languages.Statements
Imports Microsoft.Modeling.Languages.TypeMembers
Imports Microsoft.Modeling.Languages.Types
Imports Microsoft.Modeling.Preprocessor
Imports Xunit

''' <summary>
''' The parser runtime and lexer, driven through the generated parsers.
''' </summary>
Public Class ParserTests

    ''' <summary>
    ''' Making the parser checks the grammar's numbering against the generated bindings (it throws
    ''' on a difference); the lexer takes only the tokens the parser accepts, so "true" is the
    ''' keyword, and region text keeps its blank since the region rule takes no interleave.
    ''' </summary>
    <Fact>
    Public Sub PreprocessorDirectivesParse()
        Dim parser As LexerParser = New CSharpPreprocessorParser()
        Dim reporter As New ErrorReporter(New StringWriter())
        ' The condition parses as DEBUG && (!true); the trailing // comment is skipped and is not
        ' part of the expression.
        Dim d As PreprocessorIfDirective = parser.Parse(Of PreprocessorIfDirective)("t.cs", New StringReader("#if DEBUG && !true // note" & vbLf), reporter)
        Dim e As PreprocessorBinaryExpression = DirectCast(d.Condition, PreprocessorBinaryExpression)
        Assert.Equal("DEBUG", DirectCast(e.Left, PreprocessorSymbolExpression).Symbol)
        ' true comes back as a simple expression under the negation, not as a symbol named true.
        Assert.IsType(Of PreprocessorSimpleExpression)(DirectCast(e.Right, PreprocessorNegationExpression).Operand)
        Assert.Equal(1, d.StartLine)
        Dim r As PreprocessorRegionDirective = parser.Parse(Of PreprocessorRegionDirective)("t.cs", New StringReader("  #region Foo Bar" & vbLf), reporter)
        Assert.Equal(" Foo Bar", r.Text)
        ' Columns count from 1, so the two leading spaces put the region directive at column 3.
        Assert.Equal(3, r.StartColumn)
        ' Both parses shared this reporter, so zero here covers both directives.
        Assert.Equal(0, reporter.ErrorCount)
    End Sub

    Private Shared Function ParseCSharp(ByVal source As String, ByVal reporter As ErrorReporter) As CompilationUnit
        ' Each call makes a fresh C# 2.0 parser and asks it for a CompilationUnit as the start
        ' type.
        Dim parser As LexerParser = New CCSharp20Parser()
        Return parser.Parse(Of CompilationUnit)("t.cs", New StringReader(source), reporter)
    End Function

    Private Shared Function Body(ByVal unit As CompilationUnit, ByVal typeIndex As Integer) As List(Of IStatement)
        ' Assumes the declaration at typeIndex is a class whose first member is a method with a
        ' body; any other shape fails with an InvalidCastException.
        Dim c As ClassDeclaration = DirectCast(unit.Declarations(typeIndex), ClassDeclaration)
        Return DirectCast(c.Members(0), MethodDeclaration).Body.Statements
    End Function

    Private Shared Function Value(ByVal statement As IStatement) As IExpression
        ' Takes the right-hand side of a statement of the form x = expr; any other statement kind
        ' throws InvalidCastException.
        Return DirectCast(DirectCast(statement, ExpressionStatement).Expression, Assignment).Value
    End Function

    ''' <summary>
    ''' The C# parser (its numbering checked when it is made) builds the tree the C# rules give:
    ''' a shift from "&gt; &gt;", * binding tighter than +, generic calls, a cast, "(a) - b" as a
    ''' subtraction, the else of the inner if, a &lt;&lt; b &gt;&gt; c grouped left, (d) - (a) * b no cast;
    ''' positions are 1-based.
    ''' </summary>
    <Fact>
    Public Sub CSharpParsesIntoTheExpectedTree()
        Dim reporter As New ErrorReporter(New StringWriter())
        ' Statements 0 to 8 are the nine lines of M in order, and the checks below index them that
        ' way.
        Dim unit As CompilationUnit = ParseCSharp(
            "class A {" & vbLf & " void M() {" & vbLf & "  x = a >> b;" & vbLf & "  y = a + b * c;" & vbLf &
            "  F<int>(a < b, c > d);" & vbLf & "  z = (T)w;" & vbLf & "  z = (a) - b;" & vbLf & "  F(a < b, c > (d));" & vbLf & "  if (a) if (b) x = 1; else x = 2;" & vbLf & "  x = a << b >> c;" & vbLf & "  z = (d) - (a) * b;" & vbLf & " }" & vbLf & "}", reporter)
        Assert.Equal(0, reporter.ErrorCount)
        Dim statements As List(Of IStatement) = Body(unit, 0)
        Assert.Equal(PrimitiveOperator.RightShift, DirectCast(Value(statements(0)), BinaryExpression).Operator)
        Assert.Equal(3, DirectCast(statements(0), Ast).StartLine)
        Assert.Equal(3, DirectCast(statements(0), Ast).StartColumn)
        Dim sum As BinaryExpression = DirectCast(Value(statements(1)), BinaryExpression)
        Assert.Equal(PrimitiveOperator.Plus, sum.Operator)
        Assert.Equal(PrimitiveOperator.Multiply, DirectCast(sum.Right, BinaryExpression).Operator)
        ' F<int>(...) is a generic call, so the < and > inside the argument list are comparisons:
        ' the first argument is a < b.
        Dim [call] As InvocationExpression = DirectCast(DirectCast(statements(2), ExpressionStatement).Expression, InvocationExpression)
        Assert.IsType(Of GenericMethodExpression)([call].Target)
        Assert.Equal(PrimitiveOperator.LessThan, DirectCast([call].Arguments(0), BinaryExpression).Operator)
        Assert.IsType(Of CastExpression)(Value(statements(3)))
        Assert.Equal(PrimitiveOperator.Minus, DirectCast(Value(statements(4)), BinaryExpression).Operator)
        ' a < b, c > (d) is read as a single argument: a call of the generic method a<b, c> with
        ' argument d, because > is followed by (.
        [call] = DirectCast(DirectCast(statements(5), ExpressionStatement).Expression, InvocationExpression)
        Assert.IsType(Of GenericMethodExpression)(DirectCast([call].Arguments(0), InvocationExpression).Target)
        Dim outer As IfStatement = DirectCast(statements(6), IfStatement)
        ' The else binds to the nearest if, so the outer if has none and the inner if owns it.
        Assert.Null(outer.ElseStatement)
        Assert.NotNull(DirectCast(outer.ThenStatement, IfStatement).ElseStatement)
        ' a << b >> c groups left: the root is the right shift, and its left operand is a << b.
        Assert.Equal(PrimitiveOperator.LeftShift, DirectCast(DirectCast(Value(statements(7)), BinaryExpression).Left, BinaryExpression).Operator)
        Dim difference As BinaryExpression = DirectCast(Value(statements(8)), BinaryExpression)
        ' The root is a subtraction whose right side is (a) * b, so (d) is not taken as a cast of
        ' -(a) * b.
        Assert.Equal(PrimitiveOperator.Multiply, DirectCast(difference.Right, BinaryExpression).Operator)
    End Sub

    ''' <summary>
    ''' Joins the runtime type names of the items with single spaces, so a whole list of nodes can
    ''' be compared as one string; an empty sequence gives an empty string.
    ''' </summary>
    Private Shared Function Kinds(ByVal items As IEnumerable) As String
        Dim names As New List(Of String)
        For Each item As Object In items
            names.Add(item.GetType().Name)
        Next
        Return String.Join(" ", names.ToArray())
    End Function

    ''' <summary>A C# 2.0 file with every kind of declaration, statement and literal.</summary>
    Friend Const CSharp20Source As String = "using System; using IO = System.IO;
[assembly: Title(""t"")]
namespace N.M {
  public delegate int D<T>(T x);
  enum E : byte { A, B = 2 }
  interface I<T> { int P { get; } void F(ref int a); event D<int> Ev; int this[int i] { get; } }
  struct S { public int X; }
  [Serializable] public sealed class C<T> : B, I<T> where T : B {
    const int K = 1;
    static readonly string s = null;
    public event EventHandler Ev;
    public C(int a) : base(a) { }
    public int P { get { return 0; } set { } }
    public int this[int i] { get { return i; } }
    public static C<T> operator +(C<T> a, C<T> b) { return a; }
    protected internal virtual void M<U>(ref int r, out int o, params object[] p) where U : T {
      int x = 1; const int z = 2; ; x = a; L: x++; { }
      if (x < y) x = 1; else x = 2;
      switch (x) { case 1: break; default: goto case 1; }
      while (x > 0) continue;
      do x--; while (x > 0);
      for (int i = 0; i < 10; i++) { }
      foreach (int e in list) { }
      goto L; break; continue; goto default; throw e;
      try { } catch (Exception ex) { } catch { } finally { }
      checked { } unchecked { } lock (this) { } using (IDisposable d = null) { }
      yield return x; yield break; fixed (int* q = &x) { } return;
    }
    void X() {
      x = a.b(); x = a ? b : c; D<int> d = delegate(int v) { return v; };
      x = 12; x = 0x1F; x = 3L; x = 4u; x = 1.5; x = 2.5f; x = 3.5m; x = 1e3; x = 'c'; x = '\n'; x = ""s\t""; x = @""v\""; x = true; x = false; x = null;
    }
  }
}"

    ''' <summary>
    ''' The C# 2.0 file parses into the tree its constructs give (through Parse(fileName), as the
    ''' generated parser offers it).
    ''' </summary>
    <Fact>
    Public Sub CSharp20FileParsesIntoTheRightTree()
        ' Parse(fileName) reads from disk, so the source goes through a temporary file that is
        ' deleted once parsing returns.
        Dim file As String = Path.GetTempFileName()
        System.IO.File.WriteAllText(file, CSharp20Source)
        Dim unit As CompilationUnit = New CCSharp20Parser().Parse(file)
        System.IO.File.Delete(file)
        ' Usings(1) is the alias directive using IO = System.IO; the plain using System is index
        ' 0.
        Assert.Equal("IO", CStr(unit.Usings(1).AliasName.Value))
        ' The assembly attribute section is the unit's first declaration, ahead of the namespace
        ' at index 1.
        Assert.Equal(EAttributeTargets.Assembly, DirectCast(unit.Declarations(0), AttributeSection).Target)
        Dim types As List(Of IDeclaration) = DirectCast(unit.Declarations(1), NamespaceDeclaration).Body.Declarations
        Assert.Equal("DelegateDeclaration EnumDeclaration InterfaceDeclaration StructDeclaration ClassDeclaration", Kinds(types))
        Assert.Equal("T", CStr(DirectCast(types(0), DelegateDeclaration).TypeParameters(0).Name))
        ' Members(1) is B = 2; its explicit value is a literal holding the Integer 2.
        Assert.Equal(CObj(2), DirectCast(DirectCast(types(1), EnumDeclaration).Members(1).Value, Literal).Value)
        Assert.Equal("InterfacePropertyDeclaration InterfaceMethodDeclaration InterfaceEventDeclaration InterfaceIndexerDeclaration", Kinds(DirectCast(types(2), InterfaceDeclaration).Members))
        Dim c As ClassDeclaration = DirectCast(types(4), ClassDeclaration)
        Assert.Equal("C", CStr(c.Name))
        ' Modifiers keep source order, and [Serializable] is held apart in Attributes. B and I<T>
        ' are the two base types, and the where clause is the one constraint.
        Assert.Equal(New MemberModifierCode() {MemberModifierCode.Public, MemberModifierCode.Sealed}, c.Modifiers.ToArray())
        Assert.Equal(1, c.Attributes.Count)
        Assert.Equal(2, c.BaseTypes.Count)
        Assert.Equal("T", CStr(c.Constraints(0).Name))
        ' The operator + is parsed as a MethodDeclaration, so the class ends with three of them:
        ' the operator, M<U> and X.
        Assert.Equal("ConstantDeclaration FieldDeclaration EventDeclaration ConstructorDeclaration PropertyDeclaration IndexerDeclaration MethodDeclaration MethodDeclaration MethodDeclaration", Kinds(c.Members))
        ' The : base(a) initializer records its kind as the text "base".
        Assert.Equal("base", DirectCast(c.Members(3), ConstructorDeclaration).Declarator.Initializer.Kind)
        Assert.Equal(PrimitiveOperator.Plus, DirectCast(c.Members(6), MethodDeclaration).Header.Operator)
        Dim m As MethodDeclaration = DirectCast(c.Members(7), MethodDeclaration)
        Assert.Equal(New MemberModifierCode() {MemberModifierCode.Protected, MemberModifierCode.Internal, MemberModifierCode.Virtual}, m.Header.Modifiers.ToArray())
        Assert.Equal("U", CStr(m.Header.TypeParameters(0).Name))
        Assert.Equal(VariableProperty.Ref, m.Header.Parameters.Parameters(0).Modifier)
        Assert.Equal(VariableProperty.Out, m.Header.Parameters.Parameters(1).Modifier)
        ' params object[] p is held apart as ParameterArray, not among the ordinary Parameters.
        Assert.Equal("p", CStr(m.Header.Parameters.ParameterArray.Name))
        ' The grammar's do statement takes no ";": an empty statement follows it.
        Assert.Equal("LocalVariableDeclaration LocalConstantDeclaration EmptyStatement ExpressionStatement LabeledStatement Block " &
            "IfStatement SwitchStatement WhileStatement DoStatement EmptyStatement ForStatement ForeachStatement " &
            "GotoStatement BreakStatement ContinueStatement GotoCaseStatement ThrowStatement TryStatement " &
            "OverflowControlStatement OverflowControlStatement LockStatement UsingStatement YieldReturnStatement YieldBreakStatement FixedStatement ReturnStatement", Kinds(m.Body.Statements))
        ' X's statements are a call, a conditional, a delegate local, and then fifteen literal
        ' assignments from index 3 on.
        Dim x As List(Of IStatement) = DirectCast(c.Members(8), MethodDeclaration).Body.Statements
        Assert.IsType(Of MemberAccess)(DirectCast(Value(x(0)), InvocationExpression).Target)
        Assert.IsType(Of ConditionalExpression)(Value(x(1)))
        Assert.IsType(Of ClosureExpression)(DirectCast(x(2), LocalVariableDeclaration).Declarators(0).Initializer)
        Dim values As New List(Of Object)
        ' Each assignment from index 3 holds a literal, and the loop collects their decoded values
        ' in source order.
        For i As Integer = 3 To x.Count - 1
            values.Add(DirectCast(Value(x(i)), Literal).Value)
        Next
        ' 0x1F decodes to 31 and 1e3 to the Double 1000.0. The verbatim @"v\" keeps its backslash,
        ' while "s\t" turns \t into a tab, and null decodes to Nothing.
        Assert.Equal(New Object() {12, 31, 3L, 4UI, 1.5, 2.5F, 3.5D, 1000.0, "c"c, ChrW(10), "s" & vbTab, "v\", True, False, Nothing}, values.ToArray())
    End Sub

    ''' <summary>A bad statement is reported with its position; the statements and class after it are kept.</summary>
    <Fact>
    Public Sub SyntaxErrorIsReportedAndParsingGoesOn()
        Dim output As New StringWriter()
        Dim reporter As New ErrorReporter(output)
        Dim unit As CompilationUnit = ParseCSharp(
            "class A {" & vbLf & " void M() {" & vbLf & "  a = 1;" & vbLf & "  a = = 2;" & vbLf & "  a = 3;" & vbLf & " }" & vbLf & "}" & vbLf & "class B { }", reporter)
        Assert.Equal(1, reporter.ErrorCount)
        ' Messages take the form file(line,column): error: followed by the text.
        Assert.StartsWith("t.cs(4,7): error: ", output.ToString())
        Dim statements As List(Of IStatement) = Body(unit, 0)
        ' Recovery keeps all three statements: the bad one stays in place as an error node between
        ' a = 1 and a = 3.
        Assert.Equal(3, statements.Count)
        Assert.True(DirectCast(statements(1), Ast).IsError)
        ' Parsing resumed after the error, so class B is still the unit's second declaration.
        Assert.Equal("B", CStr(DirectCast(unit.Declarations(1), ClassDeclaration).Name))
    End Sub

    ''' <summary>
    ''' Alone, the lexer takes the longest match (intx is a name), ends a comment at its first
    ''' "*/" even after several "*" (/** a **/, /*****/), and has no "&gt;&gt;" token;
    ''' driven by the parser, a keyword is a name where only a name fits (int get, Type type) and
    ''' "x &gt;&gt;= 2" is read as "&gt; &gt; =", not "&gt; &gt;=".
    ''' </summary>
    <Fact>
    Public Sub LexerTakesKeywordsAndAngles()
        Dim parser As LexerParser = New CCSharp20Parser()
        Dim file As String = Path.GetTempFileName()
        System.IO.File.WriteAllText(file, "List<List<int>> intx; /** banner **/ int w; /*****/ int v; /* c */")
        Dim output As New StringWriter()
        ' Runs the parser's lexer alone over the file, writing one line per token as (line,column)
        ' kind text.
        TokenReader.PrintTokens(output, DirectCast(parser.Lexer, Lexer), file, New ErrorReporter(New StringWriter()), False)
        System.IO.File.Delete(file)
        ' Splitting on the platform newline and dropping empty entries leaves exactly the token
        ' lines.
        Dim lines As String() = output.ToString().Split(New String() {Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal(New String() {"(1,1) Identifier List", "(1,5) OAngle <", "(1,6) Identifier List", "(1,10) OAngle <", "(1,11) IntKeyword int", "(1,14) CAngle >", "(1,15) CAngle >", "(1,17) Identifier intx", "(1,21) Semicolon ;",
            "(1,38) IntKeyword int", "(1,42) Identifier w", "(1,43) Semicolon ;", "(1,53) IntKeyword int", "(1,57) Identifier v", "(1,58) Semicolon ;"}, lines)
        Dim reporter As New ErrorReporter(New StringWriter())
        Dim unit As CompilationUnit = ParseCSharp("class A { void M() { x >>= 2; int get = 1; Type type; } }", reporter)
        Assert.Equal(0, reporter.ErrorCount)
        Dim statements As List(Of IStatement) = Body(unit, 0)
        ' x >>= 2 comes back as an assignment whose Operator is RightShift, though it was read as
        ' >, > and =.
        Assert.Equal(PrimitiveOperator.RightShift, DirectCast(DirectCast(statements(0), ExpressionStatement).Expression, Assignment).Operator)
        ' int get = 1 and Type type both parse as declarations, giving three statements and no
        ' errors.
        Assert.Equal(3, statements.Count)
    End Sub
End Class
