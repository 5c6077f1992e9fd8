' Declares C# grammar rules for events, indexers and operator declarations as nested classes of
' CSharpModule. Each class marked Syntax is one grammar symbol: its __ReturnType field gives the
' type of value it yields, and each __ProductionN class is one alternative whose Term fields list
' the symbols to match, in index order. A production's __Action receives the values of the named
' terms and builds the result through a TypeMembers factory. Values flow upward: operator tokens
' become PrimitiveOperator values, those feed MethodHeader declarators, and OperatorDeclaration
' turns a header and body into a MethodDeclaration. Event accessors likewise become a list that
' EventDeclaration consumes.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Authoring
Imports Microsoft.Modeling.Languages


Namespace Languages

  Partial Public Class CSharpModule

#Region "Class: EventDeclaration"
    ''' <summary>
    ''' Event member rule with two alternatives. Production0 is the field-like form, ending in a
    ''' semicolon with one or more variable declarators. Production1 is the accessor form, with a
    ''' member name and a braced pair of add/remove accessors.
    ''' </summary>
    <Syntax()>  _
    Public Class EventDeclaration
        ''' <summary>
        ''' Declares the value type that every production of this rule must return; the __Action
        ''' functions below all return TypeMembers.EventDeclaration.
        ''' </summary>
        Public Shared __ReturnType As TypeMembers.EventDeclaration

        ''' <summary>
        ''' Matches an optional attribute section, any modifiers, the event keyword, a type, the
        ''' declarators and a semicolon, in that order.
        ''' </summary>
        Public Class __Production0
            ''' <summary>
            ''' A Term with a name is passed to the __Action parameter of the same name. Unnamed
            ''' terms such as the keyword and the semicolon are matched but not passed on.
            ''' </summary>
            <Term(0, "attr")> Friend Shared __Term0 As ICollection(Of lit0, lit1, CSharpModule.Attributes)
            ''' <summary>
            ''' The upper bound is Unbounded, so any number of modifiers may appear; the action
            ''' receives them as a List of MemberModifierCode.
            ''' </summary>
            <Term(1, "mods")> Friend Shared __Term1 As ICollection(Of lit0, Unbounded, CSharpModule.MemberModifier)
            <Term(2)> Friend Shared __Term2 As CSharpModule.EventKeyword
            <Term(3, "etype")> Friend Shared __Term3 As CSharpModule.Type
            <Term(4, "decls")> Friend Shared __Term4 As CSharpModule.VariableDeclarators
            <Term(5)> Friend Shared __Term5 As CSharpModule.Semicolon

            ''' <summary>
            ''' Uses the CreateEventDeclaration overload that takes no member name. The names come
            ''' from the declarators list, and each declarator can carry its own name.
            ''' </summary>
            Public Shared Function __Action(ByVal attr As List(Of AttributeSection), ByVal mods As List(Of MemberModifierCode), ByVal etype As IScopeExpression, ByVal decls As List(Of TypeMembers.VariableDeclarator)) As TypeMembers.EventDeclaration
                Dim __result As TypeMembers.EventDeclaration = _
                    TypeMembers.CreateEventDeclaration(
                        attr,
                        mods,
                        etype,
                        decls)
                Return __result
            End Function

        End Class

        ''' <summary>
        ''' Accessor form, for example `event EventHandler Changed { add {...} remove {...} }`. A
        ''' single MemberName replaces the declarator list.
        ''' </summary>
        Public Class __Production1
            <Term(0, "attr")> Friend Shared __Term0 As ICollection(Of lit0, lit1, CSharpModule.Attributes)
            <Term(1, "mods")> Friend Shared __Term1 As ICollection(Of lit0, Unbounded, CSharpModule.MemberModifier)
            <Term(2)> Friend Shared __Term2 As CSharpModule.EventKeyword
            <Term(3, "etype")> Friend Shared __Term3 As CSharpModule.Type
            <Term(4, "name")> Friend Shared __Term4 As CSharpModule.MemberName
            ''' <summary>
            ''' The FormatScope Start and Finish attributes on the opening and closing braces mark
            ''' the accessor block as one formatting scope.
            ''' </summary>
            <Term(5)> <FormatScope(FormatScopeType.Start)> Friend Shared __Term5 As CSharpModule.OBrace
            <Term(6, "decls")> Friend Shared __Term6 As CSharpModule.EventAccessorDeclarations
            <Term(7)> <FormatScope(FormatScopeType.Finish)> Friend Shared __Term7 As CSharpModule.CBrace

            ''' <summary>
            ''' Same factory as Production0, but the overload also takes the name, and decls holds
            ''' accessor declarations rather than variable declarators.
            ''' </summary>
            Public Shared Function __Action(ByVal attr As List(Of AttributeSection), ByVal mods As List(Of MemberModifierCode), ByVal etype As IScopeExpression, ByVal name As TypeMembers.MemberName, ByVal decls As List(Of TypeMembers.EventAccessorDeclaration)) As TypeMembers.EventDeclaration
                Dim __result As TypeMembers.EventDeclaration = _
                    TypeMembers.CreateEventDeclaration(
                        attr,
                        mods,
                        etype,
                        name,
                        decls)
                Return __result
            End Function

        End Class

    End Class
#End Region

#Region "Class: EventAccessorDeclarations"
    ''' <summary>
    ''' Requires exactly one add accessor and one remove accessor, in either order. Each production
    ''' has exactly two terms of different kinds, so a lone accessor or two accessors of the same
    ''' kind fits neither production.
    ''' </summary>
    <Syntax()>  _
    Public Class EventAccessorDeclarations
        Public Shared __ReturnType As List(Of TypeMembers.EventAccessorDeclaration)

        ''' <summary>
        ''' Source order is add, then remove.
        ''' </summary>
        Public Class __Production0
            <Term(0, "adecl")> Friend Shared __Term0 As CSharpModule.AddAccessorDeclaration
            <Term(1, "rdecl")> Friend Shared __Term1 As CSharpModule.RemoveAccessorDeclaration

            ''' <summary>
            ''' Builds a two-element list with the add accessor first.
            ''' </summary>
            Public Shared Function __Action(ByVal adecl As TypeMembers.EventAccessorDeclaration, ByVal rdecl As TypeMembers.EventAccessorDeclaration) As List(Of TypeMembers.EventAccessorDeclaration)
                Dim __result As List(Of TypeMembers.EventAccessorDeclaration) = _
                    RuntimeUtilities.MakeList(Of TypeMembers.EventAccessorDeclaration)(
                        adecl,
                        rdecl)
                Return __result
            End Function

        End Class

        ''' <summary>
        ''' Source order is remove, then add.
        ''' </summary>
        Public Class __Production1
            <Term(0, "rdecl")> Friend Shared __Term0 As CSharpModule.RemoveAccessorDeclaration
            <Term(1, "adecl")> Friend Shared __Term1 As CSharpModule.AddAccessorDeclaration

            ''' <summary>
            ''' The arguments are passed as adecl, rdecl, the reverse of the parameter order. The
            ''' resulting list therefore always has the add accessor at index 0, whichever order the
            ''' source used.
            ''' </summary>
            Public Shared Function __Action(ByVal rdecl As TypeMembers.EventAccessorDeclaration, ByVal adecl As TypeMembers.EventAccessorDeclaration) As List(Of TypeMembers.EventAccessorDeclaration)
                Dim __result As List(Of TypeMembers.EventAccessorDeclaration) = _
                    RuntimeUtilities.MakeList(Of TypeMembers.EventAccessorDeclaration)(
                        adecl,
                        rdecl)
                Return __result
            End Function

        End Class

    End Class
