' Checks generated grammar declarations that are found by reflection. Literal attributes on
' generated types must match the characters of their sets, and the runtime list helpers must
' return new lists without changing their arguments.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Languages
Imports Xunit

''' <summary>
''' The grammar declarations the lexer and the actions rest on.
''' </summary>
Public Class GrammarTests

    Private Shared Function Literal(ByVal name As String) As LiteralAttribute
        ' Finds the generated type by name in the assembly that defines LiteralAttribute. Passing
        ' True makes a wrong name throw here, rather than fail later with a null reference.
        Dim t As Type = GetType(LiteralAttribute).Assembly.GetType("Microsoft." & name, True)
        Return DirectCast(Attribute.GetCustomAttribute(t, GetType(LiteralAttribute)), LiteralAttribute)
    End Function

    <Fact>
    Public Sub CharacterClassLiteralsMatchTheirSets()
        Assert.True(Literal("__lit13").Matches("7"c))
        Assert.False(Literal("__lit13").Matches("a"c))
        ' The input character of a single-line comment stops at a new line.
        Assert.True(Literal("__lit0").Matches("x"c))
        Assert.False(Literal("__lit0").Matches(ChrW(10)))
        Assert.True(Literal("__lit23").Matches("m"c))
        Assert.False(Literal("__lit23").Matches("x"c))
        Assert.Equal("elif", Literal("__lit198").Text)
    End Sub

    <Fact>
    Public Sub ListHelpersLeaveTheirArgumentsAlone()
        Dim shared1 As List(Of Integer) = RuntimeUtilities.MakeList(1, 2)
        Dim longer As List(Of Integer) = RuntimeUtilities.ListAppend(shared1, 3)
        Dim joined As List(Of Integer) = RuntimeUtilities.ListConcatenate(shared1, longer)
        ' shared1 still holds two items after ListAppend, so the append built a new list; joined
        ' counts 2 + 3 = 5.
        Assert.Equal(New Integer() {1, 2}, shared1.ToArray())
        Assert.Equal(New Integer() {1, 2, 3}, longer.ToArray())
        Assert.Equal(5, joined.Count)
    End Sub
End Class
