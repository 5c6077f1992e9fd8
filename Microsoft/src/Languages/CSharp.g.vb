Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
Partial Public Class CSharpModule
    Partial Public Class ArithmeticExpression
        Public Class __Production1
            <Term(0, "l")> Friend Shared __Term0 As ArithmeticExpression
            <Term(1, TermModifier.LeftAssociative, 10)> Friend Shared __Term1 As Asterisk
            <Term(2, "r")> Friend Shared __Term2 As ArithmeticExpression
            Public Shared Function __Action(ByVal l As IExpression, ByVal r As IExpression) As IExpression
                Dim __Result__ As IExpression = Expressions.CreateBinaryExpression(l, Microsoft.Modeling.Languages.PrimitiveOperator.Multiply, r)
                Return __Result__
            End Function
        End Class
        Public Class __Production2
            <Term(0, "l")> Friend Shared __Term0 As ArithmeticExpression
            <Term(1, TermModifier.LeftAssociative, 10)> Friend Shared __Term1 As FwdSlash
            <Term(2, "r")> Friend Shared __Term2 As ArithmeticExpression
            Public Shared Function __Action(ByVal l As IExpression, ByVal r As IExpression) As IExpression
                Dim __Result__ As IExpression = Expressions.CreateBinaryExpression(l, Microsoft.Modeling.Languages.PrimitiveOperator.Divide, r)
                Return __Result__
            End Function
        End Class
        Public Class __Production3
            <Term(0, "l")> Friend Shared __Term0 As ArithmeticExpression
            <Term(1, TermModifier.LeftAssociative, 10)> Friend Shared __Term1 As Percent
            <Term(2, "r")> Friend Shared __Term2 As ArithmeticExpression
            Public Shared Function __Action(ByVal l As IExpression, ByVal r As IExpression) As IExpression
                Dim __Result__ As IExpression = Expressions.CreateBinaryExpression(l, Microsoft.Modeling.Languages.PrimitiveOperator.Mod, r)
                Return __Result__
            End Function
        End Class
        Public Class __Production4
            <Term(0, "l")> Friend Shared __Term0 As ArithmeticExpression
            <Term(1, TermModifier.LeftAssociative, 9)> Friend Shared __Term1 As Plus
            <Term(2, "r")> Friend Shared __Term2 As ArithmeticExpression
            Public Shared Function __Action(ByVal l As IExpression, ByVal r As IExpression) As IExpression
                Dim __Result__ As IExpression = Expressions.CreateBinaryExpression(l, Microsoft.Modeling.Languages.PrimitiveOperator.Plus, r)
                Return __Result__
            End Function
        End Class
        Public Class __Production5
            <Term(0, "l")> Friend Shared __Term0 As ArithmeticExpression
            <Term(1, TermModifier.LeftAssociative, 9)> Friend Shared __Term1 As Minus
            <Term(2, "r")> Friend Shared __Term2 As ArithmeticExpression
            Public Shared Function __Action(ByVal l As IExpression, ByVal r As IExpression) As IExpression
                Dim __Result__ As IExpression = Expressions.CreateBinaryExpression(l, Microsoft.Modeling.Languages.PrimitiveOperator.Minus, r)
                Return __Result__
            End Function
        End Class
    End Class
    <Syntax> _
    Public Class ShiftExpression
        Public Shared __ReturnType As IExpression
        Public Sub New()
        End Sub
        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As ArithmeticExpression
        End Class
        Public Class __Production1
            <Term(0, "l")> Friend Shared __Term0 As ShiftExpression
            <Term(1, TermModifier.LeftAssociative, 0)> Friend Shared __Term1 As DoubleOAngle
            <Term(2, "r")> Friend Shared __Term2 As ShiftExpression
            Public Shared Function __Action(ByVal l As IExpression, ByVal r As IExpression) As IExpression
                Dim __Result__ As IExpression = Expressions.CreateBinaryExpression(l, Microsoft.Modeling.Languages.PrimitiveOperator.LeftShift, r)
                Return __Result__
            End Function
        End Class
        Public Class __Production2
            <Term(0, "l")> Friend Shared __Term0 As ShiftExpression
            <Term(1)> Friend Shared __Term1 As CAngle
            <Term(2)> Friend Shared __Term2 As CAngle
            <Term(3, "r")> Friend Shared __Term3 As ArithmeticExpression
            Public Shared Function __Action(ByVal l As IExpression, ByVal r As IExpression) As IExpression
                Dim __Result__ As IExpression = Expressions.CreateBinaryExpression(l, PrimitiveOperator.RightShift, r)
                Return __Result__
            End Function
        End Class
    End Class
    <Syntax(CType(16, SyntaxModifiers))> _
    Public Class RelationalExpression
        Public Shared __ReturnType As IExpression
        Public Sub New()
        End Sub
        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As ShiftExpression
        End Class
        Public Class __Production1
            <Term(0, "l")> Friend Shared __Term0 As RelationalExpression
            <Term(1, TermModifier.LeftAssociative, 10)> Friend Shared __Term1 As OAngle
            <Term(2, "r")> Friend Shared __Term2 As RelationalExpression
            Public Shared Function __Action(ByVal l As IExpression, ByVal r As IExpression) As IExpression
                Dim __Result__ As IExpression = Expressions.CreateBinaryExpression(l, PrimitiveOperator.LessThan, r)
                Return __Result__
            End Function
        End Class
        Public Class __Production2
            <Term(0, "l")> Friend Shared __Term0 As RelationalExpression
            <Term(1, TermModifier.LeftAssociative, 10)> Friend Shared __Term1 As CAngle
            <Term(2, "r")> Friend Shared __Term2 As RelationalExpression
            Public Shared Function __Action(ByVal l As IExpression, ByVal r As IExpression) As IExpression
                Dim __Result__ As IExpression = Expressions.CreateBinaryExpression(l, PrimitiveOperator.GreaterThan, r)
                Return __Result__
            End Function
        End Class
        Public Class __Production3
            <Term(0, "l")> Friend Shared __Term0 As RelationalExpression
            <Term(1, TermModifier.LeftAssociative, 10)> Friend Shared __Term1 As LTEQ
            <Term(2, "r")> Friend Shared __Term2 As RelationalExpression
            Public Shared Function __Action(ByVal l As IExpression, ByVal r As IExpression) As IExpression
                Dim __Result__ As IExpression = Expressions.CreateBinaryExpression(l, Microsoft.Modeling.Languages.PrimitiveOperator.LessThanOrEquals, r)
                Return __Result__
            End Function
        End Class
        Public Class __Production4
            <Term(0, "l")> Friend Shared __Term0 As RelationalExpression
            <Term(1, TermModifier.LeftAssociative, 10)> Friend Shared __Term1 As GTEQ
            <Term(2, "r")> Friend Shared __Term2 As RelationalExpression
            Public Shared Function __Action(ByVal l As IExpression, ByVal r As IExpression) As IExpression
                Dim __Result__ As IExpression = Expressions.CreateBinaryExpression(l, Microsoft.Modeling.Languages.PrimitiveOperator.GreaterThanOrEquals, r)
                Return __Result__
            End Function
        End Class
        Public Class __Production5
            <Term(0, "l")> Friend Shared __Term0 As RelationalExpression
            <Term(1, TermModifier.LeftAssociative, 9)> Friend Shared __Term1 As IsKeyword
            <Term(2, "r")> Friend Shared __Term2 As Type
            Public Shared Function __Action(ByVal l As IExpression, ByVal r As IScopeExpression) As IExpression
                Dim __Result__ As IExpression = Expressions.CreateBinaryTypeExpression(l, PrimitiveOperator.Is, r)
                Return __Result__
            End Function
        End Class
        Public Class __Production6
            <Term(0, "l")> Friend Shared __Term0 As RelationalExpression
            <Term(1, TermModifier.LeftAssociative, 9)> Friend Shared __Term1 As AsKeyword
            <Term(2, "r")> Friend Shared __Term2 As Type
            Public Shared Function __Action(ByVal l As IExpression, ByVal r As IScopeExpression) As IExpression
                Dim __Result__ As IExpression = Expressions.CreateBinaryTypeExpression(l, PrimitiveOperator.As, r)
                Return __Result__
            End Function
        End Class
        Public Class __Production7
            <Term(0, "l")> Friend Shared __Term0 As RelationalExpression
            <Term(1, TermModifier.LeftAssociative, 8)> Friend Shared __Term1 As EQ
            <Term(2, "r")> Friend Shared __Term2 As RelationalExpression
            Public Shared Function __Action(ByVal l As IExpression, ByVal r As IExpression) As IExpression
                Dim __Result__ As IExpression = Expressions.CreateBinaryExpression(l, Microsoft.Modeling.Languages.PrimitiveOperator.Equals, r)
                Return __Result__
            End Function
        End Class
        Public Class __Production8
            <Term(0, "l")> Friend Shared __Term0 As RelationalExpression
            <Term(1, TermModifier.LeftAssociative, 8)> Friend Shared __Term1 As NEQ
            <Term(2, "r")> Friend Shared __Term2 As RelationalExpression
            Public Shared Function __Action(ByVal l As IExpression, ByVal r As IExpression) As IExpression
                Dim __Result__ As IExpression = Expressions.CreateBinaryExpression(l, Microsoft.Modeling.Languages.PrimitiveOperator.NotEquals, r)
                Return __Result__
            End Function
        End Class
        Public Class __Production9
            <Term(0, "l")> Friend Shared __Term0 As RelationalExpression
            <Term(1, TermModifier.LeftAssociative, 7)> Friend Shared __Term1 As Ampersand
            <Term(2, "r")> Friend Shared __Term2 As RelationalExpression
            Public Shared Function __Action(ByVal l As IExpression, ByVal r As IExpression) As IExpression
                Dim __Result__ As IExpression = Expressions.CreateBinaryExpression(l, Microsoft.Modeling.Languages.PrimitiveOperator.BitAnd, r)
                Return __Result__
            End Function
        End Class
        Public Class __Production10
            <Term(0, "l")> Friend Shared __Term0 As RelationalExpression
            <Term(1, TermModifier.LeftAssociative, 6)> Friend Shared __Term1 As Caret
            <Term(2, "r")> Friend Shared __Term2 As RelationalExpression
            Public Shared Function __Action(ByVal l As IExpression, ByVal r As IExpression) As IExpression
                Dim __Result__ As IExpression = Expressions.CreateBinaryExpression(l, Microsoft.Modeling.Languages.PrimitiveOperator.BitXor, r)
                Return __Result__
            End Function
        End Class
        Public Class __Production11
            <Term(0, "l")> Friend Shared __Term0 As RelationalExpression
            <Term(1, TermModifier.LeftAssociative, 5)> Friend Shared __Term1 As Stick
            <Term(2, "r")> Friend Shared __Term2 As RelationalExpression
            Public Shared Function __Action(ByVal l As IExpression, ByVal r As IExpression) As IExpression
                Dim __Result__ As IExpression = Expressions.CreateBinaryExpression(l, Microsoft.Modeling.Languages.PrimitiveOperator.BitOr, r)
                Return __Result__
            End Function
        End Class
        Public Class __Production12
            <Term(0, "l")> Friend Shared __Term0 As RelationalExpression
            <Term(1, TermModifier.LeftAssociative, 4)> Friend Shared __Term1 As DoubleAmpersand
            <Term(2, "r")> Friend Shared __Term2 As RelationalExpression
            Public Shared Function __Action(ByVal l As IExpression, ByVal r As IExpression) As IExpression
                Dim __Result__ As IExpression = Expressions.CreateBinaryExpression(l, Microsoft.Modeling.Languages.PrimitiveOperator.LogicAnd, r)
                Return __Result__
            End Function
        End Class
        Public Class __Production13
            <Term(0, "l")> Friend Shared __Term0 As RelationalExpression
            <Term(1, TermModifier.LeftAssociative, 3)> Friend Shared __Term1 As DoubleStick
            <Term(2, "r")> Friend Shared __Term2 As RelationalExpression
            Public Shared Function __Action(ByVal l As IExpression, ByVal r As IExpression) As IExpression
                Dim __Result__ As IExpression = Expressions.CreateBinaryExpression(l, Microsoft.Modeling.Languages.PrimitiveOperator.LogicOr, r)
                Return __Result__
            End Function
        End Class
    End Class
    <Syntax> _
    Public Class ConditionalExpression
        Public Shared __ReturnType As IExpression
        Public Sub New()
        End Sub
        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As RelationalExpression
        End Class
        Public Class __Production1
            <Term(0, "exprc")> Friend Shared __Term0 As RelationalExpression
            <Term(1)> Friend Shared __Term1 As QuestionMark
            <Term(2, "exprt")> Friend Shared __Term2 As Expression
            <Term(3)> Friend Shared __Term3 As Colon
            <Term(4, "exprf")> Friend Shared __Term4 As Expression
            Public Shared Function __Action(ByVal exprc As IExpression, ByVal exprt As IExpression, ByVal exprf As IExpression) As IExpression
                Dim __Result__ As IExpression = Expressions.CreateConditionalExpression(exprc, exprt, exprf)
                Return __Result__
            End Function
        End Class
        Public Class __Production2
            <Term(0, "exprl")> Friend Shared __Term0 As RelationalExpression
            <Term(1, TermModifier.RightAssociative, 0)> Friend Shared __Term1 As Coalesce
            <Term(2, "exprr")> Friend Shared __Term2 As ConditionalExpression
            Public Shared Function __Action(ByVal exprl As IExpression, ByVal exprr As IExpression) As IExpression
                Dim __Result__ As IExpression = Expressions.CreateCoalesceExpression(exprl, exprr)
                Return __Result__
            End Function
        End Class
    End Class
    <Syntax> _
    Public Class Assignment
        Public Shared __ReturnType As Expressions.Assignment
        Public Sub New()
        End Sub
        Public Class __Production0
            <Term(0, "l")> Friend Shared __Term0 As UnaryExpression
            <Term(1, "o")> Friend Shared __Term1 As AssignmentOperatorDef
            <Term(2, "r")> Friend Shared __Term2 As Expression
            Public Shared Function __Action(ByVal l As IExpression, ByVal o As Microsoft.Modeling.Languages.PrimitiveOperator, ByVal r As IExpression) As Expressions.Assignment
                Dim __Result__ As Expressions.Assignment = Expressions.CreateAssignment(l, o, r)
                Return __Result__
            End Function
        End Class
    End Class
    <Syntax> _
    Public Class AssignmentOperatorDef
        Public Shared __ReturnType As Microsoft.Modeling.Languages.PrimitiveOperator
        Public Sub New()
        End Sub
        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As EqualsToken
            Public Shared Function __Action() As Microsoft.Modeling.Languages.PrimitiveOperator
                Dim __Result__ As Microsoft.Modeling.Languages.PrimitiveOperator = Nothing
                Return __Result__
            End Function
        End Class
        Public Class __Production1
            <Term(0)> Friend Shared __Term0 As PlusEquals
            Public Shared Function __Action() As Microsoft.Modeling.Languages.PrimitiveOperator
                Dim __Result__ As Microsoft.Modeling.Languages.PrimitiveOperator = Microsoft.Modeling.Languages.PrimitiveOperator.Plus
                Return __Result__
            End Function
        End Class
        Public Class __Production2
            <Term(0)> Friend Shared __Term0 As MinusEquals
            Public Shared Function __Action() As Microsoft.Modeling.Languages.PrimitiveOperator
                Dim __Result__ As Microsoft.Modeling.Languages.PrimitiveOperator = Microsoft.Modeling.Languages.PrimitiveOperator.Minus
                Return __Result__
            End Function
        End Class
        Public Class __Production3
            <Term(0)> Friend Shared __Term0 As TimesEquals
            Public Shared Function __Action() As Microsoft.Modeling.Languages.PrimitiveOperator
                Dim __Result__ As Microsoft.Modeling.Languages.PrimitiveOperator = Microsoft.Modeling.Languages.PrimitiveOperator.Multiply
                Return __Result__
            End Function
        End Class
        Public Class __Production4
            <Term(0)> Friend Shared __Term0 As DivideEquals
            Public Shared Function __Action() As Microsoft.Modeling.Languages.PrimitiveOperator
                Dim __Result__ As Microsoft.Modeling.Languages.PrimitiveOperator = Microsoft.Modeling.Languages.PrimitiveOperator.Divide
                Return __Result__
            End Function
        End Class
        Public Class __Production5
            <Term(0)> Friend Shared __Term0 As ModEquals
            Public Shared Function __Action() As Microsoft.Modeling.Languages.PrimitiveOperator
                Dim __Result__ As Microsoft.Modeling.Languages.PrimitiveOperator = Microsoft.Modeling.Languages.PrimitiveOperator.Mod
                Return __Result__
            End Function
        End Class
        Public Class __Production6
            <Term(0)> Friend Shared __Term0 As AndEquals
            Public Shared Function __Action() As Microsoft.Modeling.Languages.PrimitiveOperator
                Dim __Result__ As Microsoft.Modeling.Languages.PrimitiveOperator = Microsoft.Modeling.Languages.PrimitiveOperator.BitAnd
                Return __Result__
            End Function
        End Class
        Public Class __Production7
            <Term(0)> Friend Shared __Term0 As OrEquals
            Public Shared Function __Action() As Microsoft.Modeling.Languages.PrimitiveOperator
                Dim __Result__ As Microsoft.Modeling.Languages.PrimitiveOperator = Microsoft.Modeling.Languages.PrimitiveOperator.BitOr
                Return __Result__
            End Function
        End Class
        Public Class __Production8
            <Term(0)> Friend Shared __Term0 As CaretEquals
            Public Shared Function __Action() As Microsoft.Modeling.Languages.PrimitiveOperator
                Dim __Result__ As Microsoft.Modeling.Languages.PrimitiveOperator = Microsoft.Modeling.Languages.PrimitiveOperator.BitXor
                Return __Result__
            End Function
        End Class
        Public Class __Production9
            <Term(0)> Friend Shared __Term0 As LeftShiftEquals
            Public Shared Function __Action() As Microsoft.Modeling.Languages.PrimitiveOperator
                Dim __Result__ As Microsoft.Modeling.Languages.PrimitiveOperator = Microsoft.Modeling.Languages.PrimitiveOperator.LeftShift
                Return __Result__
            End Function
        End Class
        Public Class __Production10
            <Term(0)> Friend Shared __Term0 As CAngle
            <Term(1)> Friend Shared __Term1 As CAngle
            <Term(2)> Friend Shared __Term2 As EqualsToken
            Public Shared Function __Action() As Microsoft.Modeling.Languages.PrimitiveOperator
                Dim __Result__ As Microsoft.Modeling.Languages.PrimitiveOperator = Microsoft.Modeling.Languages.PrimitiveOperator.RightShift
                Return __Result__
            End Function
        End Class
    End Class
    <Syntax(CType(16, SyntaxModifiers))> _
    Public Class Expression
        Public Shared __ReturnType As IExpression
        Public Sub New()
        End Sub
        Public Class __Production0
            <Term(0, "expr")> Friend Shared __Term0 As NonAssignmentExpression
            Public Shared Function __Action(ByVal expr As IExpression) As IExpression
                expr.LanguageName = "C#"
                Dim __Result__ As IExpression = expr
                Return __Result__
            End Function
        End Class
        Public Class __Production1
            <Term(0, "expr")> Friend Shared __Term0 As Assignment
            Public Shared Function __Action(ByVal expr As Expressions.Assignment) As IExpression
                expr.LanguageName = "C#"
                Dim __Result__ As IExpression = expr
                Return __Result__
            End Function
        End Class
    End Class
    <Syntax(CType(16, SyntaxModifiers))> _
    Public Class NonAssignmentExpression
        Public Shared __ReturnType As IExpression
        Public Sub New()
        End Sub
        Public Class __Production0
            <Term(0, "expr")> Friend Shared __Term0 As ConditionalExpression
            Public Shared Function __Action(ByVal expr As IExpression) As IExpression
                Dim __Result__ As IExpression = expr
                Return __Result__
            End Function
        End Class
    End Class
    <Syntax> _
    Public Class ConstantExpression
        Public Shared __ReturnType As IExpression
        Public Sub New()
        End Sub
        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As Expression
        End Class
    End Class
    <Syntax> _
    Public Class BooleanExpression
        Public Shared __ReturnType As IExpression
        Public Sub New()
        End Sub
        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As Expression
        End Class
    End Class
    <Syntax(SyntaxModifiers.Global)> _
    Partial Public Class Statement
        Public Shared __ReturnType As IStatement
        Public Sub New()
        End Sub
        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As LabeledStatement
        End Class
        Public Class __Production1
            <Term(0)> Friend Shared __Term0 As DeclarationStatement
        End Class
        Public Class __Production2
            <Term(0)> Friend Shared __Term0 As EmbeddedStatement
        End Class
    End Class
End Class
End Namespace