#End Region

#Region "Class: AddAccessorDeclaration"
    ''' <summary>
    ''' Add accessor rule: optional attributes, the add keyword, then a block.
    ''' </summary>
    <Syntax()>  _
    Public Class AddAccessorDeclaration
        Public Shared __ReturnType As TypeMembers.EventAccessorDeclaration

        Public Class __Production0
            <Term(0, "attr")> Friend Shared __Term0 As ICollection(Of lit0, lit1, CSharpModule.Attributes)
            <Term(1)> Friend Shared __Term1 As CSharpModule.AddKeyword
            <Term(2, "block")> Friend Shared __Term2 As CSharpModule.TopLevelBlock

            ''' <summary>
            ''' Tags the accessor with EventAccessorType.AddAccessorDeclaration. The keyword term
            ''' itself is not passed, so this constant is the only record of the accessor's kind.
            ''' </summary>
            Public Shared Function __Action(ByVal attr As List(Of AttributeSection), ByVal block As Statements.Block) As TypeMembers.EventAccessorDeclaration
                Dim __result As TypeMembers.EventAccessorDeclaration = _
                    TypeMembers.CreateEventAccessorDeclaration(
                        EventAccessorType.AddAccessorDeclaration,
                        attr,
                        block)
                Return __result
            End Function

        End Class

    End Class
#End Region

#Region "Class: RemoveAccessorDeclaration"
    ''' <summary>
    ''' Mirror of AddAccessorDeclaration. Only the keyword term and the EventAccessorType constant
    ''' differ.
    ''' </summary>
    <Syntax()>  _
    Public Class RemoveAccessorDeclaration
        Public Shared __ReturnType As TypeMembers.EventAccessorDeclaration

        Public Class __Production0
            <Term(0, "attr")> Friend Shared __Term0 As ICollection(Of lit0, lit1, CSharpModule.Attributes)
            <Term(1)> Friend Shared __Term1 As CSharpModule.RemoveKeyword
            <Term(2, "block")> Friend Shared __Term2 As CSharpModule.TopLevelBlock

            ''' <summary>
            ''' Tags the accessor as a remove accessor, so later code can tell the two entries of an
            ''' EventAccessorDeclarations list apart.
            ''' </summary>
            Public Shared Function __Action(ByVal attr As List(Of AttributeSection), ByVal block As Statements.Block) As TypeMembers.EventAccessorDeclaration
                Dim __result As TypeMembers.EventAccessorDeclaration = _
                    TypeMembers.CreateEventAccessorDeclaration(
                        EventAccessorType.RemoveAccessorDeclaration,
                        attr,
                        block)
                Return __result
            End Function

        End Class

    End Class
#End Region

#Region "Class: IndexerDeclaration"
    ''' <summary>
    ''' Indexer member rule: optional attributes and modifiers, the indexer declarator, then braced
    ''' accessor declarations marked as one formatting scope.
    ''' </summary>
    <Syntax()>  _
    Public Class IndexerDeclaration
        Public Shared __ReturnType As TypeMembers.IndexerDeclaration

        Public Class __Production0
            <Term(0, "attr")> Friend Shared __Term0 As ICollection(Of lit0, lit1, CSharpModule.Attributes)
            <Term(1, "mods")> Friend Shared __Term1 As ICollection(Of lit0, Unbounded, CSharpModule.MemberModifier)
            ''' <summary>
            ''' The declarator carries the element type, an optional prefix and the parameter list;
            ''' this rule adds only attributes, modifiers and accessors.
            ''' </summary>
            <Term(2, "idecl")> Friend Shared __Term2 As CSharpModule.IndexerDeclarator
            <Term(3)> <FormatScope(FormatScopeType.Start)> Friend Shared __Term3 As CSharpModule.OBrace
            <Term(4, "adecls")> Friend Shared __Term4 As CSharpModule.AccessorDeclarations
            <Term(5)> <FormatScope(FormatScopeType.Finish)> Friend Shared __Term5 As CSharpModule.CBrace

            ''' <summary>
            ''' Passes the four parsed parts unchanged to CreateIndexerDeclaration.
            ''' </summary>
            Public Shared Function __Action(ByVal attr As List(Of AttributeSection), ByVal mods As List(Of MemberModifierCode), ByVal idecl As TypeMembers.IndexerDeclarator, ByVal adecls As List(Of TypeMembers.AccessorDeclaration)) As TypeMembers.IndexerDeclaration
                Dim __result As TypeMembers.IndexerDeclaration = _
                    TypeMembers.CreateIndexerDeclaration(
                        attr,
                        mods,
                        idecl,
                        adecls)
                Return __result
            End Function

        End Class

    End Class
