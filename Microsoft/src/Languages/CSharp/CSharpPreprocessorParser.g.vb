Option Explicit On
Option Strict On
Option Infer Off

Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports PreprocessorExpression = Microsoft.Modeling.Preprocessor.PreprocessorExpression

Namespace Languages.CSharp
Public Class CSharpPreprocessorParser

    Inherits Microsoft.Modeling.Languages.ParserBase

    Private Shared __parserFactory As Microsoft.Modeling.Languages.ParserFactory = _
        Microsoft.Modeling.Languages.ParserBase.LoadParser(GetType(CSharpPreprocessorParser), Nothing)

    Private Shared __lexer As Microsoft.Modeling.Languages.ILexer = _
        Microsoft.Modeling.Languages.ParserBase.LoadLexer(GetType(CSharpPreprocessorParser))

    Private actionTable As Microsoft.Modeling.Languages.ActionExecHandler() = New Microsoft.Modeling.Languages.ActionExecHandler(37) {}

    Protected Overrides Function GetLexer() As Microsoft.Modeling.Languages.ILexer

        Return __lexer

    End Function

    Protected Overrides Function GetParser() As Microsoft.Modeling.Languages.Parser

        Return __parserFactory.CreateParser(Me)

    End Function

    Public Sub New()

        actionTable(0) = AddressOf Me.ExecProduction0

        actionTable(1) = AddressOf Me.ExecProduction1

        actionTable(2) = AddressOf Me.ExecProduction2

        actionTable(3) = AddressOf Me.ExecProduction3

        actionTable(4) = AddressOf Me.ExecProduction4

        actionTable(5) = AddressOf Me.ExecProduction5

        actionTable(6) = AddressOf Me.ExecProduction6

        actionTable(7) = AddressOf Me.ExecProduction7

        actionTable(8) = AddressOf Me.ExecProduction8

        actionTable(9) = AddressOf Me.ExecProduction9

        actionTable(10) = AddressOf Me.ExecProduction10

        actionTable(11) = AddressOf Me.ExecProduction11

        actionTable(12) = AddressOf Me.ExecProduction12

        actionTable(13) = AddressOf Me.ExecProduction13

        actionTable(14) = AddressOf Me.ExecProduction14

        actionTable(15) = AddressOf Me.ExecProduction15

        actionTable(16) = AddressOf Me.ExecProduction16

        actionTable(17) = AddressOf Me.ExecProduction17

        actionTable(18) = AddressOf Me.ExecProduction18

        actionTable(19) = AddressOf Me.ExecProduction19

        actionTable(20) = AddressOf Me.ExecProduction20

        actionTable(21) = AddressOf Me.ExecProduction21

        actionTable(22) = AddressOf Me.ExecProduction22

        actionTable(23) = AddressOf Me.ExecProduction23

        actionTable(24) = AddressOf Me.ExecProduction24

        actionTable(25) = AddressOf Me.ExecProduction25

        actionTable(26) = AddressOf Me.ExecProduction26

        actionTable(27) = AddressOf Me.ExecProduction27

        actionTable(28) = AddressOf Me.ExecProduction28

        actionTable(29) = AddressOf Me.ExecProduction29

        actionTable(30) = AddressOf Me.ExecProduction30

        actionTable(31) = AddressOf Me.ExecProduction31

        actionTable(32) = AddressOf Me.ExecProduction32

        actionTable(33) = AddressOf Me.ExecProduction33

        actionTable(34) = AddressOf Me.ExecProduction34

        actionTable(35) = AddressOf Me.ExecProduction35

        actionTable(36) = AddressOf Me.ExecProduction36

        actionTable(37) = AddressOf Me.ExecProduction37

    End Sub

    Private Shared productionBindings As String()() = New String(37)() {}

    Shared Sub New()

        productionBindings(0) = New String() {"d"}

        productionBindings(1) = New String() {"d"}

        productionBindings(2) = New String() {"d"}

        productionBindings(3) = New String() {"d"}

        productionBindings(4) = New String() {"d"}

        productionBindings(5) = New String() {"d"}

        productionBindings(6) = New String() {"d"}

        productionBindings(7) = New String() {"d"}

        productionBindings(8) = New String() {"d"}

        productionBindings(9) = New String() {"d"}

        productionBindings(10) = New String() {Nothing, "expr", Nothing}

        productionBindings(11) = New String() {Nothing, "expr", Nothing}

        productionBindings(12) = New String() {Nothing, Nothing}

        productionBindings(13) = New String() {Nothing, Nothing}

        productionBindings(14) = New String() {Nothing, "txt", Nothing}

        productionBindings(15) = New String() {Nothing, "txt", Nothing}

        productionBindings(16) = New String() {Nothing, "id", Nothing}

        productionBindings(17) = New String() {Nothing, "id", Nothing}

        productionBindings(18) = New String() {Nothing, "txt", Nothing}

        productionBindings(19) = New String() {Nothing, "txt", Nothing}

        productionBindings(20) = New String() {"lo", Nothing, "ro"}

        productionBindings(21) = New String() {"lo", Nothing, "ro"}

        productionBindings(22) = New String() {"lo", Nothing, "ro"}

        productionBindings(23) = New String() {"lo", Nothing, "ro"}

        productionBindings(24) = New String() {Nothing, "expr"}

        productionBindings(25) = New String() {Nothing, "expr", Nothing}

        productionBindings(26) = New String() {Nothing}

        productionBindings(27) = New String() {Nothing}

        productionBindings(28) = New String() {"id"}

        productionBindings(29) = New String(-1) {}
        productionBindings(30) = New String(-1) {}
        productionBindings(31) = New String(-1) {}
        productionBindings(32) = New String(-1) {}
        productionBindings(33) = New String(-1) {}
        productionBindings(34) = New String(-1) {}
        productionBindings(35) = New String(-1) {}
        productionBindings(36) = New String(-1) {}
        productionBindings(37) = New String(-1) {}
    End Sub

    Protected Overrides Function GetBindings(ByVal productionId As Integer) As String()

        Return productionBindings(productionId)

    End Function

    Protected Overrides Function ExecuteAction(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return actionTable(productionId)(productionId, stack)

    End Function

    Protected Overrides Function ExecuteMatch(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Microsoft.Modeling.IEnvironment

        Return Nothing

    End Function

    Protected Overrides Function ExecutePredicate(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Boolean

        Return True

    End Function

    Private Function ExecProduction0(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(1, stack, Directive.__Production0.__Action(stack.Peek(0)))

    End Function

    Private Function ExecProduction1(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(1, stack, Directive.__Production1.__Action(stack.Peek(0)))

    End Function

    Private Function ExecProduction2(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(1, stack, Directive.__Production2.__Action(stack.Peek(0)))

    End Function

    Private Function ExecProduction3(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(1, stack, Directive.__Production3.__Action(stack.Peek(0)))

    End Function

    Private Function ExecProduction4(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(1, stack, Directive.__Production4.__Action(stack.Peek(0)))

    End Function

    Private Function ExecProduction5(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(1, stack, Directive.__Production5.__Action(stack.Peek(0)))

    End Function

    Private Function ExecProduction6(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(1, stack, Directive.__Production6.__Action(stack.Peek(0)))

    End Function

    Private Function ExecProduction7(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(1, stack, Directive.__Production7.__Action(stack.Peek(0)))

    End Function

    Private Function ExecProduction8(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(1, stack, Directive.__Production8.__Action(stack.Peek(0)))

    End Function

    Private Function ExecProduction9(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(1, stack, Directive.__Production9.__Action(stack.Peek(0)))

    End Function

    Private Function ExecProduction10(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(3, stack, IfDirective.__Production0.__Action(CType(stack.Peek(1), PreprocessorExpression)))

    End Function

    Private Function ExecProduction11(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(3, stack, ElifDirective.__Production0.__Action(CType(stack.Peek(1), PreprocessorExpression)))

    End Function

    Private Function ExecProduction12(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(2, stack, ElseDirective.__Production0.__Action())

    End Function

    Private Function ExecProduction13(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(2, stack, EndifDirective.__Production0.__Action())

    End Function

    Private Function ExecProduction14(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(3, stack, RegionDirective.__Production0.__Action(CType(stack.Peek(1), Nullable(Of Microsoft.Modeling.Languages.ParseTokenReference))))

    End Function

    Private Function ExecProduction15(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(3, stack, EndRegionDirective.__Production0.__Action(CType(stack.Peek(1), Nullable(Of Microsoft.Modeling.Languages.ParseTokenReference))))

    End Function

    Private Function ExecProduction16(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(3, stack, DefineDirective.__Production0.__Action(CType(stack.Peek(1), Microsoft.Modeling.Languages.ParseTokenReference)))

    End Function

    Private Function ExecProduction17(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(3, stack, UndefDirective.__Production0.__Action(CType(stack.Peek(1), Microsoft.Modeling.Languages.ParseTokenReference)))

    End Function

    Private Function ExecProduction18(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(3, stack, WarningDirective.__Production0.__Action(CType(stack.Peek(1), Nullable(Of Microsoft.Modeling.Languages.ParseTokenReference))))

    End Function

    Private Function ExecProduction19(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(3, stack, ErrorDirective.__Production0.__Action(CType(stack.Peek(1), Nullable(Of Microsoft.Modeling.Languages.ParseTokenReference))))

    End Function

    Private Function ExecProduction20(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(3, stack, Expression.__Production0.__Action(CType(stack.Peek(2), PreprocessorExpression), CType(stack.Peek(0), PreprocessorExpression)))

    End Function

    Private Function ExecProduction21(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(3, stack, Expression.__Production1.__Action(CType(stack.Peek(2), PreprocessorExpression), CType(stack.Peek(0), PreprocessorExpression)))

    End Function

    Private Function ExecProduction22(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(3, stack, Expression.__Production2.__Action(CType(stack.Peek(2), PreprocessorExpression), CType(stack.Peek(0), PreprocessorExpression)))

    End Function

    Private Function ExecProduction23(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(3, stack, Expression.__Production3.__Action(CType(stack.Peek(2), PreprocessorExpression), CType(stack.Peek(0), PreprocessorExpression)))

    End Function

    Private Function ExecProduction24(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(2, stack, Expression.__Production4.__Action(CType(stack.Peek(0), PreprocessorExpression)))

    End Function

    Private Function ExecProduction25(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(3, stack, Expression.__Production5.__Action(CType(stack.Peek(1), PreprocessorExpression)))

    End Function

    Private Function ExecProduction26(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(1, stack, Expression.__Production6.__Action())

    End Function

    Private Function ExecProduction27(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(1, stack, Expression.__Production7.__Action())

    End Function

    Private Function ExecProduction28(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Me.SetSourceInfo(1, stack, Expression.__Production8.__Action(CType(stack.Peek(0), Microsoft.Modeling.Languages.ParseTokenReference)))

    End Function

    Private Function ExecProduction29(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return stack.Peek(0)

    End Function

    Private Function ExecProduction30(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Nothing

    End Function

    Private Function ExecProduction31(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return stack.Peek(0)

    End Function

    Private Function ExecProduction32(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Nothing

    End Function

    Private Function ExecProduction33(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return stack.Peek(0)

    End Function

    Private Function ExecProduction34(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Nothing

    End Function

    Private Function ExecProduction35(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return stack.Peek(0)

    End Function

    Private Function ExecProduction36(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Nothing

    End Function

    Private Function ExecProduction37(ByVal productionId As Integer, ByVal stack As Microsoft.Modeling.Languages.IStackState) As Object

        Return Nothing

    End Function

    Protected Overrides Function GetTermInfoInternal(ByVal termId As Integer) As Object()

        Dim result As Object()
        Select Case termId

            Case 0
                result = GetType(Directive.__Production0).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 1
                result = GetType(Directive.__Production1).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 2
                result = GetType(Directive.__Production2).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 3
                result = GetType(Directive.__Production3).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 4
                result = GetType(Directive.__Production4).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 5
                result = GetType(Directive.__Production5).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 6
                result = GetType(Directive.__Production6).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 7
                result = GetType(Directive.__Production7).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 8
                result = GetType(Directive.__Production8).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 9
                result = GetType(Directive.__Production9).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 10
                result = GetType(IfDirective.__Production0).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 11
                result = GetType(IfDirective.__Production0).GetField("__Term1", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 12
                result = GetType(IfDirective.__Production0).GetField("__Term2", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 13
                result = GetType(ElifDirective.__Production0).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 14
                result = GetType(ElifDirective.__Production0).GetField("__Term1", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 15
                result = GetType(ElifDirective.__Production0).GetField("__Term2", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 16
                result = GetType(ElseDirective.__Production0).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 17
                result = GetType(ElseDirective.__Production0).GetField("__Term1", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 18
                result = GetType(EndifDirective.__Production0).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 19
                result = GetType(EndifDirective.__Production0).GetField("__Term1", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 20
                result = GetType(RegionDirective.__Production0).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 21
                result = GetType(RegionDirective.__Production0).GetField("__Term1", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 22
                result = GetType(RegionDirective.__Production0).GetField("__Term2", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 23
                result = GetType(EndRegionDirective.__Production0).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 24
                result = GetType(EndRegionDirective.__Production0).GetField("__Term1", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 25
                result = GetType(EndRegionDirective.__Production0).GetField("__Term2", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 26
                result = GetType(DefineDirective.__Production0).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 27
                result = GetType(DefineDirective.__Production0).GetField("__Term1", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 28
                result = GetType(DefineDirective.__Production0).GetField("__Term2", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 29
                result = GetType(UndefDirective.__Production0).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 30
                result = GetType(UndefDirective.__Production0).GetField("__Term1", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 31
                result = GetType(UndefDirective.__Production0).GetField("__Term2", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 32
                result = GetType(WarningDirective.__Production0).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 33
                result = GetType(WarningDirective.__Production0).GetField("__Term1", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 34
                result = GetType(WarningDirective.__Production0).GetField("__Term2", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 35
                result = GetType(ErrorDirective.__Production0).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 36
                result = GetType(ErrorDirective.__Production0).GetField("__Term1", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 37
                result = GetType(ErrorDirective.__Production0).GetField("__Term2", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 38
                result = GetType(Expression.__Production0).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 39
                result = GetType(Expression.__Production0).GetField("__Term1", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 40
                result = GetType(Expression.__Production0).GetField("__Term2", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 41
                result = GetType(Expression.__Production1).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 42
                result = GetType(Expression.__Production1).GetField("__Term1", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 43
                result = GetType(Expression.__Production1).GetField("__Term2", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 44
                result = GetType(Expression.__Production2).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 45
                result = GetType(Expression.__Production2).GetField("__Term1", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 46
                result = GetType(Expression.__Production2).GetField("__Term2", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 47
                result = GetType(Expression.__Production3).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 48
                result = GetType(Expression.__Production3).GetField("__Term1", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 49
                result = GetType(Expression.__Production3).GetField("__Term2", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 50
                result = GetType(Expression.__Production4).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 51
                result = GetType(Expression.__Production4).GetField("__Term1", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 52
                result = GetType(Expression.__Production5).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 53
                result = GetType(Expression.__Production5).GetField("__Term1", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 54
                result = GetType(Expression.__Production5).GetField("__Term2", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 55
                result = GetType(Expression.__Production6).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 56
                result = GetType(Expression.__Production7).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 57
                result = GetType(Expression.__Production8).GetField("__Term0", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Static).GetCustomAttributes(True)

            Case 58
                result = Nothing

            Case 59
                result = Nothing

            Case 60
                result = Nothing

            Case 61
                result = Nothing

            Case 62
                result = Nothing

            Case 63
                result = Nothing

            Case Else
                result = Nothing

        End Select
        Return result

    End Function

    Public Overrides ReadOnly Property TermCount() As Integer
        Get

            Return 64

        End Get
    End Property

    Protected Overrides Function GetInterleaveName(ByVal token As Microsoft.Modeling.Languages.ParseTokenReference) As String

        Select Case token.Tag

            Case 0
                Return "Skippables"

            Case 1
                Return "Skippables"

        End Select
        Return Nothing

    End Function

    Protected Overrides Function GetTokenInfoInternal(ByVal tokenTag As Integer) As Object()

        Dim result As Object()
        Select Case tokenTag
            Case 0

                result = GetType(Whitespace).GetCustomAttributes(True)

            Case 1

                result = GetType(Comment).GetCustomAttributes(True)

            Case 2

                result = GetType(ErrorToken).GetCustomAttributes(True)

            Case 3

                result = GetType(Text).GetCustomAttributes(True)

            Case 4

                result = GetType(CrLf).GetCustomAttributes(True)

            Case 5

                result = GetType(WarningToken).GetCustomAttributes(True)

            Case 6

                result = GetType(Text).GetCustomAttributes(True)

            Case 7

                result = GetType(CrLf).GetCustomAttributes(True)

            Case 8

                result = GetType(UndefToken).GetCustomAttributes(True)

            Case 9

                result = GetType(Identifier).GetCustomAttributes(True)

            Case 10

                result = GetType(CrLf).GetCustomAttributes(True)

            Case 11

                result = GetType(DefineToken).GetCustomAttributes(True)

            Case 12

                result = GetType(EndregionToken).GetCustomAttributes(True)

            Case 13

                result = GetType(Text).GetCustomAttributes(True)

            Case 14

                result = GetType(CrLf).GetCustomAttributes(True)

            Case 15

                result = GetType(RegionToken).GetCustomAttributes(True)

            Case 16

                result = GetType(Text).GetCustomAttributes(True)

            Case 17

                result = GetType(CrLf).GetCustomAttributes(True)

            Case 18

                result = GetType(EndifToken).GetCustomAttributes(True)

            Case 19

                result = GetType(ElseToken).GetCustomAttributes(True)

            Case 20

                result = GetType(ElifToken).GetCustomAttributes(True)

            Case 21

                result = GetType(DoublePipeToken).GetCustomAttributes(True)

            Case 22

                result = GetType(DoubleAmpersandToken).GetCustomAttributes(True)

            Case 23

                result = GetType(DoubleEqualsToken).GetCustomAttributes(True)

            Case 24

                result = GetType(ExclamationEqualsToken).GetCustomAttributes(True)

            Case 25

                result = GetType(ExclamationToken).GetCustomAttributes(True)

            Case 26

                result = GetType(LeftParenToken).GetCustomAttributes(True)

            Case 27

                result = GetType(RightParenToken).GetCustomAttributes(True)

            Case 28

                result = GetType(IfToken).GetCustomAttributes(True)

            Case 29

                result = GetType(TrueToken).GetCustomAttributes(True)

            Case 30

                result = GetType(FalseToken).GetCustomAttributes(True)

            Case Else

                result = Nothing

        End Select
        Return result

    End Function

    Public Overrides ReadOnly Property TokenCount() As Integer
        Get

            Return 31

        End Get
    End Property

    Public Function Parse(ByVal fileName As String) As Object

        Return Me.ParseObject(fileName, Microsoft.Modeling.Languages.ErrorReporter.Standard)

    End Function

    <SyntaxAttribute(SyntaxModifiers.Interleave)>
    Private Class Skippables
        Public Shared __ReturnType As Object

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As Microsoft.Modeling.Languages.ICollection(Of lit1, Unbounded, Whitespace)
        End Class

        Public Class __Production1
            <TermAttribute(0)>
            Friend Shared __Term0 As Comment
        End Class
    End Class

    <SyntaxAttribute(SyntaxModifiers.Start)>
    Public Class Directive
        Public Shared __ReturnType As Object

        Public Class __Production0
            <TermAttribute(0, "d")> Private Shared __Term0 As IfDirective
            Public Shared Function __Action(ByVal d As Object) As Object
                Return d
            End Function
        End Class

        Public Class __Production1
            <TermAttribute(0, "d")> Private Shared __Term0 As ElifDirective
            Public Shared Function __Action(ByVal d As Object) As Object
                Return d
            End Function
        End Class

        Public Class __Production2
            <TermAttribute(0, "d")> Private Shared __Term0 As ElseDirective
            Public Shared Function __Action(ByVal d As Object) As Object
                Return d
            End Function
        End Class

        Public Class __Production3
            <TermAttribute(0, "d")> Private Shared __Term0 As EndifDirective
            Public Shared Function __Action(ByVal d As Object) As Object
                Return d
            End Function
        End Class

        Public Class __Production4
            <TermAttribute(0, "d")> Private Shared __Term0 As RegionDirective
            Public Shared Function __Action(ByVal d As Object) As Object
                Return d
            End Function
        End Class

        Public Class __Production5
            <TermAttribute(0, "d")> Private Shared __Term0 As EndRegionDirective
            Public Shared Function __Action(ByVal d As Object) As Object
                Return d
            End Function
        End Class

        Public Class __Production6
            <TermAttribute(0, "d")> Private Shared __Term0 As DefineDirective
            Public Shared Function __Action(ByVal d As Object) As Object
                Return d
            End Function
        End Class

        Public Class __Production7
            <TermAttribute(0, "d")> Private Shared __Term0 As UndefDirective
            Public Shared Function __Action(ByVal d As Object) As Object
                Return d
            End Function
        End Class

        Public Class __Production8
            <TermAttribute(0, "d")> Private Shared __Term0 As WarningDirective
            Public Shared Function __Action(ByVal d As Object) As Object
                Return d
            End Function
        End Class

        Public Class __Production9
            <TermAttribute(0, "d")> Private Shared __Term0 As ErrorDirective
            Public Shared Function __Action(ByVal d As Object) As Object
                Return d
            End Function
        End Class
    End Class

    <SyntaxAttribute()>
    Private Class DefineDirective
        Public Shared __ReturnType As Object

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As DefineToken
            <TermAttribute(1, "id")>
            Friend Shared __Term1 As Identifier
            <TermAttribute(2)>
            Friend Shared __Term2 As CrLf

            Public Shared Function __Action(ByVal id As Microsoft.Modeling.Languages.ParseTokenReference) As Object
                Return New Microsoft.Modeling.Preprocessor.PreprocessorDefineDirective(CStr(id))
            End Function
        End Class
    End Class

    <SyntaxAttribute()>
    Private Class UndefDirective
        Public Shared __ReturnType As Object

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As UndefToken
            <TermAttribute(1, "id")>
            Friend Shared __Term1 As Identifier
            <TermAttribute(2)>
            Friend Shared __Term2 As CrLf

            Public Shared Function __Action(ByVal id As Microsoft.Modeling.Languages.ParseTokenReference) As Object
                Return New Microsoft.Modeling.Preprocessor.PreprocessorUndefDirective(CStr(id))
            End Function
        End Class
    End Class

    <SyntaxAttribute(SyntaxModifiers.NoInterleave)>
    Private Class RegionDirective
        Public Shared __ReturnType As Object

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As RegionToken
            <TermAttribute(1, "txt")>
            Friend Shared __Term1 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, Text)
            <TermAttribute(2)>
            Friend Shared __Term2 As CrLf

            Public Shared Function __Action(ByVal txt As Nullable(Of Microsoft.Modeling.Languages.ParseTokenReference)) As Object
                Return New Microsoft.Modeling.Preprocessor.PreprocessorRegionDirective(If(Not txt.HasValue, "", txt.Value.GetTextString()))
            End Function
        End Class
    End Class

    <SyntaxAttribute(SyntaxModifiers.NoInterleave)>
    Private Class EndRegionDirective
        Public Shared __ReturnType As Object

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As EndregionToken
            <TermAttribute(1, "txt")>
            Friend Shared __Term1 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, Text)
            <TermAttribute(2)>
            Friend Shared __Term2 As CrLf

            Public Shared Function __Action(ByVal txt As Nullable(Of Microsoft.Modeling.Languages.ParseTokenReference)) As Object
                Return New Microsoft.Modeling.Preprocessor.PreprocessorEndRegionDirective()
            End Function
        End Class
    End Class

    <SyntaxAttribute(SyntaxModifiers.NoInterleave)>
    Private Class WarningDirective
        Public Shared __ReturnType As Object

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As WarningToken
            <TermAttribute(1, "txt")>
            Friend Shared __Term1 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, Text)
            <TermAttribute(2)>
            Friend Shared __Term2 As CrLf

            Public Shared Function __Action(ByVal txt As Nullable(Of Microsoft.Modeling.Languages.ParseTokenReference)) As Object
                Return New Microsoft.Modeling.Preprocessor.PreprocessorWarningDirective(If(Not txt.HasValue, "", txt.Value.GetTextString()))
            End Function
        End Class
    End Class

    <SyntaxAttribute(SyntaxModifiers.NoInterleave)>
    Private Class ErrorDirective
        Public Shared __ReturnType As Object

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As ErrorToken
            <TermAttribute(1, "txt")>
            Friend Shared __Term1 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, Text)
            <TermAttribute(2)>
            Friend Shared __Term2 As CrLf

            Public Shared Function __Action(ByVal txt As Nullable(Of Microsoft.Modeling.Languages.ParseTokenReference)) As Object
                Return New Microsoft.Modeling.Preprocessor.PreprocessorErrorDirective(If(Not txt.HasValue, "", txt.Value.GetTextString()))
            End Function
        End Class
    End Class

    <SyntaxAttribute()>
    Private Class IfDirective
        Public Shared __ReturnType As Object

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As IfToken
            <TermAttribute(1, "expr")>
            Friend Shared __Term1 As Expression
            <TermAttribute(2)>
            Friend Shared __Term2 As CrLf

            Public Shared Function __Action(ByVal expr As PreprocessorExpression) As Object
                Return New Microsoft.Modeling.Preprocessor.PreprocessorIfDirective(expr)
            End Function
        End Class
    End Class

    <SyntaxAttribute()>
    Private Class ElifDirective
        Public Shared __ReturnType As Object

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As ElifToken
            <TermAttribute(1, "expr")>
            Friend Shared __Term1 As Expression
            <TermAttribute(2)>
            Friend Shared __Term2 As CrLf

            Public Shared Function __Action(ByVal expr As PreprocessorExpression) As Object
                Return New Microsoft.Modeling.Preprocessor.PreprocessorElifDirective(expr)
            End Function
        End Class
    End Class

    <SyntaxAttribute()>
    Private Class ElseDirective
        Public Shared __ReturnType As Object

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As ElseToken
            <TermAttribute(1)>
            Friend Shared __Term1 As CrLf

            Public Shared Function __Action() As Object
                Return New Microsoft.Modeling.Preprocessor.PreprocessorElseDirective()
            End Function
        End Class
    End Class

    <SyntaxAttribute()>
    Private Class EndifDirective
        Public Shared __ReturnType As Object

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As EndifToken
            <TermAttribute(1)>
            Friend Shared __Term1 As CrLf

            Public Shared Function __Action() As Object
                Return New Microsoft.Modeling.Preprocessor.PreprocessorEndifDirective()
            End Function
        End Class
    End Class

    <SyntaxAttribute(SyntaxModifiers.LeftAssociative)>
    Private Class Expression
        Public Shared __ReturnType As PreprocessorExpression

        Public Class __Production0
            <TermAttribute(0, "lo")>
            Friend Shared __Term0 As Expression
            <TermAttribute(1)>
            Friend Shared __Term1 As DoublePipeToken
            <TermAttribute(2, "ro")>
            Friend Shared __Term2 As Expression

            Public Shared Function __Action(ByVal lo As PreprocessorExpression, ByVal ro As PreprocessorExpression) As PreprocessorExpression
                Return New Microsoft.Modeling.Preprocessor.PreprocessorBinaryExpression(lo, Microsoft.Modeling.Preprocessor.PreprocessorBinaryExpressionOperator.LogicalOr, ro)
            End Function
        End Class

        Public Class __Production1
            <TermAttribute(0, "lo")>
            Friend Shared __Term0 As Expression
            <TermAttribute(1)>
            Friend Shared __Term1 As DoubleAmpersandToken
            <TermAttribute(2, "ro")>
            Friend Shared __Term2 As Expression

            Public Shared Function __Action(ByVal lo As PreprocessorExpression, ByVal ro As PreprocessorExpression) As PreprocessorExpression
                Return New Microsoft.Modeling.Preprocessor.PreprocessorBinaryExpression(lo, Microsoft.Modeling.Preprocessor.PreprocessorBinaryExpressionOperator.LogicalAnd, ro)
            End Function
        End Class

        Public Class __Production2
            <TermAttribute(0, "lo")>
            Friend Shared __Term0 As Expression
            <TermAttribute(1)>
            Friend Shared __Term1 As DoubleEqualsToken
            <TermAttribute(2, "ro")>
            Friend Shared __Term2 As Expression

            Public Shared Function __Action(ByVal lo As PreprocessorExpression, ByVal ro As PreprocessorExpression) As PreprocessorExpression
                Return New Microsoft.Modeling.Preprocessor.PreprocessorBinaryExpression(lo, Microsoft.Modeling.Preprocessor.PreprocessorBinaryExpressionOperator.Equality, ro)
            End Function
        End Class

        Public Class __Production3
            <TermAttribute(0, "lo")>
            Friend Shared __Term0 As Expression
            <TermAttribute(1)>
            Friend Shared __Term1 As ExclamationEqualsToken
            <TermAttribute(2, "ro")>
            Friend Shared __Term2 As Expression

            Public Shared Function __Action(ByVal lo As PreprocessorExpression, ByVal ro As PreprocessorExpression) As PreprocessorExpression
                Return New Microsoft.Modeling.Preprocessor.PreprocessorBinaryExpression(lo, Microsoft.Modeling.Preprocessor.PreprocessorBinaryExpressionOperator.Inequality, ro)
            End Function
        End Class

        Public Class __Production4
            <TermAttribute(0)>
            Friend Shared __Term0 As ExclamationToken
            <TermAttribute(1, "expr")>
            Friend Shared __Term1 As Expression

            Public Shared Function __Action(ByVal expr As PreprocessorExpression) As PreprocessorExpression
                Return New Microsoft.Modeling.Preprocessor.PreprocessorNegationExpression(expr)
            End Function
        End Class

        Public Class __Production5
            <TermAttribute(0)>
            Friend Shared __Term0 As LeftParenToken
            <TermAttribute(1, "expr")>
            Friend Shared __Term1 As Expression
            <TermAttribute(2)>
            Friend Shared __Term2 As RightParenToken

            Public Shared Function __Action(ByVal expr As PreprocessorExpression) As PreprocessorExpression
                Return expr
            End Function
        End Class

        Public Class __Production6
            <TermAttribute(0)>
            Friend Shared __Term0 As TrueToken

            Public Shared Function __Action() As PreprocessorExpression
                Return New Microsoft.Modeling.Preprocessor.PreprocessorSimpleExpression(True)
            End Function
        End Class

        Public Class __Production7
            <TermAttribute(0)>
            Friend Shared __Term0 As FalseToken

            Public Shared Function __Action() As PreprocessorExpression
                Return New Microsoft.Modeling.Preprocessor.PreprocessorSimpleExpression(False)
            End Function
        End Class

        Public Class __Production8
            <TermAttribute(0, "id")>
            Friend Shared __Term0 As Identifier

            Public Shared Function __Action(ByVal id As Microsoft.Modeling.Languages.ParseTokenReference) As PreprocessorExpression
                Return New Microsoft.Modeling.Preprocessor.PreprocessorSymbolExpression(CStr(id))
            End Function
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "RegionToken", "")>
    Friend Class RegionToken
        Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit193
            <TermAttribute(1)>
            Friend Shared __Term1 As Microsoft.Modeling.Languages.ICollection(Of lit0, Unbounded, Whitespace)
            <TermAttribute(2)>
            Friend Shared __Term2 As __lit194
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "EndregionToken", "")>
    Friend Class EndregionToken
        Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit193
            <TermAttribute(1)>
            Friend Shared __Term1 As Microsoft.Modeling.Languages.ICollection(Of lit0, Unbounded, Whitespace)
            <TermAttribute(2)>
            Friend Shared __Term2 As __lit195
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "ErrorToken", "")>
    Friend Class ErrorToken
        Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit193
            <TermAttribute(1)>
            Friend Shared __Term1 As Microsoft.Modeling.Languages.ICollection(Of lit0, Unbounded, Whitespace)
            <TermAttribute(2)>
            Friend Shared __Term2 As __lit196
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "WarningToken", "")>
    Friend Class WarningToken
        Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit193
            <TermAttribute(1)>
            Friend Shared __Term1 As Microsoft.Modeling.Languages.ICollection(Of lit0, Unbounded, Whitespace)
            <TermAttribute(2)>
            Friend Shared __Term2 As __lit197
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "IfToken", "")>
    Friend Class IfToken
        Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit193
            <TermAttribute(1)>
            Friend Shared __Term1 As Microsoft.Modeling.Languages.ICollection(Of lit0, Unbounded, Whitespace)
            <TermAttribute(2)>
            Friend Shared __Term2 As __lit64
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "ElifToken", "")>
    Friend Class ElifToken
        Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit193
            <TermAttribute(1)>
            Friend Shared __Term1 As Microsoft.Modeling.Languages.ICollection(Of lit0, Unbounded, Whitespace)
            <TermAttribute(2)>
            Friend Shared __Term2 As __lit198
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "ElseToken", "")>
    Friend Class ElseToken
        Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit193
            <TermAttribute(1)>
            Friend Shared __Term1 As Microsoft.Modeling.Languages.ICollection(Of lit0, Unbounded, Whitespace)
            <TermAttribute(2)>
            Friend Shared __Term2 As __lit66
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "EndifToken", "")>
    Friend Class EndifToken
        Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit193
            <TermAttribute(1)>
            Friend Shared __Term1 As Microsoft.Modeling.Languages.ICollection(Of lit0, Unbounded, Whitespace)
            <TermAttribute(2)>
            Friend Shared __Term2 As __lit199
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "DefineToken", "")>
    Friend Class DefineToken
        Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit193
            <TermAttribute(1)>
            Friend Shared __Term1 As Microsoft.Modeling.Languages.ICollection(Of lit0, Unbounded, Whitespace)
            <TermAttribute(2)>
            Friend Shared __Term2 As __lit200
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "UndefToken", "")>
    Friend Class UndefToken
        Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit193
            <TermAttribute(1)>
            Friend Shared __Term1 As Microsoft.Modeling.Languages.ICollection(Of lit0, Unbounded, Whitespace)
            <TermAttribute(2)>
            Friend Shared __Term2 As __lit201
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "DoubleAmpersandToken", "&&")>
    Friend Class DoubleAmpersandToken
        Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit152
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "DoublePipeToken", "||")>
    Friend Class DoublePipeToken
        Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit153
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "DoubleEqualsToken", "==")>
    Friend Class DoubleEqualsToken
        Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit147
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "ExclamationEqualsToken", "!=")>
    Friend Class ExclamationEqualsToken
        Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit148
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "LeftParenToken", "(")>
    Friend Class LeftParenToken
        Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit132
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "RightParenToken", ")")>
    Friend Class RightParenToken
        Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit133
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "ExclamationToken", "!")>
    Friend Class ExclamationToken
        Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit137
        End Class
    End Class

    <TokenAttribute(TokenModifiers.Final, "TrueToken", "true")>
    Friend Class TrueToken
        Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit35
        End Class
    End Class

    <TokenAttribute(TokenModifiers.Final, "FalseToken", "false")>
    Friend Class FalseToken
        Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit36
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "Comment", "")>
    Friend Class Comment
        Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit2
            <TermAttribute(1)>
            Friend Shared __Term1 As Microsoft.Modeling.Languages.ICollection(Of lit0, Unbounded, InputCharacter)
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "Whitespace", "")>
    Friend Class Whitespace
        Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As Microsoft.Modeling.Languages.ICollection(Of lit1, Unbounded, __lit202)
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "Identifier", "")>
    Friend Class Identifier
        Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As Letter
            <TermAttribute(1)>
            Friend Shared __Term1 As Microsoft.Modeling.Languages.ICollection(Of lit0, Unbounded, __Token0)

            <TokenAttribute(TokenModifiers.None, "__Token0", "")>
            Friend Class __Token0
                Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

                Public Class __Production0
                    <TermAttribute(0)>
                    Friend Shared __Term0 As Letter
                End Class

                Public Class __Production1
                    <TermAttribute(0)>
                    Friend Shared __Term0 As DecimalDigit
                End Class
            End Class
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "Text", "")>
    Friend Class Text
        Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As Microsoft.Modeling.Languages.ICollection(Of lit1, Unbounded, __lit203)
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "CrLf", "")>
    Friend Class CrLf
        Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As Microsoft.Modeling.Languages.ICollection(Of lit0, Unbounded, __lit204)
            <TermAttribute(1)>
            Friend Shared __Term1 As __lit205
            <TermAttribute(2)>
            Friend Shared __Term2 As Microsoft.Modeling.Languages.ICollection(Of lit0, Unbounded, __lit204)
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "InputCharacter", "")>
    Friend Class InputCharacter
        Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit206
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "Letter", "")>
    Friend Class Letter
        Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit207
        End Class

        Public Class __Production1
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit208
        End Class

        Public Class __Production2
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit12
        End Class
    End Class

    <TokenAttribute(TokenModifiers.None, "DecimalDigit", "")>
    Friend Class DecimalDigit
        Public Shared __ReturnType As Microsoft.Modeling.Languages.ParseTokenReference

        Public Class __Production0
            <TermAttribute(0)>
            Friend Shared __Term0 As __lit209
        End Class
    End Class

End Class

End Namespace
