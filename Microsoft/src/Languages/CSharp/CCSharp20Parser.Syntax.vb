' Gives a ParserBase-derived parser the fixed tables it needs: a term count, a token count, the
' attributes of each token type looked up by tag, and the tag of each token that belongs to the
' interleave rule. Parse runs ParseObject on a file and casts the result. That result comes from
' the start rule CompilationUnit, whose single production passes on the tree built by
' CSharpModule.CompilationUnit. The Skippable rule, marked Interleave, lets runs of Whitespace and
' Comment sit between other tokens. Tag numbers are shared by GetInterleaveName,
' GetTokenInfoInternal and TokenCount, so the three have to change together.
Imports Microsoft.Modeling.Languages
Imports Microsoft.Modeling.Grammars

Namespace Languages.CSharp
Partial Public Class CCSharp20Parser
    Inherits ParserBase

    Public Overrides ReadOnly Property TermCount() As Integer
        Get
            ' The literal is returned as it stands. Nothing in this class computes it from the
            ' rules declared below, and none of the other methods here read it.
            Return 1254
        End Get
    End Property

    ''' <summary>
    ''' In GetTokenInfoInternal, tags 0 and 1 are Whitespace and Comment, so only those two tokens
    ''' get an interleave name. Every other tag returns Nothing. Renumbering the token cases without
    ''' updating this method would mark the wrong tokens as skippable.
    ''' </summary>
    Protected Overrides Function GetInterleaveName(ByVal token As ParseTokenReference) As String
        ' The match uses only the integer tag, so the name returned depends on the token's tag
        ' number and not on its text or position.
        Select Case token.Tag
            ' Whitespace is tag 0, and GetTokenInfoInternal uses the same number.
            Case 0
                Return "Skippable"
            ' This case returns the same string as tag 0. For example, a Comment token with tag 1
            ' gets "Skippable" just as a Whitespace token with tag 0 does, so both go to the one
            ' interleave rule.
            Case 1
                Return "Skippable"
            ' Every other tag lands here. An Identifier token, tag 7, gets Nothing, so it has no
            ' interleave name. The same holds for tag 80 (CSharpModule.Interleave), whatever that
            ' type's name suggests.
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Maps a token tag to the attributes declared on that token's type, inherited ones included.
    ''' Tags run from 0 through 151 with no gaps. Any tag outside that range returns Nothing. Tags 0
    ''' and 1 must stay Whitespace and Comment, because GetInterleaveName treats exactly those two
    ''' tags as skippable.
    ''' </summary>
    Protected Overrides Function GetTokenInfoInternal(ByVal tokenTag As Integer) As Object()
        ' Each case number is the tag, and the type under it is the one whose attributes are
        ' returned. GetCustomAttributes(True) collects the attributes of the type and its base
        ' types through reflection each time it is called, and returns a new array. Nothing is
        ' cached, so asking twice for the same tag reflects twice.
        Select Case tokenTag
            Case 0
                ' Tag 0 and tag 1 below are the two types that the Skippable rule's productions
                ' use as their terms.
                Return GetType(Whitespace).GetCustomAttributes(True)
            Case 1
                Return GetType(Comment).GetCustomAttributes(True)
            Case 2
                Return GetType(CSharpModule.OSquare).GetCustomAttributes(True)
            Case 3
                Return GetType(CSharpModule.Comma).GetCustomAttributes(True)
            Case 4
                Return GetType(CSharpModule.CSquare).GetCustomAttributes(True)
            Case 5
                Return GetType(CSharpModule.OParen).GetCustomAttributes(True)
            Case 6
                Return GetType(CSharpModule.CParen).GetCustomAttributes(True)
            Case 7
                ' Identifier, Whitespace, Comment, __AnonymousToken1 and the literal types at tags
                ' 37 to 41 are named without the CSharpModule qualifier. Their types are therefore
                ' found by ordinary name lookup from this class and its imports, not inside
                ' CSharpModule.
                Return GetType(Identifier).GetCustomAttributes(True)
            Case 8
                Return GetType(CSharpModule.EqualsToken).GetCustomAttributes(True)
            Case 9
                Return GetType(CSharpModule.PlusEquals).GetCustomAttributes(True)
            Case 10
                Return GetType(CSharpModule.MinusEquals).GetCustomAttributes(True)
            Case 11
                Return GetType(CSharpModule.TimesEquals).GetCustomAttributes(True)
            Case 12
                Return GetType(CSharpModule.DivideEquals).GetCustomAttributes(True)
            Case 13
                Return GetType(CSharpModule.ModEquals).GetCustomAttributes(True)
            Case 14
                Return GetType(CSharpModule.AndEquals).GetCustomAttributes(True)
            Case 15
                Return GetType(CSharpModule.OrEquals).GetCustomAttributes(True)
            Case 16
                Return GetType(CSharpModule.CaretEquals).GetCustomAttributes(True)
            Case 17
                Return GetType(CSharpModule.LeftShiftEquals).GetCustomAttributes(True)
            Case 18
                Return GetType(CSharpModule.CAngle).GetCustomAttributes(True)
            Case 19
                Return GetType(CSharpModule.Plus).GetCustomAttributes(True)
            Case 20
                Return GetType(CSharpModule.Minus).GetCustomAttributes(True)
            Case 21
                Return GetType(CSharpModule.Exclamation).GetCustomAttributes(True)
            Case 22
                Return GetType(CSharpModule.Tilde).GetCustomAttributes(True)
            Case 23
                Return GetType(CSharpModule.Asterisk).GetCustomAttributes(True)
            Case 24
                Return GetType(CSharpModule.Ampersand).GetCustomAttributes(True)
            Case 25
                Return GetType(CSharpModule.Tick).GetCustomAttributes(True)
            Case 26
                Return GetType(CSharpModule.QuestionMark).GetCustomAttributes(True)
            Case 27
                Return GetType(CSharpModule.Decr).GetCustomAttributes(True)
            Case 28
                Return GetType(CSharpModule.Incr).GetCustomAttributes(True)
            Case 29
                Return GetType(CSharpModule.OAngle).GetCustomAttributes(True)
            Case 30
                Return GetType(CSharpModule.Dot).GetCustomAttributes(True)
            Case 31
                ' Tag 31 sits among the punctuation tags but is named like Identifier rather than
                ' as a CSharpModule member.
                Return GetType(__AnonymousToken1).GetCustomAttributes(True)
            Case 32
                Return GetType(CSharpModule.OBrace).GetCustomAttributes(True)
            Case 33
                Return GetType(CSharpModule.CBrace).GetCustomAttributes(True)
            Case 34
                Return GetType(CSharpModule.Semicolon).GetCustomAttributes(True)
            Case 35
                Return GetType(CSharpModule.Colon).GetCustomAttributes(True)
            Case 36
                Return GetType(CSharpModule.RightArrow).GetCustomAttributes(True)
            Case 37
                ' Tags 37 to 41 form a contiguous block of literal types. For example, tag 40
                ' returns the attributes of RegularStringLiteral and tag 41 those of
                ' VerbatimStringLiteral.
                Return GetType(IntegerLiteral).GetCustomAttributes(True)
            Case 38
                Return GetType(RealLiteral).GetCustomAttributes(True)
            Case 39
                Return GetType(CharacterLiteral).GetCustomAttributes(True)
            Case 40
                Return GetType(RegularStringLiteral).GetCustomAttributes(True)
            Case 41
                Return GetType(VerbatimStringLiteral).GetCustomAttributes(True)
            Case 42
                Return GetType(CSharpModule.Coalesce).GetCustomAttributes(True)
            Case 43
                Return GetType(CSharpModule.LTEQ).GetCustomAttributes(True)
            Case 44
                Return GetType(CSharpModule.GTEQ).GetCustomAttributes(True)
            Case 45
                Return GetType(CSharpModule.EQ).GetCustomAttributes(True)
            Case 46
                Return GetType(CSharpModule.NEQ).GetCustomAttributes(True)
            Case 47
                Return GetType(CSharpModule.Caret).GetCustomAttributes(True)
            Case 48
                Return GetType(CSharpModule.Stick).GetCustomAttributes(True)
            Case 49
                Return GetType(CSharpModule.DoubleAmpersand).GetCustomAttributes(True)
            Case 50
                Return GetType(CSharpModule.DoubleStick).GetCustomAttributes(True)
            Case 51
                Return GetType(CSharpModule.DoubleOAngle).GetCustomAttributes(True)
            Case 52
                Return GetType(CSharpModule.FwdSlash).GetCustomAttributes(True)
            Case 53
                Return GetType(CSharpModule.Percent).GetCustomAttributes(True)
            Case 54
                ' From tag 54 on, most cases name keyword types of CSharpModule. Each of the
                ' keyword classes shown elsewhere carries a Keyword and a Token attribute. For
                ' those classes, the array returned here includes both.
                Return GetType(CSharpModule.ConstKeyword).GetCustomAttributes(True)
            Case 55
                Return GetType(CSharpModule.ReadSuffix).GetCustomAttributes(True)
            Case 56
                Return GetType(CSharpModule.WriteSuffix).GetCustomAttributes(True)
            Case 57
                Return GetType(CSharpModule.ObjectKeyword).GetCustomAttributes(True)
            Case 58
                Return GetType(CSharpModule.StringKeyword).GetCustomAttributes(True)
            Case 59
                Return GetType(CSharpModule.VoidKeyword).GetCustomAttributes(True)
            Case 60
                Return GetType(CSharpModule.BoolKeyword).GetCustomAttributes(True)
            Case 61
                Return GetType(CSharpModule.DecimalKeyword).GetCustomAttributes(True)
            Case 62
                Return GetType(CSharpModule.FloatKeyword).GetCustomAttributes(True)
            Case 63
                Return GetType(CSharpModule.DoubleKeyword).GetCustomAttributes(True)
            Case 64
                Return GetType(CSharpModule.SbyteKeyword).GetCustomAttributes(True)
            Case 65
                Return GetType(CSharpModule.ByteKeyword).GetCustomAttributes(True)
            Case 66
                Return GetType(CSharpModule.ShortKeyword).GetCustomAttributes(True)
            Case 67
                Return GetType(CSharpModule.UshortKeyword).GetCustomAttributes(True)
            Case 68
                Return GetType(CSharpModule.IntKeyword).GetCustomAttributes(True)
            Case 69
                Return GetType(CSharpModule.UintKeyword).GetCustomAttributes(True)
            Case 70
                Return GetType(CSharpModule.LongKeyword).GetCustomAttributes(True)
            Case 71
                Return GetType(CSharpModule.UlongKeyword).GetCustomAttributes(True)
            Case 72
                Return GetType(CSharpModule.CharKeyword).GetCustomAttributes(True)
            Case 73
                Return GetType(CSharpModule.GlobalKeyword).GetCustomAttributes(True)
            Case 74
                Return GetType(CSharpModule.NewKeyword).GetCustomAttributes(True)
            Case 75
                Return GetType(CSharpModule.CheckedKeyword).GetCustomAttributes(True)
            Case 76
                Return GetType(CSharpModule.UncheckedKeyword).GetCustomAttributes(True)
            Case 77
                Return GetType(CSharpModule.TypeofKeyword).GetCustomAttributes(True)
            Case 78
                Return GetType(CSharpModule.DefaultKeyword).GetCustomAttributes(True)
            Case 79
                Return GetType(CSharpModule.DelegateKeyword).GetCustomAttributes(True)
            Case 80
                ' This type is a different one from the Skippable rule. Because GetInterleaveName
                ' returns Nothing for tag 80, this token is not given an interleave name.
                Return GetType(CSharpModule.Interleave).GetCustomAttributes(True)
            Case 81
                Return GetType(CSharpModule.InKeyword).GetCustomAttributes(True)
            Case 82
                Return GetType(CSharpModule.FixedKeyword).GetCustomAttributes(True)
            Case 83
                Return GetType(CSharpModule.UsingKeyword).GetCustomAttributes(True)
            Case 84
                Return GetType(CSharpModule.LockKeyword).GetCustomAttributes(True)
            Case 85
                Return GetType(CSharpModule.TryKeyword).GetCustomAttributes(True)
            Case 86
                Return GetType(CSharpModule.FinallyKeyword).GetCustomAttributes(True)
            Case 87
                Return GetType(CSharpModule.CatchKeyword).GetCustomAttributes(True)
            Case 88
                Return GetType(CSharpModule.ThrowKeyword).GetCustomAttributes(True)
            Case 89
                Return GetType(CSharpModule.ReturnKeyword).GetCustomAttributes(True)
            Case 90
                Return GetType(CSharpModule.YieldKeyword).GetCustomAttributes(True)
            Case 91
                Return GetType(CSharpModule.BreakKeyword).GetCustomAttributes(True)
            Case 92
                Return GetType(CSharpModule.GotoKeyword).GetCustomAttributes(True)
            Case 93
                Return GetType(CSharpModule.CaseKeyword).GetCustomAttributes(True)
            Case 94
                Return GetType(CSharpModule.ContinueKeyword).GetCustomAttributes(True)
            Case 95
                Return GetType(CSharpModule.ForeachKeyword).GetCustomAttributes(True)
            Case 96
                Return GetType(CSharpModule.ForKeyword).GetCustomAttributes(True)
            Case 97
                Return GetType(CSharpModule.DoKeyword).GetCustomAttributes(True)
            Case 98
                Return GetType(CSharpModule.WhileKeyword).GetCustomAttributes(True)
            Case 99
                Return GetType(CSharpModule.SwitchKeyword).GetCustomAttributes(True)
            Case 100
                Return GetType(CSharpModule.IfKeyword).GetCustomAttributes(True)
            Case 101
                Return GetType(CSharpModule.ElseKeyword).GetCustomAttributes(True)
            Case 102
                Return GetType(CSharpModule.UnsafeKeyword).GetCustomAttributes(True)
            Case 103
                Return GetType(CSharpModule.SharedKeyword).GetCustomAttributes(True)
            Case 104
                Return GetType(CSharpModule.ParamsKeyword).GetCustomAttributes(True)
            Case 105
                Return GetType(CSharpModule.FieldKeyword).GetCustomAttributes(True)
            Case 106
                Return GetType(CSharpModule.EventKeyword).GetCustomAttributes(True)
            Case 107
                Return GetType(CSharpModule.MethodKeyword).GetCustomAttributes(True)
            Case 108
                Return GetType(CSharpModule.ParamKeyword).GetCustomAttributes(True)
            Case 109
                Return GetType(CSharpModule.PropertyKeyword).GetCustomAttributes(True)
            Case 110
                Return GetType(CSharpModule.TypeKeyword).GetCustomAttributes(True)
            Case 111
                Return GetType(CSharpModule.RefKeyword).GetCustomAttributes(True)
            Case 112
                Return GetType(CSharpModule.OutKeyword).GetCustomAttributes(True)
            Case 113
                Return GetType(CSharpModule.BaseKeyword).GetCustomAttributes(True)
            Case 114
                Return GetType(CSharpModule.ThisKeyword).GetCustomAttributes(True)
            Case 115
                Return GetType(CSharpModule.SizeofKeyword).GetCustomAttributes(True)
            Case 116
                Return GetType(CSharpModule.NullKeyword).GetCustomAttributes(True)
            Case 117
                Return GetType(CSharpModule.TrueKeyword).GetCustomAttributes(True)
            Case 118
                Return GetType(CSharpModule.FalseKeyword).GetCustomAttributes(True)
            Case 119
                Return GetType(CSharpModule.IsKeyword).GetCustomAttributes(True)
            Case 120
                Return GetType(CSharpModule.AsKeyword).GetCustomAttributes(True)
            Case 121
                Return GetType(CSharpModule.AssemblyKeyword).GetCustomAttributes(True)
            Case 122
                Return GetType(CSharpModule.ModuleKeyword).GetCustomAttributes(True)
            Case 123
                Return GetType(CSharpModule.EnumKeyword).GetCustomAttributes(True)
            Case 124
                Return GetType(CSharpModule.AbstractKeyword).GetCustomAttributes(True)
            Case 125
                Return GetType(CSharpModule.ExternKeyword).GetCustomAttributes(True)
            Case 126
                Return GetType(CSharpModule.InternalKeyword).GetCustomAttributes(True)
            Case 127
                Return GetType(CSharpModule.IsolatedKeyword).GetCustomAttributes(True)
            Case 128
                Return GetType(CSharpModule.OverrideKeyword).GetCustomAttributes(True)
            Case 129
                Return GetType(CSharpModule.PrivateKeyword).GetCustomAttributes(True)
            Case 130
                Return GetType(CSharpModule.ProtectedKeyword).GetCustomAttributes(True)
            Case 131
                Return GetType(CSharpModule.PublicKeyword).GetCustomAttributes(True)
            Case 132
                Return GetType(CSharpModule.PureKeyword).GetCustomAttributes(True)
            Case 133
                Return GetType(CSharpModule.ReadonlyKeyword).GetCustomAttributes(True)
            Case 134
                Return GetType(CSharpModule.SealedKeyword).GetCustomAttributes(True)
            Case 135
                Return GetType(CSharpModule.StaticKeyword).GetCustomAttributes(True)
            Case 136
                Return GetType(CSharpModule.VirtualKeyword).GetCustomAttributes(True)
            Case 137
                Return GetType(CSharpModule.VolatileKeyword).GetCustomAttributes(True)
            Case 138
                Return GetType(CSharpModule.AsyncKeyword).GetCustomAttributes(True)
            Case 139
                Return GetType(CSharpModule.WhereKeyword).GetCustomAttributes(True)
            Case 140
                Return GetType(CSharpModule.ClassKeyword).GetCustomAttributes(True)
            Case 141
                Return GetType(CSharpModule.StructKeyword).GetCustomAttributes(True)
            Case 142
                Return GetType(CSharpModule.InterfaceKeyword).GetCustomAttributes(True)
            Case 143
                Return GetType(CSharpModule.GetKeyword).GetCustomAttributes(True)
            Case 144
                Return GetType(CSharpModule.SetKeyword).GetCustomAttributes(True)
            Case 145
                Return GetType(CSharpModule.PartialKeyword).GetCustomAttributes(True)
            Case 146
                Return GetType(CSharpModule.RemoveKeyword).GetCustomAttributes(True)
            Case 147
                Return GetType(CSharpModule.AddKeyword).GetCustomAttributes(True)
            Case 148
                Return GetType(CSharpModule.OperatorKeyword).GetCustomAttributes(True)
            Case 149
                Return GetType(CSharpModule.ImplicitKeyword).GetCustomAttributes(True)
            Case 150
                Return GetType(CSharpModule.ExplicitKeyword).GetCustomAttributes(True)
            Case 151
                ' The brackets escape Namespace, which is a reserved word in Visual Basic. Without
                ' them the line would not compile.
                Return GetType(CSharpModule.[Namespace]).GetCustomAttributes(True)
            ' Any tag below 0 or above 151 returns Nothing. This includes 152, the value
            ' TokenCount returns, so code that loops up to TokenCount must stop one short of it.
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Looping over tags from 0 to this count minus one reaches a case in GetTokenInfoInternal for
    ''' every tag, with no Nothing results in between.
    ''' </summary>
    Public Overrides ReadOnly Property TokenCount() As Integer
        Get
            ' This is one more than the highest tag handled in GetTokenInfoInternal: tags 0 to 151
            ' give 152 tokens. Adding or removing a token case there means changing this value
            ' too.
            Return 152
        End Get
    End Property

    ''' <summary>
    ''' Parse does no checks of its own on fileName. An empty or Nothing name reaches ParseObject
    ''' unchanged, and whatever that call does with it decides the outcome.
    ''' </summary>
    Public Function Parse(ByVal fileName As String) As Namespaces.CompilationUnit
        ' The result of ParseObject goes through CType. A Nothing result comes back as Nothing,
        ' and any object that is not a Namespaces.CompilationUnit raises InvalidCastException.
        ' Errors always go to ErrorReporter.Standard, since callers cannot pass a reporter of
        ' their own.
        Return CType(Me.ParseObject(fileName, ErrorReporter.Standard), Namespaces.CompilationUnit)

    End Function

    ''' <summary>
    ''' This rule holds the tokens allowed between other tokens. Its name is the string
    ''' GetInterleaveName returns for tags 0 and 1, so renaming either one means renaming the other.
    ''' </summary>
    <Syntax(SyntaxModifiers.Interleave)> Private Class Skippable

        ''' <summary>
        ''' Typed Object here. By contrast, __Syntax0 below declares ParseTokenReference and
        ''' CompilationUnit declares Namespaces.CompilationUnit. Each rule class in this file
        ''' carries one such shared field, and its type is what the field names as the rule's
        ''' result.
        ''' </summary>
        Public Shared __ReturnType As Object

        ''' <summary>
        ''' Skippable has this one production, and it has one term: the collection below. So every
        ''' match of the interleave rule goes through that collection.
        ''' </summary>
        Public Class __Production0

            ''' <summary>
            ''' This is a collection of __Syntax0 items with no upper bound. Each item is Whitespace
            ''' or Comment, so a run of the two mixed in any order is matched as one stretch.
            ''' </summary>
            <Term(0)> Friend Shared __Term0 As ICollection(Of lit0, Unbounded, __Syntax0)

            ''' <summary>
            ''' There are two alternatives, one per skippable token kind, and each yields a
            ''' ParseTokenReference. Adding a third skippable token means adding a production here
            ''' and a matching tag in GetInterleaveName.
            ''' </summary>
            <Syntax()> Friend Class __Syntax0

                ''' <summary>
                ''' ParseTokenReference is also the parameter type of GetInterleaveName. It is the
                ''' same declared type as the one whose Tag that method switches on.
                ''' </summary>
                Public Shared __ReturnType As ParseTokenReference

                ''' <summary>
                ''' This first alternative takes a single Whitespace token, the type that
                ''' GetTokenInfoInternal maps to tag 0.
                ''' </summary>
                Public Class __Production0

                    ''' <summary>
                    ''' Term index 0 is the only position in this production, so the alternative
                    ''' matches one Whitespace token and nothing else.
                    ''' </summary>
                    <Term(0)> Friend Shared __Term0 As Whitespace

                End Class

                ''' <summary>
                ''' This second alternative takes a single Comment token, tag 1 in
                ''' GetTokenInfoInternal. Removing it would leave only whitespace able to sit
                ''' between tokens.
                ''' </summary>
                Public Class __Production1

                    ''' <summary>
                    ''' As in the first alternative, the single term at index 0 is the whole match.
                    ''' </summary>
                    <Term(0)> Friend Shared __Term0 As Comment

                End Class

            End Class

        End Class

    End Class

    ''' <summary>
    ''' Three types share the CompilationUnit name in this file. They are this start rule, the
    ''' CSharpModule.CompilationUnit rule it wraps, and the Namespaces.CompilationUnit tree type
    ''' that both produce. The Start modifier marks this class, not the CSharpModule rule, as the
    ''' one a parse begins from.
    ''' </summary>
    <Syntax(SyntaxModifiers.Start)> Public Class CompilationUnit

        ''' <summary>
        ''' This is the type that Parse casts the ParseObject result to. Changing it here without
        ''' changing Parse makes every call fail in CType.
        ''' </summary>
        Public Shared __ReturnType As Namespaces.CompilationUnit

        ''' <summary>
        ''' This is the start rule's only production, and it has one term. So a whole file must
        ''' match CSharpModule.CompilationUnit, with skippable tokens allowed in between.
        ''' </summary>
        Public Class __Production0

            ''' <summary>
            ''' The label "cu" is the name of the __Action parameter. Renaming one without the other
            ''' breaks the link between this term and the argument it fills.
            ''' </summary>
            <Term(0, "cu")> Friend Shared __Term0 As CSharpModule.CompilationUnit

            ''' <summary>
            ''' Passes the unit through unchanged, so Parse gets exactly the tree that the
            ''' CSharpModule.CompilationUnit rule builds.
            ''' </summary>
            Public Shared Function __Action(ByVal cu As Namespaces.CompilationUnit) As Namespaces.CompilationUnit

                ' No wrapping or copying is done. The same reference the inner rule built is
                ' returned, and if cu is Nothing, Nothing is returned here too.
                Return cu

            End Function

        End Class

    End Class

End Class
End Namespace
