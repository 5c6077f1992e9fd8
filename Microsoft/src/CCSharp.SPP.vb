' Declares the keyword and punctuation vocabulary of a C#-like grammar as attributed marker
' classes. Each __litNN class has no members and carries only a LiteralAttribute holding one exact
' string, so all of its meaning lives in that attribute argument. Other code refers to a literal
' by its class type rather than by its text, as __AnonymousToken2 does at the end. That token's
' TokenAttribute gives its name and text, and its nested __Production0 lists its terms as typed
' fields ordered by TermAttribute index. None of these classes holds state or runs code; Option
' Strict Off relaxes strict typing for the file, while Option Explicit On still requires every
' variable to be declared.
Option Strict Off
Option Explicit On
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

''' <summary>
''' Literal classes are numbered without gaps from 65 to 178, so the suffix alone tells them apart;
''' reusing a suffix would declare a duplicate class name, which Visual Basic rejects within one
''' namespace.
''' </summary>
<Microsoft.Modeling.Languages.LiteralAttribute("implicit")> _
Friend Class __lit65
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("else")> _
Friend Class __lit66
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("explicit")> _
Friend Class __lit67
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("operator")> _
Friend Class __lit68
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("switch")> _
Friend Class __lit69
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("case")> _
Friend Class __lit70
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("default")> _
Friend Class __lit71
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("while")> _
Friend Class __lit72
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("do")> _
Friend Class __lit73
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("for")> _
Friend Class __lit74
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("foreach")> _
Friend Class __lit75
End Class

''' <summary>
''' "in" gets its own class, separate from "foreach", so a rule covering "foreach (x in y)" needs
''' both literal types.
''' </summary>
<Microsoft.Modeling.Languages.LiteralAttribute("in")> _
Friend Class __lit76
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("break")> _
Friend Class __lit77
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("continue")> _
Friend Class __lit78
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("goto")> _
Friend Class __lit79
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("return")> _
Friend Class __lit80
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("throw")> _
Friend Class __lit81
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("try")> _
Friend Class __lit82
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("yield")> _
Friend Class __lit83
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("checked")> _
Friend Class __lit84
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("unchecked")> _
Friend Class __lit85
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("catch")> _
Friend Class __lit86
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("finally")> _
Friend Class __lit87
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("using")> _
Friend Class __lit88
End Class

''' <summary>
''' Type-declaration and modifier keywords follow, with "model" and "partial" among them; a grammar
''' naming a keyword has to use the class whose attribute string matches it exactly.
''' </summary>
<Microsoft.Modeling.Languages.LiteralAttribute("class")> _
Friend Class __lit89
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("model")> _
Friend Class __lit90
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("partial")> _
Friend Class __lit91
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("where")> _
Friend Class __lit92
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("abstract")> _
Friend Class __lit93
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("extern")> _
Friend Class __lit94
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("fixed")> _
Friend Class __lit95
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("internal")> _
Friend Class __lit96
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("override")> _
Friend Class __lit97
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("private")> _
Friend Class __lit98
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("protected")> _
Friend Class __lit99
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("public")> _
Friend Class __lit100
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("readonly")> _
Friend Class __lit101
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("sealed")> _
Friend Class __lit102
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("sizeof")> _
Friend Class __lit103
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("static")> _
Friend Class __lit104
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("unsafe")> _
Friend Class __lit105
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("virtual")> _
Friend Class __lit106
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("volatile")> _
Friend Class __lit107
End Class

''' <summary>
''' "params" here and "param" further down are different strings, so they are separate classes and
''' cannot stand in for each other.
''' </summary>
<Microsoft.Modeling.Languages.LiteralAttribute("params")> _
Friend Class __lit108
End Class

''' <summary>
''' The accessor words get and set, and the event words event, add and remove, each get a class even
''' though they read as ordinary words outside those constructs.
''' </summary>
<Microsoft.Modeling.Languages.LiteralAttribute("get")> _
Friend Class __lit109
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("set")> _
Friend Class __lit110
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("event")> _
Friend Class __lit111
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("add")> _
Friend Class __lit112
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("remove")> _
Friend Class __lit113
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("struct")> _
Friend Class __lit114
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("interface")> _
Friend Class __lit115
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("enum")> _
Friend Class __lit116
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("delegate")> _
Friend Class __lit117
End Class

''' <summary>
''' assembly, module, field, method, property, type and param are the words that can appear as
''' attribute targets in C#.
''' </summary>
<Microsoft.Modeling.Languages.LiteralAttribute("assembly")> _
Friend Class __lit118
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("module")> _
Friend Class __lit119
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("field")> _
Friend Class __lit120
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("method")> _
Friend Class __lit121
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("property")> _
Friend Class __lit122
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("type")> _
Friend Class __lit123
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("param")> _
Friend Class __lit124
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("global")> _
Friend Class __lit125
End Class

''' <summary>
''' "null" is the last word literal; the classes after it hold symbols only.
''' </summary>
<Microsoft.Modeling.Languages.LiteralAttribute("null")> _
Friend Class __lit126
End Class

