Imports System.IO
Imports Microsoft.Languages.CSharp
Imports Microsoft.Modeling.Languages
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
        Dim d As PreprocessorIfDirective = parser.Parse(Of PreprocessorIfDirective)("t.cs", New StringReader("#if DEBUG && !true // note" & vbLf), reporter)
        Dim e As PreprocessorBinaryExpression = DirectCast(d.Condition, PreprocessorBinaryExpression)
        Assert.Equal("DEBUG", DirectCast(e.Left, PreprocessorSymbolExpression).Symbol)
        Assert.IsType(Of PreprocessorSimpleExpression)(DirectCast(e.Right, PreprocessorNegationExpression).Operand)
        Assert.Equal(1, d.StartLine)
        Dim r As PreprocessorRegionDirective = parser.Parse(Of PreprocessorRegionDirective)("t.cs", New StringReader("  #region Foo Bar" & vbLf), reporter)
        Assert.Equal(" Foo Bar", r.Text)
        Assert.Equal(3, r.StartColumn)
        Assert.Equal(0, reporter.ErrorCount)
    End Sub
End Class
