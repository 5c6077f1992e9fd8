' Defines part of a C# expression grammar as nested classes of CSharpModule. Each rule class has a
' shared __ReturnType field giving the type of value the rule yields, and nested __ProductionN
' classes give its alternatives. In an alternative, shared fields marked Term(index) list the
' symbols in order, and each named Term matches a parameter of the same name in the shared
' __Action function that builds the result. Type keywords map to scope expressions parsed from
' System type names. Expression rules chain through PrimaryExpression down to literals, names,
' member access and invocation, and an alternative with terms but no __Action has exactly one
' term.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Authoring
Imports Microsoft.Modeling.CSharp
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
Partial Public Class CSharpModule
    Partial Public Class NumericType
        Partial Public Class __Production2
        End Class
    End Class

    ''' <summary>
    ''' Maps each C# integral keyword, plus char, to the scope expression for its System type name:
    ''' `int` yields the result of parsing "System.Int32" and `ushort` yields "System.UInt16". Each
    ''' alternative is one unnamed keyword term, so its __Action takes no parameters.
    ''' </summary>
    <Syntax()> _
    Public Class IntegralType
        ''' <summary>
        ''' Every one of the nine actions below returns IScopeExpression to match this field, and a
        ''' new alternative must do the same.
        ''' </summary>
        Public Shared __ReturnType As IScopeExpression

        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As CSharpModule.SbyteKeyword
            Public Shared Function __Action() As IScopeExpression
                Return Scopes.ParseScopeExpression("System.SByte")
            End Function
        End Class

        Public Class __Production1
            <Term(0)> Friend Shared __Term0 As CSharpModule.ByteKeyword
            Public Shared Function __Action() As IScopeExpression
                Return Scopes.ParseScopeExpression("System.Byte")
            End Function
        End Class

        Public Class __Production2
            <Term(0)> Friend Shared __Term0 As CSharpModule.ShortKeyword
            Public Shared Function __Action() As IScopeExpression
                Return Scopes.ParseScopeExpression("System.Int16")
            End Function
        End Class

        Public Class __Production3
            <Term(0)> Friend Shared __Term0 As CSharpModule.UshortKeyword
            Public Shared Function __Action() As IScopeExpression
                Return Scopes.ParseScopeExpression("System.UInt16")
            End Function
        End Class

        Public Class __Production4
            <Term(0)> Friend Shared __Term0 As CSharpModule.IntKeyword
            Public Shared Function __Action() As IScopeExpression
                Return Scopes.ParseScopeExpression("System.Int32")
            End Function
        End Class

        Public Class __Production5
            <Term(0)> Friend Shared __Term0 As CSharpModule.UintKeyword
            Public Shared Function __Action() As IScopeExpression
                Return Scopes.ParseScopeExpression("System.UInt32")
            End Function
        End Class

        Public Class __Production6
            <Term(0)> Friend Shared __Term0 As CSharpModule.LongKeyword
            Public Shared Function __Action() As IScopeExpression
                Return Scopes.ParseScopeExpression("System.Int64")
            End Function
        End Class

        Public Class __Production7
            <Term(0)> Friend Shared __Term0 As CSharpModule.UlongKeyword
            Public Shared Function __Action() As IScopeExpression
                Return Scopes.ParseScopeExpression("System.UInt64")
            End Function
        End Class

        Public Class __Production8
            ''' <summary>
            ''' char is grouped with the integral keywords here, so it resolves through this rule
            ''' rather than FloatingPointType or PredefinedClassType.
            ''' </summary>
            <Term(0)> Friend Shared __Term0 As CSharpModule.CharKeyword
            Public Shared Function __Action() As IScopeExpression
                Return Scopes.ParseScopeExpression("System.Char")
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Uses the same one-keyword-to-type-name scheme as IntegralType for the two floating-point
    ''' keywords: `float` parses "System.Single" and `double` parses "System.Double".
    ''' </summary>
    <Syntax()> _
    Public Class FloatingPointType
        Public Shared __ReturnType As IScopeExpression

        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As CSharpModule.FloatKeyword
            Public Shared Function __Action() As IScopeExpression
                Return Scopes.ParseScopeExpression("System.Single")
            End Function
        End Class

        Public Class __Production1
            <Term(0)> Friend Shared __Term0 As CSharpModule.DoubleKeyword
            Public Shared Function __Action() As IScopeExpression
                Return Scopes.ParseScopeExpression("System.Double")
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Covers the two predefined reference-type keywords: `object` and `string` become scope
    ''' expressions for System.Object and System.String, the same kind of value the numeric rules
    ''' produce.
    ''' </summary>
    <Syntax()> _
    Public Class PredefinedClassType
        Public Shared __ReturnType As IScopeExpression

        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As CSharpModule.ObjectKeyword
            Public Shared Function __Action() As IScopeExpression
                Return Scopes.ParseScopeExpression("System.Object")
            End Function
        End Class

        Public Class __Production1
            <Term(0)> Friend Shared __Term0 As CSharpModule.StringKeyword
            Public Shared Function __Action() As IScopeExpression
                Return Scopes.ParseScopeExpression("System.String")
            End Function
        End Class
    End Class

