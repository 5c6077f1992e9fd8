' Defines the character sets and the literal classes that lexical tokens are built from. Each
' class carries one LiteralAttribute: an exact text, a pair of characters giving the class from
' the first to the second, or an AnyOf or NoneOf set matching one character inside or outside the
' given characters. The shared sets come from LexicalCharacters, so changing NewLineCharacters or
' BlankCharacters changes every literal built on them.
Imports Microsoft.Modeling.Languages

''' <summary>
''' The character sets the lexical literals below are made of.
''' </summary>
Friend Module LexicalCharacters
    ''' <summary>The C# new-line characters.</summary>
    Friend Const NewLineCharacters As String = vbCr & vbLf & ChrW(&H85) & ChrW(&H2028) & ChrW(&H2029)
    ''' <summary>Blanks on one line: space, tab, vertical tab, form feed and the Unicode spaces.</summary>
    Friend Const BlankCharacters As String = " " & vbTab & vbVerticalTab & vbFormFeed & ChrW(&HA0) & ChrW(&H1680) & ChrW(&H2000) & ChrW(&H2001) & ChrW(&H2002) & ChrW(&H2003) & ChrW(&H2004) & ChrW(&H2005) & ChrW(&H2006) & ChrW(&H2007) & ChrW(&H2008) & ChrW(&H2009) & ChrW(&H200A) & ChrW(&H202F) & ChrW(&H205F) & ChrW(&H3000)
End Module

''' <summary>
''' The literals of the lexical token files in Languages/ (0 to 36) and of the preprocessor's own
''' tokens (193 to 209). A literal is an exact text or a one-character class; see LiteralAttribute.
''' </summary>
<LiteralAttribute(NoneOf:=NewLineCharacters)> Friend Class __lit0
End Class
''' <summary>
''' Any blank or new-line character, so this class spans line breaks, whereas __lit202 takes blanks
''' only.
''' </summary>
<LiteralAttribute(AnyOf:=BlankCharacters & NewLineCharacters)> Friend Class __lit1
End Class
<LiteralAttribute("//")> Friend Class __lit2
End Class
<LiteralAttribute("/*")> Friend Class __lit3
End Class
<LiteralAttribute(NoneOf:="*")> Friend Class __lit5
End Class
''' <summary>
''' A pair holding the same character twice is a class of only that character, here the asterisk.
''' </summary>
<LiteralAttribute("*"c, "*"c)> Friend Class __lit6
End Class
''' <summary>
''' NoneOf takes single characters, not a sequence, so this matches one character that is neither an
''' asterisk nor a slash.
''' </summary>
<LiteralAttribute(NoneOf:="*/")> Friend Class __lit7
End Class
<LiteralAttribute("#"c, "#"c)> Friend Class __lit8
End Class
''' <summary>Stands for the error classification of an editor: matches no character.</summary>
<LiteralAttribute(ChrW(&HFFFF), ChrW(&HFFFF))> Friend Class __lit9
End Class
<LiteralAttribute("a"c, "z"c)> Friend Class __lit10
End Class
<LiteralAttribute("A"c, "Z"c)> Friend Class __lit11
End Class
<LiteralAttribute("_")> Friend Class __lit12
End Class
<LiteralAttribute("0"c, "9"c)> Friend Class __lit13
End Class
<LiteralAttribute(AnyOf:="Uu")> Friend Class __lit14
End Class
<LiteralAttribute(AnyOf:="Ll")> Friend Class __lit15
End Class
<LiteralAttribute("0x")> Friend Class __lit16
End Class
<LiteralAttribute("0X")> Friend Class __lit17
End Class
<LiteralAttribute("a"c, "f"c)> Friend Class __lit18
End Class
<LiteralAttribute("A"c, "F"c)> Friend Class __lit19
End Class
<LiteralAttribute(AnyOf:="eE")> Friend Class __lit20
End Class
<LiteralAttribute("+")> Friend Class __lit21
End Class
<LiteralAttribute("-")> Friend Class __lit22
End Class
<LiteralAttribute(AnyOf:="FfDdMm")> Friend Class __lit23
End Class
<LiteralAttribute(".")> Friend Class __lit24
End Class
''' <summary>
''' One character other than an apostrophe, a backslash or a new line; __lit31 is the same set with
''' a double quote in place of the apostrophe.
''' </summary>
<LiteralAttribute(NoneOf:="'\" & NewLineCharacters)> Friend Class __lit25
End Class
''' <summary>
''' The doubled quote in the string is one double-quote character, so the set holds apostrophe,
''' double quote, backslash, 0 and the letters a, b, f, n, r, t and v.
''' </summary>
<LiteralAttribute(AnyOf:="'""\0abfnrtv")> Friend Class __lit26
End Class
<LiteralAttribute("\")> Friend Class __lit27
End Class
<LiteralAttribute("\u")> Friend Class __lit28
End Class
<LiteralAttribute("\x")> Friend Class __lit29
End Class
<LiteralAttribute("'")> Friend Class __lit30
End Class
<LiteralAttribute(NoneOf:="""\" & NewLineCharacters)> Friend Class __lit31
End Class
<LiteralAttribute("""")> Friend Class __lit32
End Class
''' <summary>
''' Any character but a double quote, new lines included, unlike __lit31.
''' </summary>
<LiteralAttribute(NoneOf:="""")> Friend Class __lit33
End Class
<LiteralAttribute("@")> Friend Class __lit34
End Class
<LiteralAttribute("true")> Friend Class __lit35
End Class
<LiteralAttribute("false")> Friend Class __lit36
End Class
<LiteralAttribute("#")> Friend Class __lit193
End Class
<LiteralAttribute("region")> Friend Class __lit194
End Class
<LiteralAttribute("endregion")> Friend Class __lit195
End Class
<LiteralAttribute("error")> Friend Class __lit196
End Class
<LiteralAttribute("warning")> Friend Class __lit197
End Class
<LiteralAttribute("elif")> Friend Class __lit198
End Class
<LiteralAttribute("endif")> Friend Class __lit199
End Class
<LiteralAttribute("define")> Friend Class __lit200
End Class
<LiteralAttribute("undef")> Friend Class __lit201
End Class
<LiteralAttribute(AnyOf:=BlankCharacters)> Friend Class __lit202
End Class
''' <summary>
''' Same set as __lit0, declared again among the preprocessor literals; __lit206 repeats it once
''' more.
''' </summary>
<LiteralAttribute(NoneOf:=NewLineCharacters)> Friend Class __lit203
End Class
''' <summary>
''' Carriage return and line feed are separate literals, so each can be matched on its own.
''' </summary>
<LiteralAttribute(vbCr)> Friend Class __lit204
End Class
<LiteralAttribute(vbLf)> Friend Class __lit205
End Class
<LiteralAttribute(NoneOf:=NewLineCharacters)> Friend Class __lit206
End Class
<LiteralAttribute("a"c, "z"c)> Friend Class __lit207
End Class
<LiteralAttribute("A"c, "Z"c)> Friend Class __lit208
End Class
<LiteralAttribute("0"c, "9"c)> Friend Class __lit209
End Class