#End Region

#Region "Class: IndexerDeclarator"
    ''' <summary>
    ''' Indexer header rule: a type followed by `this[...]`, with an optional prefix before `this`.
    ''' </summary>
    <Syntax()>  _
    Public Class IndexerDeclarator
        Public Shared __ReturnType As TypeMembers.IndexerDeclarator

        ''' <summary>
        ''' Plain form, such as `int this[int i]`.
        ''' </summary>
        Public Class __Production0
            <Term(0, "itype")> Friend Shared __Term0 As CSharpModule.Type
            <Term(1)> Friend Shared __Term1 As CSharpModule.ThisKeyword
            <Term(2)> Friend Shared __Term2 As CSharpModule.OSquare
            <Term(3, "fparams")> Friend Shared __Term3 As CSharpModule.FormalParameterList
            <Term(4)> Friend Shared __Term4 As CSharpModule.CSquare

            Public Shared Function __Action(ByVal itype As IScopeExpression, ByVal fparams As TypeMembers.SignatureDeclaration) As TypeMembers.IndexerDeclarator
                Dim __result As TypeMembers.IndexerDeclarator = _
                    TypeMembers.CreateIndexerDeclarator(
                        itype,
                        fparams)
                Return __result
            End Function

        End Class

        ''' <summary>
        ''' Prefixed form, such as `int IList.this[int i]`: a ScopeType and a dot come before the
        ''' this keyword.
        ''' </summary>
        Public Class __Production1
            <Term(0, "itype")> Friend Shared __Term0 As CSharpModule.Type
            ''' <summary>
            ''' The prefix is parsed by ScopeType, not Type, and is handed to the factory as a
            ''' separate IScopeExpression from the indexer type.
            ''' </summary>
            <Term(1, "prefix")> Friend Shared __Term1 As CSharpModule.ScopeType
            <Term(2)> Friend Shared __Term2 As CSharpModule.Dot
            <Term(3)> Friend Shared __Term3 As CSharpModule.ThisKeyword
            <Term(4)> Friend Shared __Term4 As CSharpModule.OSquare
            <Term(5, "fparams")> Friend Shared __Term5 As CSharpModule.FormalParameterList
            <Term(6)> Friend Shared __Term6 As CSharpModule.CSquare

            ''' <summary>
            ''' Uses the three-argument CreateIndexerDeclarator overload. Production0 calls the
            ''' two-argument overload, which has no prefix.
            ''' </summary>
            Public Shared Function __Action(ByVal itype As IScopeExpression, ByVal prefix As IScopeExpression, ByVal fparams As TypeMembers.SignatureDeclaration) As TypeMembers.IndexerDeclarator
                Dim __result As TypeMembers.IndexerDeclarator = _
                    TypeMembers.CreateIndexerDeclarator(
                        itype,
                        prefix,
                        fparams)
                Return __result
            End Function

        End Class

    End Class
