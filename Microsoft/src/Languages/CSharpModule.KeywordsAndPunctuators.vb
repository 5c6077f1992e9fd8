' Declares the keyword and punctuation tokens of CSharpModule as nested classes whose attributes
' carry all of their data. Each class pairs a TokenAttribute with a classification attribute. The
' TokenAttribute gives a modifier, a token name and the exact literal text. The classification is
' KeywordAttribute, DelimiterAttribute or OperatorAttribute, and some punctuators add a
' MarginsAttribute with two integers. Every class repeats one shape: a Shared __ReturnType field
' of type ParseTokenReference, and a nested __Production0 holding a single term at index 0 whose
' field type is a __lit class.
Imports Microsoft.Modeling.Authoring
Imports Microsoft.Modeling.Authoring.Classifications
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
Partial Public Class CSharpModule

    ''' <summary>
    ''' Keyword tokens combine TokenModifiers.Final with KeywordAttribute, while every punctuator
    ''' further down uses TokenModifiers.None. The second TokenAttribute argument repeats the class
    ''' name, and the third is the literal source text, here interface.
    ''' </summary>
    <TokenAttribute(TokenModifiers.Final, "InterfaceKeyword", "interface"),
     KeywordAttribute()>
    Friend Class InterfaceKeyword
        ''' <summary>
        ''' Every token class declares this same Shared ParseTokenReference field with no
        ''' initializer, so by the rules of the language it holds Nothing until something assigns
        ''' it.
        ''' </summary>
        Public Shared __ReturnType As ParseTokenReference

        ''' <summary>
        ''' __Production0 is the token's only production, and it has a single term, so each token
        ''' here stands for exactly one literal string.
        ''' </summary>
        Public Class __Production0
            ''' <summary>
            ''' TermAttribute(0) marks this field as position 0 of the production. The field's
            ''' declared type names the literal it matches; the Shared field is not initialized in
            ''' this file.
            ''' </summary>
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit115
        End Class
    End Class

    ''' <summary>
    ''' From interface through global, the term types run from __lit115 to __lit125 in declaration
    ''' order, one number per keyword, so enum takes __lit116.
    ''' </summary>
    <TokenAttribute(TokenModifiers.Final, "EnumKeyword", "enum"),
     KeywordAttribute()>
    Friend Class EnumKeyword
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit116
        End Class
    End Class

    <TokenAttribute(TokenModifiers.Final, "DelegateKeyword", "delegate"),
     KeywordAttribute()>
    Friend Class DelegateKeyword
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit117
        End Class
    End Class

    ''' <summary>
    ''' The literals assembly, module, field, method, property, type and param match the
    ''' attribute-target names of C#. They are declared with the same Final modifier and
    ''' KeywordAttribute as the reserved words around them.
    ''' </summary>
    <TokenAttribute(TokenModifiers.Final, "AssemblyKeyword", "assembly"),
     KeywordAttribute()>
    Friend Class AssemblyKeyword
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit118
        End Class
    End Class

    <TokenAttribute(TokenModifiers.Final, "ModuleKeyword", "module"),
     KeywordAttribute()>
    Friend Class ModuleKeyword
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit119
        End Class
    End Class

    <TokenAttribute(TokenModifiers.Final, "FieldKeyword", "field"),
     KeywordAttribute()>
    Friend Class FieldKeyword
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit120
        End Class
    End Class

    <TokenAttribute(TokenModifiers.Final, "MethodKeyword", "method"),
     KeywordAttribute()>
    Friend Class MethodKeyword
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit121
        End Class
    End Class

    <TokenAttribute(TokenModifiers.Final, "PropertyKeyword", "property"),
     KeywordAttribute()>
    Friend Class PropertyKeyword
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit122
        End Class
    End Class

    <TokenAttribute(TokenModifiers.Final, "TypeKeyword", "type"),
     KeywordAttribute()>
    Friend Class TypeKeyword
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit123
        End Class
    End Class

    <TokenAttribute(TokenModifiers.Final, "ParamKeyword", "param"),
     KeywordAttribute()>
    Friend Class ParamKeyword
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit124
        End Class
    End Class

    ''' <summary>
    ''' global takes __lit125 and is the last keyword in the unbroken sequential run; true and false
    ''' below step outside it.
    ''' </summary>
    <TokenAttribute(TokenModifiers.Final, "GlobalKeyword", "global"),
     KeywordAttribute()>
    Friend Class GlobalKeyword
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit125
        End Class
    End Class

    ''' <summary>
    ''' Unlike its neighbours, TrueKeyword's term type is __lit35 and FalseKeyword's is __lit36,
    ''' both far below the 115–165 range. A change to either type here must keep that distinction in
    ''' mind rather than assume the next sequential number.
    ''' </summary>
    <TokenAttribute(TokenModifiers.Final, "TrueKeyword", "true"),
     KeywordAttribute()>
    Friend Class TrueKeyword
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit35
        End Class
    End Class

    <TokenAttribute(TokenModifiers.Final, "FalseKeyword", "false"),
     KeywordAttribute()>
    Friend Class FalseKeyword
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit36
        End Class
    End Class

    ''' <summary>
    ''' null resumes the sequence with __lit126, directly after global's __lit125, skipping the
    ''' numbers used by true and false.
    ''' </summary>
    <TokenAttribute(TokenModifiers.Final, "NullKeyword", "null"),
     KeywordAttribute()>
    Friend Class NullKeyword
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit126
        End Class
    End Class

    ''' <summary>
    ''' Punctuators switch to TokenModifiers.None and add DelimiterAttribute plus a MarginsAttribute
    ''' pair that differs per token. Comma has 0 then 1, and the only other pair with a positive
    ''' second value is OSquare's.
    ''' </summary>
    <TokenAttribute(TokenModifiers.None, "Comma", ","),
     MarginsAttribute(0, 1),
     DelimiterAttribute()>
    Friend Class Comma
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit127
        End Class
    End Class

    ''' <summary>
    ''' Bracket pairs mirror each other: each opener has -1 as its first margin and each closer has
    ''' -1 as its second. OSquare/CSquare, OParen/CParen and OAngle/CAngle all follow this pattern.
    ''' </summary>
    <TokenAttribute(TokenModifiers.None, "OSquare", "["),
     MarginsAttribute(-1, 1),
     DelimiterAttribute()>
    Friend Class OSquare
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit128
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "CSquare", "]"),
     MarginsAttribute(0, -1),
     DelimiterAttribute()>
    Friend Class CSquare
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit129
        End Class
    End Class

    ''' <summary>
    ''' Both braces use (-1, -1), unlike the other bracket pairs, where the opener and closer have
    ''' different margin pairs.
    ''' </summary>
    <TokenAttribute(TokenModifiers.None, "OBrace", "{"),
     MarginsAttribute(-1, -1),
     DelimiterAttribute()>
    Friend Class OBrace
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit130
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "CBrace", "}"),
     MarginsAttribute(-1, -1),
     DelimiterAttribute()>
    Friend Class CBrace
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit131
        End Class
    End Class

    ''' <summary>
    ''' OParen uses (-1, 0), the same pair later given to OAngle and to the operator Caret.
    ''' </summary>
    <TokenAttribute(TokenModifiers.None, "OParen", "("),
     MarginsAttribute(-1, 0),
     DelimiterAttribute()>
    Friend Class OParen
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit132
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "CParen", ")"),
     MarginsAttribute(0, -1),
     DelimiterAttribute()>
    Friend Class CParen
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit133
        End Class
    End Class

    ''' <summary>
    ''' Dot is the only token with margins of (0, 0). Its term type, __lit24, lies outside the
    ''' sequential run, like true, false, Plus and Minus.
    ''' </summary>
    <TokenAttribute(TokenModifiers.None, "Dot", "."),
     MarginsAttribute(0, 0),
     DelimiterAttribute()>
    Friend Class Dot
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit24
        End Class
    End Class

    ''' <summary>
    ''' The angle brackets are delimiters with margins, separate from the operator tokens
    ''' DoubleOAngle, LTEQ and GTEQ, which begin with the same characters but are declared as tokens
    ''' of their own.
    ''' </summary>
    <TokenAttribute(TokenModifiers.None, "OAngle", "<"),
     MarginsAttribute(-1, 0),
     DelimiterAttribute()>
    Friend Class OAngle
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit134
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "CAngle", ">"),
     MarginsAttribute(0, -1),
     DelimiterAttribute()>
    Friend Class CAngle
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit135
        End Class
    End Class

    ''' <summary>
    ''' Most tokens from here on carry OperatorAttribute and no MarginsAttribute. Caret is the only
    ''' one with margins, and DoubleAmpersand, DoubleStick, Colon and Tick are classified as
    ''' delimiters.
    ''' </summary>
    <TokenAttribute(TokenModifiers.None, "RightArrow", "->"),
     OperatorAttribute()>
    Friend Class RightArrow
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit136
        End Class
    End Class

    ''' <summary>
    ''' Plus and Minus use __lit21 and __lit22 instead of the numbers after RightArrow's __lit136.
    ''' The count resumes with __lit137 for Exclamation.
    ''' </summary>
    <TokenAttribute(TokenModifiers.None, "Plus", "+"),
     OperatorAttribute()>
    Friend Class Plus
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit21
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "Minus", "-"),
     OperatorAttribute()>
    Friend Class Minus
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit22
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "Exclamation", "!"),
     OperatorAttribute()>
    Friend Class Exclamation
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit137
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "Tilde", "~"),
     OperatorAttribute()>
    Friend Class Tilde
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit138
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "Asterisk", "*"),
     OperatorAttribute()>
    Friend Class Asterisk
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit139
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "FwdSlash", "/"),
     OperatorAttribute()>
    Friend Class FwdSlash
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit140
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "Percent", "%"),
     OperatorAttribute()>
    Friend Class Percent
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit141
        End Class
    End Class

    ''' <summary>
    ''' Each two-character token, such as &lt;&lt;, &lt;=, ++ or ==, has its own class and literal
    ''' type. It is therefore a distinct token from the single-character tokens sharing its first
    ''' character, such as OAngle or Plus.
    ''' </summary>
    <TokenAttribute(TokenModifiers.None, "DoubleOAngle", "<<"),
     OperatorAttribute()>
    Friend Class DoubleOAngle
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit142
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "LTEQ", "<="),
     OperatorAttribute()>
    Friend Class LTEQ
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit143
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "GTEQ", ">="),
     OperatorAttribute()>
    Friend Class GTEQ
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit144
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "Incr", "++"),
     OperatorAttribute()>
    Friend Class Incr
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit145
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "Decr", "--"),
     OperatorAttribute()>
    Friend Class Decr
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit146
        End Class
    End Class

    ''' <summary>
    ''' EQ and NEQ follow the same single-term pattern with consecutive literal types __lit147 and
    ''' __lit148. NEQ's text begins with the same character as Exclamation.
    ''' </summary>
    <TokenAttribute(TokenModifiers.None, "EQ", "=="),
     OperatorAttribute()>
    Friend Class EQ
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit147
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "NEQ", "!="),
     OperatorAttribute()>
    Friend Class NEQ
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit148
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "Ampersand", "&"),
     OperatorAttribute()>
    Friend Class Ampersand
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit149
        End Class
    End Class

    ''' <summary>
    ''' Caret is the only operator-classified token that also has a MarginsAttribute, using (-1, 0)
    ''' like the openers OParen and OAngle.
    ''' </summary>
    <TokenAttribute(TokenModifiers.None, "Caret", "^"),
     MarginsAttribute(-1, 0),
     OperatorAttribute()>
    Friend Class Caret
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit150
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "Stick", "|"),
     OperatorAttribute()>
    Friend Class Stick
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit151
        End Class
    End Class

    ''' <summary>
    ''' &amp;&amp; and || are classified with DelimiterAttribute, whereas the single-character &amp;
    ''' and | tokens above carry OperatorAttribute.
    ''' </summary>
    <TokenAttribute(TokenModifiers.None, "DoubleAmpersand", "&&"),
     DelimiterAttribute()>
    Friend Class DoubleAmpersand
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit152
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "DoubleStick", "||"),
     DelimiterAttribute()>
    Friend Class DoubleStick
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit153
        End Class
    End Class

    ''' <summary>
    ''' QuestionMark is an operator, while Colon just below is a delimiter; neither has margins.
    ''' </summary>
    <TokenAttribute(TokenModifiers.None, "QuestionMark", "?"),
     OperatorAttribute()>
    Friend Class QuestionMark
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit154
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "Colon", ":"),
     DelimiterAttribute()>
    Friend Class Colon
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit155
        End Class
    End Class

    ''' <summary>
    ''' The backtick is a delimiter whose literal text is a single ` character. Its term type,
    ''' __lit156, continues the sequence without a gap.
    ''' </summary>
    <TokenAttribute(TokenModifiers.None, "Tick", "`"),
     DelimiterAttribute()>
    Friend Class Tick
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit156
        End Class
    End Class

    ''' <summary>
    ''' EqualsToken carries a Token suffix in both its class name and its TokenAttribute name. It
    ''' takes __lit157, right before the compound assignment tokens.
    ''' </summary>
    <TokenAttribute(TokenModifiers.None, "EqualsToken", "="),
     OperatorAttribute()>
    Friend Class EqualsToken
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit157
        End Class
    End Class

    ''' <summary>
    ''' The compound assignments +=, -=, *=, /=, %=, &amp;=, |= and ^= each pair an operator
    ''' character with =. They take __lit158 through __lit165 in declaration order.
    ''' </summary>
    <TokenAttribute(TokenModifiers.None, "PlusEquals", "+="),
     OperatorAttribute()>
    Friend Class PlusEquals
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit158
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "MinusEquals", "-="),
     OperatorAttribute()>
    Friend Class MinusEquals
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit159
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "TimesEquals", "*="),
     OperatorAttribute()>
    Friend Class TimesEquals
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit160
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "DivideEquals", "/="),
     OperatorAttribute()>
    Friend Class DivideEquals
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit161
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "ModEquals", "%="),
     OperatorAttribute()>
    Friend Class ModEquals
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit162
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "AndEquals", "&="),
     OperatorAttribute()>
    Friend Class AndEquals
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit163
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "OrEquals", "|="),
     OperatorAttribute()>
    Friend Class OrEquals
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit164
        End Class
    End Class

    ''' <summary>
    ''' CaretEquals closes the list with __lit165. Like the other seven compound assignment tokens,
    ''' it carries OperatorAttribute and no MarginsAttribute.
    ''' </summary>
    <TokenAttribute(TokenModifiers.None, "CaretEquals", "^="),
     OperatorAttribute()>
    Friend Class CaretEquals
        Public Shared __ReturnType As ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit165
        End Class
    End Class

End Class
End Namespace
