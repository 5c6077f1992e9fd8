' Checks how C# literal tokens decode into .NET values. Integer literals take int, uint, long or
' ulong by size and suffix, real literals take their type by suffix, and character and string
' literals have their escapes resolved. Each test wraps a literal's text in a token and reads the
' literal's Value.
Imports Microsoft.Modeling.CSharp
Imports Microsoft.Modeling.Languages
Imports Microsoft.Modeling.Languages.Expressions
Imports Xunit

''' <summary>
''' The decoding of C# literals to the .NET values (and so the types) the code generator emits.
''' </summary>
Public Class LiteralTests

    Private Shared Function Token(ByVal text As String) As ParseTokenReference
        ' Wraps the text in a token at a fixed place in "t.cs", so each test needs only the
        ' literal's text.
        Return New ParseTokenReference(0, text, "t.cs", 1, 1, 1, 1 + text.Length)
    End Function

    Private Shared Function IntegerValue(ByVal text As String) As Object
        Return CSharpLiterals.CreateIntegerLiteral(Token(text)).Value
    End Function

    <Fact>
    Public Sub IntegerLiteralsTakeTheirCSharpType()
        Assert.Equal(CObj(2147483647), IntegerValue("2147483647"))
        ' The type steps up by value: 2147483648 no longer fits int, so it is uint, and 4294967296
        ' exceeds uint, so it is long. Hex literals are typed the same way, so 0xFFFFFFFF is uint.
        Assert.Equal(CObj(2147483648UI), IntegerValue("2147483648"))
        Assert.Equal(CObj(4294967296L), IntegerValue("4294967296"))
        Assert.Equal(CObj(18446744073709551615UL), IntegerValue("18446744073709551615"))
        Assert.Equal(CObj(&HFFFFFFFFUI), IntegerValue("0xFFFFFFFF"))
        ' A suffix narrows the choice: u gives uint, L gives long, and both together (here as Lu)
        ' give ulong.
        Assert.Equal(CObj(5UI), IntegerValue("5u"))
        Assert.Equal(CObj(5L), IntegerValue("5L"))
        Assert.Equal(CObj(5UL), IntegerValue("0x5Lu"))
        ' One past ulong's maximum comes back as an error literal instead of throwing.
        Assert.True(CSharpLiterals.CreateIntegerLiteral(Token("18446744073709551616")).IsError)
        ' Only right after a minus does 2147483648 become int.MinValue.
        Dim negated As ILiteral = DirectCast(CSharpUtilities.BuildUnaryExpression(PrimitiveOperator.Minus, CSharpLiterals.CreateIntegerLiteral(Token("2147483648"))), ILiteral)
        ' BuildUnaryExpression folds the minus into the literal and returns an ILiteral. With the
        ' u suffix the literal is uint, no folding happens, and a UnaryExpression comes back.
        Assert.Equal(CObj(Integer.MinValue), negated.Value)
        Assert.IsType(Of UnaryExpression)(CSharpUtilities.BuildUnaryExpression(PrimitiveOperator.Minus, CSharpLiterals.CreateIntegerLiteral(Token("2147483648u"))))
    End Sub

    <Fact>
    Public Sub RealLiteralsTakeTheirSuffixType()
        Assert.Equal(CObj(1.25D), CSharpLiterals.CreateRealLiteral(Token("1.25m")).Value)
        Assert.Equal(CObj(0.5F), CSharpLiterals.CreateRealLiteral(Token(".5f")).Value)
        Assert.Equal(CObj(1000.0), CSharpLiterals.CreateRealLiteral(Token("1e3")).Value)
    End Sub

    <Fact>
    Public Sub CharacterAndStringEscapesAreDecoded()
        Assert.Equal(CObj(ChrW(10)), CSharpUtilities.ParseCharacterLiteral(Token("'\n'")).Value)
        Assert.Equal(CObj("A"c), CSharpUtilities.ParseCharacterLiteral(Token("'\x41'")).Value)
        Assert.Equal(CObj("a""b\c" & ChrW(0) & ChrW(9) & ChrW(&HE9)), CSharpUtilities.ParseStringLiteral(Token("""a\""b\\c\0\t\u00e9""")).Value)
        ' In a verbatim string a backslash is plain text and a doubled quote is one quote, so \x
        ' stays two characters.
        Assert.Equal(CObj("C:\x ""q"""), CSharpUtilities.ParseStringLiteral(Token("@""C:\x """"q""""""")).Value)
    End Sub
End Class