#End Region

#Region "Class: OperatorDeclaration"
    ''' <summary>
    ''' Operator member rule. It yields a TypeMembers.MethodDeclaration rather than a dedicated
    ''' operator type, so operators are represented as methods.
    ''' </summary>
    <Syntax()>  _
    Public Class OperatorDeclaration
        Public Shared __ReturnType As TypeMembers.MethodDeclaration

        Public Class __Production0
            <Term(0, "attr")> Friend Shared __Term0 As ICollection(Of lit0, lit1, CSharpModule.Attributes)
            <Term(1, "mods")> Friend Shared __Term1 As ICollection(Of lit0, Unbounded, CSharpModule.MemberModifier)
            <Term(2, "decl")> Friend Shared __Term2 As CSharpModule.OperatorDeclarator
            <Term(3, "body")> Friend Shared __Term3 As CSharpModule.OperatorBody

            ''' <summary>
            ''' decl is the MethodHeader produced by OperatorDeclarator, whichever of the binary,
            ''' conversion or unary forms matched. DefineOperator combines it with the attributes,
            ''' modifiers and body.
            ''' </summary>
            Public Shared Function __Action(ByVal attr As List(Of AttributeSection), ByVal mods As List(Of MemberModifierCode), ByVal decl As TypeMembers.MethodHeader, ByVal body As Statements.Block) As TypeMembers.MethodDeclaration
                Dim __result As TypeMembers.MethodDeclaration = _
                    TypeMembers.MethodDeclaration.DefineOperator(
                        attr,
                        mods,
                        decl,
                        body)
                Return __result
            End Function

        End Class

    End Class
#End Region

#Region "Class: ConversionOperatorDeclarator"
    ''' <summary>
    ''' Conversion operator header. Its two productions share an identical term layout and differ
    ''' only in the leading keyword and the PrimitiveOperator constant passed to the factory.
    ''' </summary>
    <Syntax()>  _
    Public Class ConversionOperatorDeclarator
        Public Shared __ReturnType As TypeMembers.MethodHeader

        ''' <summary>
        ''' Implicit form, such as `implicit operator int(Foo f)`. ctype is the type converted to,
        ''' ptype is the parameter type, and id is the parameter name.
        ''' </summary>
        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As CSharpModule.ImplicitKeyword
            <Term(1)> Friend Shared __Term1 As CSharpModule.OperatorKeyword
            <Term(2, "ctype")> Friend Shared __Term2 As CSharpModule.Type
            <Term(3)> Friend Shared __Term3 As CSharpModule.OParen
            <Term(4, "ptype")> Friend Shared __Term4 As CSharpModule.Type
            <Term(5, "id")> Friend Shared __Term5 As Identifier
            <Term(6)> Friend Shared __Term6 As CSharpModule.CParen

            ''' <summary>
            ''' ctype is written in brackets because CType is a Visual Basic keyword. The keyword
            ''' term is not passed, so PrimitiveOperator.Implicit is what records the conversion
            ''' kind.
            ''' </summary>
            Public Shared Function __Action(ByVal [ctype] As IScopeExpression, ByVal ptype As IScopeExpression, ByVal id As ParseTokenReference) As TypeMembers.MethodHeader
                Dim __result As TypeMembers.MethodHeader = _
                    TypeMembers.MethodHeader.ConversionOperatorDeclarator(
                        PrimitiveOperator.Implicit,
                        [ctype],
                        ptype,
                        id)
                Return __result
            End Function

        End Class

        ''' <summary>
        ''' Explicit form: the same layout as Production0, with the explicit keyword in place of
        ''' implicit.
        ''' </summary>
        Public Class __Production1
            <Term(0)> Friend Shared __Term0 As CSharpModule.ExplicitKeyword
            <Term(1)> Friend Shared __Term1 As CSharpModule.OperatorKeyword
            <Term(2, "ctype")> Friend Shared __Term2 As CSharpModule.Type
            <Term(3)> Friend Shared __Term3 As CSharpModule.OParen
            <Term(4, "ptype")> Friend Shared __Term4 As CSharpModule.Type
            <Term(5, "id")> Friend Shared __Term5 As Identifier
            <Term(6)> Friend Shared __Term6 As CSharpModule.CParen

            ''' <summary>
            ''' Identical to the implicit action except for PrimitiveOperator.Explicit.
            ''' </summary>
            Public Shared Function __Action(ByVal [ctype] As IScopeExpression, ByVal ptype As IScopeExpression, ByVal id As ParseTokenReference) As TypeMembers.MethodHeader
                Dim __result As TypeMembers.MethodHeader = _
                    TypeMembers.MethodHeader.ConversionOperatorDeclarator(
                        PrimitiveOperator.Explicit,
                        [ctype],
                        ptype,
                        id)
                Return __result
            End Function

        End Class

    End Class
#End Region

#Region "Class: OperatorBody"
    ''' <summary>
    ''' Operator body rule. Its single alternative wraps TopLevelBlock, which yields a
    ''' Statements.Block and so matches this rule's __ReturnType.
    ''' </summary>
    <Syntax()>  _
    Public Class OperatorBody
        Public Shared __ReturnType As Statements.Block

        ''' <summary>
        ''' No __Action is declared for this production; its only term is the unnamed TopLevelBlock.
        ''' </summary>
        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As CSharpModule.TopLevelBlock

        End Class

    End Class