#Region "Primary Expressions"

    ''' <summary>
    ''' Wraps any Expression in a VariableReference node, and the rule itself sets no limit on which
    ''' expression forms it accepts. Argument uses it for ref and out arguments.
    ''' </summary>
    <Syntax()> _
    Public Class VariableReference
        Public Shared __ReturnType As Expressions.VariableReference

        Public Class __Production0
            ''' <summary>
            ''' The name "e" matches the parameter of __Action, which is how the matched expression
            ''' reaches CreateVariableReference.
            ''' </summary>
            <Term(0, "e")> Friend Shared __Term0 As CSharpModule.Expression
            Public Shared Function __Action(e As IExpression) As Expressions.VariableReference
                Return Expressions.CreateVariableReference(e)
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Builds a comma-separated argument list left-recursively. For `a, b, c`, Production0 matches
    ''' `a` and passes it to MakeListOp in a one-element array. Production1 then takes that list
    ''' with `, b` and calls ListAppendOp, and does so again with `, c`, so the list grows by one
    ''' argument per comma, in source order.
    ''' </summary>
    <Syntax()> _
    Public Class ArgumentList
        Public Shared __ReturnType As List(Of IExpression)

        Public Class __Production0
            <Term(0, "arg")> Friend Shared __Term0 As CSharpModule.Argument
            Public Shared Function __Action(arg As IExpression) As List(Of IExpression)
                Return RuntimeUtilities.MakeListOp(Of IExpression)(New IExpression() {arg})
            End Function
        End Class

        Public Class __Production1
            <Term(0, "list")> Friend Shared __Term0 As CSharpModule.ArgumentList
            ''' <summary>
            ''' The comma is unnamed, so it contributes nothing to __Action; only "list" and "arg"
            ''' are passed in.
            ''' </summary>
            <Term(1)> <InvocationNotification(InvocationNotificationPiece.Separator)> Friend Shared __Term1 As CSharpModule.Comma
            <Term(2, "arg")> Friend Shared __Term2 As CSharpModule.Argument
            Public Shared Function __Action(list As List(Of IExpression), arg As IExpression) As List(Of IExpression)
                Return RuntimeUtilities.ListAppendOp(Of IExpression)(list, arg)
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Allows three argument forms: a plain expression, `ref` with a variable reference, or `out`
    ''' with one. The ref and out forms build the same VariableReference value and differ only in
    ''' the VariableProperty passed to AddProperty.
    ''' </summary>
    <Syntax()> _
    Public Class Argument
        Public Shared __ReturnType As IExpression

        ''' <summary>
        ''' Has no action: this alternative is a single Expression term, used directly as the
        ''' argument.
        ''' </summary>
        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As CSharpModule.Expression
        End Class

        Public Class __Production1
            <Term(0)> Friend Shared __Term0 As CSharpModule.RefKeyword
            <Term(1, "r")> Friend Shared __Term1 As CSharpModule.VariableReference
            Public Shared Function __Action(r As Expressions.VariableReference) As IExpression
                ' AddProperty's result is returned as an IExpression, so the ref marking travels
                ' with the argument into the list that ArgumentList builds.
                Return r.AddProperty(VariableProperty.Ref)
            End Function
        End Class

        Public Class __Production2
            <Term(0)> Friend Shared __Term0 As CSharpModule.OutKeyword
            <Term(1, "r")> Friend Shared __Term1 As CSharpModule.VariableReference
            Public Shared Function __Action(r As Expressions.VariableReference) As IExpression
                Return r.AddProperty(VariableProperty.Out)
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Splits primary expressions into generic method expressions and everything else. Both
    ''' alternatives have no action and a single term, and PrimaryNoGenericMethodExpression's
    ''' __ReturnType is IExpression, the same as this rule's.
    ''' </summary>
    <Syntax()> _
    Public Class PrimaryExpression
        Public Shared __ReturnType As IExpression

        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As CSharpModule.PrimaryNoGenericMethodExpression
        End Class

        Public Class __Production1
            <Term(0)> Friend Shared __Term0 As CSharpModule.GenericMethodExpression
        End Class
    End Class

    ''' <summary>
    ''' Forms a second split layer: array creation versus all other primary forms. MemberAccess and
    ''' PointerMemberAccess take this rule as their container, so through them a generic method
    ''' expression cannot appear directly on the left of `.` or `-&gt;`.
    ''' </summary>
    <Syntax()> _
    Public Class PrimaryNoGenericMethodExpression
        Public Shared __ReturnType As IExpression

        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As CSharpModule.PrimaryNoArrayCreationExpression
        End Class

        Public Class __Production1
            <Term(0)> Friend Shared __Term0 As CSharpModule.ArrayCreationExpression
        End Class
    End Class

    ''' <summary>
    ''' Lists the fourteen remaining primary forms, each a single-term alternative with no action.
    ''' MemberAccess appears here and also takes PrimaryNoGenericMethodExpression, which includes
    ''' this rule, as its left side, so `a.b.c` nests as (a.b).c. This rule and Literal are the two
    ''' rules in this file marked with SyntaxModifiers.Public.
    ''' </summary>
    <Syntax(SyntaxModifiers.Public)> _
    Public Class PrimaryNoArrayCreationExpression
        Public Shared __ReturnType As IExpression

        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As CSharpModule.Literal
        End Class

        Public Class __Production1
            <Term(0)> Friend Shared __Term0 As CSharpModule.SimpleName
        End Class

        Public Class __Production2
            <Term(0)> Friend Shared __Term0 As CSharpModule.ParenthesizedExpression
        End Class

        Public Class __Production3
            <Term(0)> Friend Shared __Term0 As CSharpModule.MemberAccess
        End Class

        Public Class __Production4
            <Term(0)> Friend Shared __Term0 As CSharpModule.PrimaryStatementExpression
        End Class

        Public Class __Production5
            <Term(0)> Friend Shared __Term0 As CSharpModule.PointerMemberAccess
        End Class

        Public Class __Production6
            <Term(0)> Friend Shared __Term0 As CSharpModule.SizeofExpression
        End Class

        Public Class __Production7
            <Term(0)> Friend Shared __Term0 As CSharpModule.ElementAccess
        End Class

        Public Class __Production8
            <Term(0)> Friend Shared __Term0 As CSharpModule.ThisAccess
        End Class

        Public Class __Production9
            <Term(0)> Friend Shared __Term0 As CSharpModule.BaseAccess
        End Class

        Public Class __Production10
            <Term(0)> Friend Shared __Term0 As CSharpModule.AnonymousDelegateExpression
        End Class

        Public Class __Production11
            <Term(0)> Friend Shared __Term0 As CSharpModule.DefaultValueExpression
        End Class

        Public Class __Production12
            <Term(0)> Friend Shared __Term0 As CSharpModule.TypeofExpression
        End Class

        Public Class __Production13
            <Term(0)> Friend Shared __Term0 As CSharpModule.OverflowControlExpression
        End Class
    End Class

    ''' <summary>
    ''' Builds literal nodes from six token kinds. The boolean and null actions receive the token as
    ''' a String and go through Literals. The integer, real, character and string actions receive a
    ''' ParseTokenReference and go through the CSharpLiterals or CSharpUtilities helpers.
    ''' </summary>
    <Syntax(SyntaxModifiers.Public)> _
    Public Class Literal
        Public Shared __ReturnType As ILiteral

        Public Class __Production0
            <Term(0, "lit")> Friend Shared __Term0 As CSharpModule.BooleanLiteral
            Public Shared Function __Action(lit As String) As ILiteral
                Return Literals.CreateBooleanLiteral(lit)
            End Function
        End Class

        Public Class __Production1
            <Term(0, "lit")> Friend Shared __Term0 As IntegerLiteral
            Public Shared Function __Action(lit As ParseTokenReference) As ILiteral
                Return CSharpLiterals.CreateIntegerLiteral(lit)
            End Function
        End Class

        Public Class __Production2
            <Term(0, "lit")> Friend Shared __Term0 As RealLiteral
            Public Shared Function __Action(lit As ParseTokenReference) As ILiteral
                Return CSharpLiterals.CreateRealLiteral(lit)
            End Function
        End Class

        Public Class __Production3
            <Term(0, "lit")> Friend Shared __Term0 As CharacterLiteral
            Public Shared Function __Action(lit As ParseTokenReference) As ILiteral
                Return CSharpUtilities.ParseCharacterLiteral(lit)
            End Function
        End Class

        Public Class __Production4
            <Term(0, "lit")> Friend Shared __Term0 As CSharpModule.StringLiteral
            Public Shared Function __Action(lit As ParseTokenReference) As ILiteral
                Return CSharpUtilities.ParseStringLiteral(lit)
            End Function
        End Class

        Public Class __Production5
            <Term(0, "lit")> Friend Shared __Term0 As CSharpModule.NullLiteral
            Public Shared Function __Action(lit As String) As ILiteral
                Return Literals.CreateNullLiteral(lit)
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Matches `sizeof(T)`. Only the type term is named, so the keyword and parentheses are
    ''' consumed without reaching __Action, and the node is built with the constructor rather than a
    ''' factory.
    ''' </summary>
    <Syntax()> _
    Public Class SizeofExpression
        Public Shared __ReturnType As Expressions.SizeofExpression

        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As CSharpModule.SizeofKeyword
            <Term(1)> Friend Shared __Term1 As CSharpModule.OParen
            <Term(2, "ty")> Friend Shared __Term2 As CSharpModule.Type
            <Term(3)> Friend Shared __Term3 As CSharpModule.CParen
            Public Shared Function __Action(ty As IScopeExpression) As Expressions.SizeofExpression
                Return New Expressions.SizeofExpression(ty)
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Matches `delegate`, a signature term, then a top-level block, and CreateClosureExpression
    ''' combines the "sig" and "block" values into one closure node.
    ''' </summary>
    <Syntax()> _
    Public Class AnonymousDelegateExpression
        Public Shared __ReturnType As Expressions.ClosureExpression

        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As CSharpModule.DelegateKeyword
            <Term(1, "sig")> Friend Shared __Term1 As ICollection(Of lit0, lit1, CSharpModule.AnonymousMethodSignature)
            <Term(2, "block")> Friend Shared __Term2 As CSharpModule.TopLevelBlock
            Public Shared Function __Action(sig As TypeMembers.SignatureDeclaration, block As Statements.Block) As Expressions.ClosureExpression
                Return Expressions.CreateClosureExpression(sig, block)
            End Function
        End Class
    End Class

    ''' <summary>
    ''' The value of the parenthesized parameter list is already a SignatureDeclaration, so __Action
    ''' returns it unchanged and the parentheses add no node.
    ''' </summary>
    <Syntax()> _
    Public Class AnonymousMethodSignature
        Public Shared __ReturnType As TypeMembers.SignatureDeclaration

        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As CSharpModule.OParen
            <Term(1, "list")> Friend Shared __Term1 As ICollection(Of lit0, lit1, CSharpModule.FormalParameterList)
            <Term(2)> Friend Shared __Term2 As CSharpModule.CParen
            Public Shared Function __Action(list As TypeMembers.SignatureDeclaration) As TypeMembers.SignatureDeclaration
                Return list
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Matches `default(T)` and passes only the parsed type to CreateDefaultValueExpression.
    ''' </summary>
    <Syntax()> _
    Public Class DefaultValueExpression
        Public Shared __ReturnType As Expressions.DefaultValueExpression

        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As CSharpModule.DefaultKeyword
            <Term(1)> Friend Shared __Term1 As CSharpModule.OParen
            <Term(2, "t")> Friend Shared __Term2 As CSharpModule.Type
            <Term(3)> Friend Shared __Term3 As CSharpModule.CParen
            Public Shared Function __Action(t As IScopeExpression) As Expressions.DefaultValueExpression
                Return Expressions.CreateDefaultValueExpression(t)
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Matches a bare identifier. CStr converts the token reference to the name text before
    ''' CreateSimpleName, and the term also carries SimpleNameNotification.
    ''' </summary>
    <Syntax()> _
    Public Class SimpleName
        Public Shared __ReturnType As Expressions.SimpleName

        Public Class __Production0
            <Term(0, "id")> <SimpleNameNotification()> Friend Shared __Term0 As Identifier
            Public Shared Function __Action(id As ParseTokenReference) As Expressions.SimpleName
                Return Expressions.CreateSimpleName(CStr(id))
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Matches `container-&gt;id`. Its action makes the same CreateMemberAccess call, with the same
    ''' argument shapes, as the `.` form in MemberAccess, so both produce an
    ''' Expressions.MemberAccess built from a container and a name string.
    ''' </summary>
    <Syntax()> _
    Public Class PointerMemberAccess
        Public Shared __ReturnType As Expressions.MemberAccess

        Public Class __Production0
            <Term(0, "container")> Friend Shared __Term0 As CSharpModule.PrimaryNoGenericMethodExpression
            <Term(1)> <MemberAccessNotification()> Friend Shared __Term1 As CSharpModule.RightArrow
            <Term(2, "id")> Friend Shared __Term2 As Identifier
            Public Shared Function __Action(container As IExpression, id As ParseTokenReference) As Expressions.MemberAccess
                Return Expressions.CreateMemberAccess(container, CStr(id))
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Three left-hand sides can precede `.`: a general primary expression, a predefined type, or a
    ''' generic type. The two type-based alternatives pass an IScopeExpression as the container, so
    ''' `int.MaxValue` reaches CreateMemberAccess with a scope expression for the type rather than
    ''' an IExpression.
    ''' </summary>
    <Syntax()> _
    Public Class MemberAccess
        Public Shared __ReturnType As Expressions.MemberAccess

        Public Class __Production0
            <Term(0, "expr")> Friend Shared __Term0 As CSharpModule.PrimaryNoGenericMethodExpression
            <Term(1)> <MemberAccessNotification()> Friend Shared __Term1 As CSharpModule.Dot
            <Term(2, "id")> Friend Shared __Term2 As Identifier
            Public Shared Function __Action(expr As IExpression, id As ParseTokenReference) As Expressions.MemberAccess
                Return Expressions.CreateMemberAccess(expr, CStr(id))
            End Function
        End Class

        Public Class __Production1
            <Term(0, "t")> Friend Shared __Term0 As CSharpModule.PredefinedType
            <Term(1)> <MemberAccessNotification()> Friend Shared __Term1 As CSharpModule.Dot
            <Term(2, "id")> Friend Shared __Term2 As Identifier
            Public Shared Function __Action(t As IScopeExpression, id As ParseTokenReference) As Expressions.MemberAccess
                Return Expressions.CreateMemberAccess(t, CStr(id))
            End Function
        End Class

        Public Class __Production2
            <Term(0, "t")> Friend Shared __Term0 As CSharpModule.GenericType
            <Term(1)> <MemberAccessNotification()> Friend Shared __Term1 As CSharpModule.Dot
            <Term(2, "id")> Friend Shared __Term2 As Identifier
            Public Shared Function __Action(t As IScopeExpression, id As ParseTokenReference) As Expressions.MemberAccess
                Return Expressions.CreateMemberAccess(t, CStr(id))
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Attaches type arguments in angle brackets to either a simple name or a member access, such
    ''' as `F&lt;int&gt;` or `x.F&lt;int&gt;`. The two actions differ only in the static type of
    ''' "expr", and both return CreateGenericMethodExpression applied to it and the type argument
    ''' list.
    ''' </summary>
    <Syntax()> _
    Public Class GenericMethodExpression
        Public Shared __ReturnType As IExpression

        Public Class __Production0
            <Term(0, "expr")> Friend Shared __Term0 As CSharpModule.SimpleName
            <Term(1)> Friend Shared __Term1 As CSharpModule.OAngle
            <Term(2, "typeArgs")> Friend Shared __Term2 As CSharpModule.TypeArguments
            <Term(3)> Friend Shared __Term3 As CSharpModule.CAngle
            Public Shared Function __Action(expr As Expressions.SimpleName, typeArgs As List(Of IScopeExpression)) As IExpression
                Return Expressions.CreateGenericMethodExpression(expr, typeArgs)
            End Function
        End Class

        Public Class __Production1
            <Term(0, "expr")> Friend Shared __Term0 As CSharpModule.MemberAccess
            <Term(1)> Friend Shared __Term1 As CSharpModule.OAngle
            <Term(2, "typeArgs")> Friend Shared __Term2 As CSharpModule.TypeArguments
            <Term(3)> Friend Shared __Term3 As CSharpModule.CAngle
            Public Shared Function __Action(expr As Expressions.MemberAccess, typeArgs As List(Of IScopeExpression)) As IExpression
                Return Expressions.CreateGenericMethodExpression(expr, typeArgs)
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Returns the inner expression as it is, so `(a)` and `a` yield the same value and no node
    ''' records the parentheses. The rule is also marked with Nest.
    ''' </summary>
    <Syntax()> _
    <Nest()> _
    Public Class ParenthesizedExpression
        Public Shared __ReturnType As IExpression

        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As CSharpModule.OParen
            <Term(1, "expr")> Friend Shared __Term1 As CSharpModule.Expression
            <Term(2)> Friend Shared __Term2 As CSharpModule.CParen
            Public Shared Function __Action(expr As IExpression) As IExpression
                Return expr
            End Function
        End Class
    End Class

#End Region

#Region "Member Access"

    ''' <summary>
    ''' Treats an invocation as a primary expression followed by its arguments, passing the callee
    ''' and the List(Of IExpression) to CSharpExpressions.CreateInvocation.
    ''' </summary>
    <Syntax()> _
    Public Class InvocationExpression
        Public Shared __ReturnType As IExpression

        Public Class __Production0
            <Term(0, "expr")> Friend Shared __Term0 As CSharpModule.PrimaryExpression
            <Term(1, "args")> Friend Shared __Term1 As CSharpModule.InvocationArguments
            Public Shared Function __Action(expr As IExpression, args As List(Of IExpression)) As IExpression
                Return CSharpExpressions.CreateInvocation(expr, args)
            End Function
        End Class
    End Class

    <Nest()> <Syntax()> _
    Partial Public Class InvocationArguments
        ''' <summary>
        ''' This type must stay List(Of IExpression) to match the "args" parameter of
        ''' InvocationExpression's action; it is also the type ArgumentList yields.
        ''' </summary>
        Public Shared __ReturnType As List(Of IExpression)
    End Class

#End Region

End Class
End Namespace