''' <summary>
''' Punctuation begins with the comma at __lit127, the one literal that __AnonymousToken2 uses
''' below, so changing this class's string changes what that token's production refers to.
''' </summary>
<Microsoft.Modeling.Languages.LiteralAttribute(",")> _
Friend Class __lit127
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("[")> _
Friend Class __lit128
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("]")> _
Friend Class __lit129
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("{")> _
Friend Class __lit130
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("}")> _
Friend Class __lit131
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("(")> _
Friend Class __lit132
End Class

<Microsoft.Modeling.Languages.LiteralAttribute(")")> _
Friend Class __lit133
End Class

''' <summary>
''' A literal carries exactly one string, so "&lt;" and "&gt;" are separate classes from the
''' multi-character "&lt;&lt;", "&lt;=", "&gt;=" and "&lt;&lt;=" that follow.
''' </summary>
<Microsoft.Modeling.Languages.LiteralAttribute("<")> _
Friend Class __lit134
End Class

<Microsoft.Modeling.Languages.LiteralAttribute(">")> _
Friend Class __lit135
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("->")> _
Friend Class __lit136
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("!")> _
Friend Class __lit137
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("~")> _
Friend Class __lit138
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("*")> _
Friend Class __lit139
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("/")> _
Friend Class __lit140
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("%")> _
Friend Class __lit141
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("<<")> _
Friend Class __lit142
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("<=")> _
Friend Class __lit143
End Class

<Microsoft.Modeling.Languages.LiteralAttribute(">=")> _
Friend Class __lit144
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("++")> _
Friend Class __lit145
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("--")> _
Friend Class __lit146
End Class

''' <summary>
''' "==" is its own class, distinct from the assignment "=" declared further down.
''' </summary>
<Microsoft.Modeling.Languages.LiteralAttribute("==")> _
Friend Class __lit147
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("!=")> _
Friend Class __lit148
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("&")> _
Friend Class __lit149
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("^")> _
Friend Class __lit150
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("|")> _
Friend Class __lit151
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("&&")> _
Friend Class __lit152
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("||")> _
Friend Class __lit153
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("?")> _
Friend Class __lit154
End Class

<Microsoft.Modeling.Languages.LiteralAttribute(":")> _
Friend Class __lit155
End Class

''' <summary>
''' The backtick is declared like any other symbol, with nothing in this file saying where it may
''' appear.
''' </summary>
<Microsoft.Modeling.Languages.LiteralAttribute("`")> _
Friend Class __lit156
End Class

''' <summary>
''' Plain "=" and each compound assignment operator, from "+=" to "&lt;&lt;=", own a class of their
''' own, one per spelling.
''' </summary>
<Microsoft.Modeling.Languages.LiteralAttribute("=")> _
Friend Class __lit157
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("+=")> _
Friend Class __lit158
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("-=")> _
Friend Class __lit159
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("*=")> _
Friend Class __lit160
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("/=")> _
Friend Class __lit161
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("%=")> _
Friend Class __lit162
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("&=")> _
Friend Class __lit163
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("|=")> _
Friend Class __lit164
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("^=")> _
Friend Class __lit165
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("<<=")> _
Friend Class __lit166
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("??")> _
Friend Class __lit167
End Class

<Microsoft.Modeling.Languages.LiteralAttribute(";")> _
Friend Class __lit168
End Class

''' <summary>
''' The words from "isolated" to "interleave" are not C# keywords, but they are declared in the same
''' way and join the same vocabulary as the C# words above.
''' </summary>
<Microsoft.Modeling.Languages.LiteralAttribute("isolated")> _
Friend Class __lit169
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("write")> _
Friend Class __lit170
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("read")> _
Friend Class __lit171
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("pure")> _
Friend Class __lit172
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("mutable")> _
Friend Class __lit173
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("immutable")> _
Friend Class __lit174
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("shared")> _
Friend Class __lit175
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("async")> _
Friend Class __lit176
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("namespace")> _
Friend Class __lit177
End Class

<Microsoft.Modeling.Languages.LiteralAttribute("interleave")> _
Friend Class __lit178
End Class

''' <summary>
''' The token's name matches its class name, and its text "," repeats __lit127's string, so editing
''' one without the other leaves the token's stated text disagreeing with the literal its production
''' is built from.
''' </summary>
<Microsoft.Modeling.Grammars.TokenAttribute(Microsoft.Modeling.Grammars.TokenModifiers.None, "__AnonymousToken2", ",")> _
Friend Class __AnonymousToken2
    ''' <summary>
    ''' This Shared field is not assigned here, so it holds Nothing until set elsewhere; it is one
    ''' value for the whole program rather than one per instance, and its type is the only place
    ''' this file names a result type for the token.
    ''' </summary>
    Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

    ''' <summary>
    ''' The production is a nested public class numbered 0; its terms are Friend Shared fields whose
    ''' declared types, not their values, identify the literals, which is why they are never
    ''' assigned.
    ''' </summary>
    Public Class __Production0
        ''' <summary>
        ''' Index 0 makes the comma the first term, and with no other term the production consists
        ''' of that single comma.
        ''' </summary>
        <Microsoft.Modeling.Grammars.TermAttribute(0)> _
        Friend Shared __Term0 As __lit127
    End Class
End Class