#End Region

#Region "Class: OperatorDeclarator"
    ''' <summary>
    ''' Choice among the three operator header forms. Each alternative is a single unnamed term
    ''' whose rule also yields TypeMembers.MethodHeader, so all three fit this rule's return type.
    ''' None of them declares an __Action.
    ''' </summary>
    <Syntax()>  _
    Public Class OperatorDeclarator
        Public Shared __ReturnType As TypeMembers.MethodHeader

        ''' <summary>
        ''' Binary, such as `Foo operator +(Foo a, Foo b)`.
        ''' </summary>
        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As CSharpModule.BinaryOperatorDeclarator

        End Class

        Public Class __Production1
            <Term(0)> Friend Shared __Term0 As CSharpModule.ConversionOperatorDeclarator

        End Class

        Public Class __Production2
            <Term(0)> Friend Shared __Term0 As CSharpModule.UnaryOperatorDeclarator

        End Class

    End Class
#End Region

#Region "Class: UnaryOperatorDeclarator"
    ''' <summary>
    ''' Unary operator header: return type, the operator keyword, one overloadable unary operator,
    ''' then a single parenthesized parameter.
    ''' </summary>
    <Syntax()>  _
    Public Class UnaryOperatorDeclarator
        Public Shared __ReturnType As TypeMembers.MethodHeader

        Public Class __Production0
            <Term(0, "rtype")> Friend Shared __Term0 As CSharpModule.Type
            <Term(1)> Friend Shared __Term1 As CSharpModule.OperatorKeyword
            <Term(2, "op")> Friend Shared __Term2 As CSharpModule.OverloadableUnaryOperator
            <Term(3)> Friend Shared __Term3 As CSharpModule.OParen
            <Term(4, "ptype")> Friend Shared __Term4 As CSharpModule.Type
            <Term(5, "id")> Friend Shared __Term5 As Identifier
            <Term(6)> Friend Shared __Term6 As CSharpModule.CParen

            ''' <summary>
            ''' The factory takes op first, then rtype, even though rtype comes first in the source.
            ''' Keep this argument order if terms are renamed or reordered.
            ''' </summary>
            Public Shared Function __Action(ByVal rtype As IScopeExpression, ByVal op As PrimitiveOperator, ByVal ptype As IScopeExpression, ByVal id As ParseTokenReference) As TypeMembers.MethodHeader
                Dim __result As TypeMembers.MethodHeader = _
                    TypeMembers.MethodHeader.UnaryOperatorDeclarator(
                        op,
                        rtype,
                        ptype,
                        id)
                Return __result
            End Function

        End Class

    End Class
#End Region

#Region "Class: OverloadableUnaryOperator"
    ''' <summary>
    ''' Maps each overloadable unary operator token to a PrimitiveOperator. Plus and Minus also
    ''' appear in OverloadableBinaryOperator. Which meaning applies depends on the declarator that
    ''' uses the rule: the unary one takes one parameter, the binary one two parameters separated by
    ''' a comma.
    ''' </summary>
    <Syntax()>  _
    Public Class OverloadableUnaryOperator
        Public Shared __ReturnType As PrimitiveOperator

        ''' <summary>
        ''' Each production matches a single token. Its parameterless action returns a fixed
        ''' constant, because the token carries no value to pass on.
        ''' </summary>
        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As CSharpModule.Plus

            Public Shared Function __Action() As PrimitiveOperator
                Dim __result As PrimitiveOperator = _
                    PrimitiveOperator.Plus
                Return __result
            End Function

        End Class

        Public Class __Production1
            <Term(0)> Friend Shared __Term0 As CSharpModule.Minus

            Public Shared Function __Action() As PrimitiveOperator
                Dim __result As PrimitiveOperator = _
                    PrimitiveOperator.Minus
                Return __result
            End Function

        End Class

        ''' <summary>
        ''' `!` maps to LogicNot, which is distinct from the BitNot produced by `~` below.
        ''' </summary>
        Public Class __Production2
            <Term(0)> Friend Shared __Term0 As CSharpModule.Exclamation

            Public Shared Function __Action() As PrimitiveOperator
                Dim __result As PrimitiveOperator = _
                    PrimitiveOperator.LogicNot
                Return __result
            End Function

        End Class

        ''' <summary>
        ''' `~` maps to BitNot.
        ''' </summary>
        Public Class __Production3
            <Term(0)> Friend Shared __Term0 As CSharpModule.Tilde

            Public Shared Function __Action() As PrimitiveOperator
                Dim __result As PrimitiveOperator = _
                    PrimitiveOperator.BitNot
                Return __result
            End Function

        End Class

        ''' <summary>
        ''' Increment and decrement come from the Incr and Decr tokens. They appear only in the
        ''' unary list, not the binary one.
        ''' </summary>
        Public Class __Production4
            <Term(0)> Friend Shared __Term0 As CSharpModule.Incr

            Public Shared Function __Action() As PrimitiveOperator
                Dim __result As PrimitiveOperator = _
                    PrimitiveOperator.Increment
                Return __result
            End Function

        End Class

        Public Class __Production5
            <Term(0)> Friend Shared __Term0 As CSharpModule.Decr

            Public Shared Function __Action() As PrimitiveOperator
                Dim __result As PrimitiveOperator = _
                    PrimitiveOperator.Decrement
                Return __result
            End Function

        End Class

    End Class
#End Region

#Region "Class: BinaryOperatorDeclarator"
    ''' <summary>
    ''' Binary operator header: return type, the operator keyword, an overloadable binary operator,
    ''' then two typed, named parameters separated by a comma.
    ''' </summary>
    <Syntax()>  _
    Public Class BinaryOperatorDeclarator
        Public Shared __ReturnType As TypeMembers.MethodHeader

        Public Class __Production0
            <Term(0, "rtype")> Friend Shared __Term0 As CSharpModule.Type
            <Term(1)> Friend Shared __Term1 As CSharpModule.OperatorKeyword
            <Term(2, "op")> Friend Shared __Term2 As CSharpModule.OverloadableBinaryOperator
            <Term(3)> Friend Shared __Term3 As CSharpModule.OParen
            <Term(4, "leftType")> Friend Shared __Term4 As CSharpModule.Type
            <Term(5, "lid")> Friend Shared __Term5 As Identifier
            <Term(6)> Friend Shared __Term6 As CSharpModule.Comma
            <Term(7, "rightType")> Friend Shared __Term7 As CSharpModule.Type
            <Term(8, "rid")> Friend Shared __Term8 As Identifier
            <Term(9)> Friend Shared __Term9 As CSharpModule.CParen

            ''' <summary>
            ''' Like the unary action, this passes op before rtype. The left operand's type and name
            ''' come before the right operand's, so swapping those arguments would swap the operands
            ''' in the MethodHeader.
            ''' </summary>
            Public Shared Function __Action(ByVal rtype As IScopeExpression, ByVal op As PrimitiveOperator, ByVal leftType As IScopeExpression, ByVal lid As ParseTokenReference, ByVal rightType As IScopeExpression, ByVal rid As ParseTokenReference) As TypeMembers.MethodHeader
                Dim __result As TypeMembers.MethodHeader = _
                    TypeMembers.MethodHeader.BinaryOperatorDeclarator(
                        op,
                        rtype,
                        leftType,
                        lid,
                        rightType,
                        rid)
                Return __result
            End Function

        End Class

    End Class
#End Region

#Region "Class: OverloadableBinaryOperator"
    <Syntax()>  _
    Partial Public Class OverloadableBinaryOperator
        ''' <summary>
        ''' Every production of this rule returns a PrimitiveOperator constant chosen by the matched
        ''' token.
        ''' </summary>
        Public Shared __ReturnType As PrimitiveOperator

        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As CSharpModule.Plus

            Public Shared Function __Action() As PrimitiveOperator
                Dim __result As PrimitiveOperator = _
                    PrimitiveOperator.Plus
                Return __result
            End Function

        End Class

        ''' <summary>
        ''' Minus, like Plus above, duplicates a unary mapping. Both rules return the same
        ''' PrimitiveOperator values.
        ''' </summary>
        Public Class __Production1
            <Term(0)> Friend Shared __Term0 As CSharpModule.Minus

            Public Shared Function __Action() As PrimitiveOperator
                Dim __result As PrimitiveOperator = _
                    PrimitiveOperator.Minus
                Return __result
            End Function

        End Class

        ''' <summary>
        ''' Multiply, Divide and Mod come from the Asterisk, FwdSlash and Percent tokens.
        ''' </summary>
        Public Class __Production2
            <Term(0)> Friend Shared __Term0 As CSharpModule.Asterisk

            Public Shared Function __Action() As PrimitiveOperator
                Dim __result As PrimitiveOperator = _
                    PrimitiveOperator.Multiply
                Return __result
            End Function

        End Class

        Public Class __Production3
            <Term(0)> Friend Shared __Term0 As CSharpModule.FwdSlash

            Public Shared Function __Action() As PrimitiveOperator
                Dim __result As PrimitiveOperator = _
                    PrimitiveOperator.Divide
                Return __result
            End Function

        End Class

        Public Class __Production4
            <Term(0)> Friend Shared __Term0 As CSharpModule.Percent

            Public Shared Function __Action() As PrimitiveOperator
                Dim __result As PrimitiveOperator = _
                    PrimitiveOperator.Mod
                Return __result
            End Function

        End Class

        ''' <summary>
        ''' `&amp;`, `|` and `^` map to the bitwise constants BitAnd, BitOr and BitXor.
        ''' </summary>
        Public Class __Production5
            <Term(0)> Friend Shared __Term0 As CSharpModule.Ampersand

            Public Shared Function __Action() As PrimitiveOperator
                Dim __result As PrimitiveOperator = _
                    PrimitiveOperator.BitAnd
                Return __result
            End Function

        End Class

        Public Class __Production6
            <Term(0)> Friend Shared __Term0 As CSharpModule.Stick

            Public Shared Function __Action() As PrimitiveOperator
                Dim __result As PrimitiveOperator = _
                    PrimitiveOperator.BitOr
                Return __result
            End Function

        End Class

        Public Class __Production7
            <Term(0)> Friend Shared __Term0 As CSharpModule.Caret

            Public Shared Function __Action() As PrimitiveOperator
                Dim __result As PrimitiveOperator = _
                    PrimitiveOperator.BitXor
                Return __result
            End Function

        End Class

        ''' <summary>
        ''' Left shift is matched as a single DoubleOAngle token.
        ''' </summary>
        Public Class __Production8
            <Term(0)> Friend Shared __Term0 As CSharpModule.DoubleOAngle

            Public Shared Function __Action() As PrimitiveOperator
                Dim __result As PrimitiveOperator = _
                    PrimitiveOperator.LeftShift
                Return __result
            End Function

        End Class

        ''' <summary>
        ''' Right shift has no single token. It is matched as two consecutive CAngle terms, and both
        ''' must be present for RightShift to be produced.
        ''' </summary>
        Public Class __Production9
            <Term(0)> Friend Shared __Term0 As CSharpModule.CAngle
            <Term(1)> Friend Shared __Term1 As CSharpModule.CAngle

            Public Shared Function __Action() As PrimitiveOperator
                Dim __result As PrimitiveOperator = _
                    PrimitiveOperator.RightShift
                Return __result
            End Function

        End Class

        Partial Public Class __Production10
            ''' <summary>
            ''' This partial production's only term here is an OAngle, and no __Action is declared
            ''' for it.
            ''' </summary>
            <Term(0)> Friend Shared __Term0 As CSharpModule.OAngle

        End Class

    End Class
#End Region
  End Class

End Namespace
