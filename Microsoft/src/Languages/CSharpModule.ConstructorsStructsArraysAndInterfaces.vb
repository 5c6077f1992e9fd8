' Grammar productions for C# comparison operators, constructors, structs, array types and
' initializers, and interfaces, written as nested classes that a parser generator reads through
' attributes. Each nonterminal class carries a Syntax attribute and a shared __ReturnType field
' whose type is the value that nonterminal yields, and each nested __ProductionN class is one
' alternative. Its Term fields list the symbols of that alternative in index order. Only terms
' given a name in the Term attribute reach the __Action function, as parameters in that same
' order. Actions build tree nodes through the Types, TypeMembers and Expressions factories, so
' results built lower down, such as a RankSpecifier list or a ConstructorBody block, flow upward
' as arguments to the enclosing production's action.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Authoring
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages

    Partial Public Class CSharpModule

#Region "OverloadableBinaryOperator"

#Region "Productions"

#Region "1.9.3.3 Binary operators"

#Region "overloadable-binary-operator"

        Partial Public Class OverloadableBinaryOperator

            Partial Public Class __Production10
                ''' <summary>
                ''' Yields LessThan as a constant with no inputs, because the matched token alone
                ''' decides the result. Productions 10 to 15 together cover the six comparison
                ''' operators a type may overload.
                ''' </summary>
                Public Shared Function __Action() As PrimitiveOperator
                    Return PrimitiveOperator.LessThan
                End Function
            End Class

            Public Class __Production11
                ''' <summary>
                ''' The single term has no name, so __Action takes no parameters and the LTEQ token
                ''' alone selects LessThanOrEquals.
                ''' </summary>
                <Term(0)> Friend Shared __Term0 As CSharpModule.LTEQ

                Public Shared Function __Action() As PrimitiveOperator
                    Return PrimitiveOperator.LessThanOrEquals
                End Function
            End Class

            Public Class __Production12
                ''' <summary>
                ''' Matching CAngle yields GreaterThan, while GTEQ in production 13 yields
                ''' GreaterThanOrEquals.
                ''' </summary>
                <Term(0)> Friend Shared __Term0 As CSharpModule.CAngle

                Public Shared Function __Action() As PrimitiveOperator
                    Return PrimitiveOperator.GreaterThan
                End Function
            End Class

            Public Class __Production13
                <Term(0)> Friend Shared __Term0 As CSharpModule.GTEQ

                Public Shared Function __Action() As PrimitiveOperator
                    Return PrimitiveOperator.GreaterThanOrEquals
                End Function
            End Class

            Public Class __Production14
                <Term(0)> Friend Shared __Term0 As CSharpModule.EQ

                ''' <summary>
                ''' EQ and NEQ map to Equals and NotEquals. Like the other comparison actions, these
                ''' return a fixed enum member and carry no token or position data.
                ''' </summary>
                Public Shared Function __Action() As PrimitiveOperator
                    Return PrimitiveOperator.Equals
                End Function
            End Class

            Public Class __Production15
                <Term(0)> Friend Shared __Term0 As CSharpModule.NEQ

                Public Shared Function __Action() As PrimitiveOperator
                    Return PrimitiveOperator.NotEquals
                End Function
            End Class

        End Class

#End Region

#End Region

#End Region

#End Region

#Region "ConstructorDeclaration"

#Region "Productions"

#Region "1.12.5 Constructors"

#Region "constructor-declaration"

        ''' <summary>
        ''' Assembles a whole constructor from an optional attribute block, any number of modifiers,
        ''' the declarator holding name, parameters and initializer, and then the body.
        ''' </summary>
        <Syntax> _
        Public Class ConstructorDeclaration
            ''' <summary>
            ''' The declared type of __ReturnType is what matters: it names the node this
            ''' nonterminal yields and matches what the action below returns. The field is not
            ''' assigned anywhere in this code.
            ''' </summary>
            Public Shared __ReturnType As TypeMembers.ConstructorDeclaration

            Public Class __Production0
                ''' <summary>
                ''' The lit0-to-lit1 bounds make the attribute section optional, and
                ''' lit0-to-Unbounded on mods allows zero or more modifiers. Both arrive at the
                ''' action as lists.
                ''' </summary>
                <Term(0, "attr")> Friend Shared __Term0 As ICollection(Of lit0, lit1, CSharpModule.Attributes)
                <Term(1, "mods")> Friend Shared __Term1 As ICollection(Of lit0, Unbounded, CSharpModule.MemberModifier)
                <Term(2, "decl")> Friend Shared __Term2 As CSharpModule.ConstructorDeclarator
                ''' <summary>
                ''' For a semicolon body, ConstructorBody yields Nothing, so body may be Nothing
                ''' here; it is handed to CreateConstructorDeclaration as is.
                ''' </summary>
                <Term(3, "body")> Friend Shared __Term3 As CSharpModule.ConstructorBody

                Public Shared Function __Action(attr As List(Of AttributeSection), mods As List(Of MemberModifierCode), decl As TypeMembers.ConstructorDeclarator, body As Statements.Block) As TypeMembers.ConstructorDeclaration
                    Return TypeMembers.CreateConstructorDeclaration(attr, mods, decl, body)
                End Function
            End Class

        End Class

#End Region

#End Region

#End Region

#End Region

#Region "ConstructorDeclarator"

#Region "Productions"

#Region "1.12.5 Constructors"

#Region "constructor-declarator"

        <Syntax> _
        Public Class ConstructorDeclarator
            Public Shared __ReturnType As TypeMembers.ConstructorDeclarator

            Public Class __Production0
                <Term(0, "id")> Friend Shared __Term0 As Identifier
                <Term(1)> Friend Shared __Term1 As CSharpModule.OParen
                ''' <summary>
                ''' Both the parameter list and the initializer are optional. For example, "Point()
                ''' : this(0, 0)" fills id, matches no FormalParameterList, and passes the
                ''' ConstructorInitializer node as init.
                ''' </summary>
                <Term(2, "fparams")> Friend Shared __Term2 As ICollection(Of lit0, lit1, CSharpModule.FormalParameterList)
                <Term(3)> Friend Shared __Term3 As CSharpModule.CParen
                <Term(4, "init")> Friend Shared __Term4 As ICollection(Of lit0, lit1, CSharpModule.ConstructorInitializer)

                ''' <summary>
                ''' The OParen and CParen terms have no name, so only id, fparams and init are
                ''' passed on to CreateConstructorDeclarator.
                ''' </summary>
                Public Shared Function __Action(id As ParseTokenReference, fparams As TypeMembers.SignatureDeclaration, init As TypeMembers.ConstructorInitializer) As TypeMembers.ConstructorDeclarator
                    Return TypeMembers.CreateConstructorDeclarator(id, fparams, init)
                End Function
            End Class

        End Class

#End Region

#End Region

#End Region

#End Region

#Region "ConstructorInitializer"

#Region "Productions"

#Region "1.12.5 Constructors"

#Region "constructor-initializer"

        <Syntax> _
        Public Class ConstructorInitializer
            Public Shared __ReturnType As TypeMembers.ConstructorInitializer

            ''' <summary>
            ''' Both alternatives share the shape ": keyword ( args )" and differ only in the
            ''' keyword. Because the keyword term has no name, the action records which alternative
            ''' matched as the literal "base" or "this". For example, ": base(x, y)" calls
            ''' CreateConstructorInitializer("base", [x, y]).
            ''' </summary>
            Public Class __Production0
                <Term(0)> Friend Shared __Term0 As CSharpModule.Colon
                <Term(1)> Friend Shared __Term1 As CSharpModule.BaseKeyword
                <Term(2)> Friend Shared __Term2 As CSharpModule.OParen
                ''' <summary>
                ''' The argument list is optional, so ": base()" is accepted. The colon, keyword and
                ''' parentheses are consumed but never reach the action.
                ''' </summary>
                <Term(3, "args")> Friend Shared __Term3 As ICollection(Of lit0, lit1, CSharpModule.ArgumentList)
                <Term(4)> Friend Shared __Term4 As CSharpModule.CParen

                Public Shared Function __Action(args As List(Of IExpression)) As TypeMembers.ConstructorInitializer
                    Return TypeMembers.CreateConstructorInitializer("base", args)
                End Function
            End Class

            Public Class __Production1
                <Term(0)> Friend Shared __Term0 As CSharpModule.Colon
                <Term(1)> Friend Shared __Term1 As CSharpModule.ThisKeyword
                <Term(2)> Friend Shared __Term2 As CSharpModule.OParen
                <Term(3, "args")> Friend Shared __Term3 As ICollection(Of lit0, lit1, CSharpModule.ArgumentList)
                <Term(4)> Friend Shared __Term4 As CSharpModule.CParen

                Public Shared Function __Action(args As List(Of IExpression)) As TypeMembers.ConstructorInitializer
                    ' Same as Production0, but it passes "this" so the node targets another
                    ' constructor of the same type instead of the base type.
                    Return TypeMembers.CreateConstructorInitializer("this", args)
                End Function
            End Class

        End Class

#End Region

#End Region

#End Region

#End Region

#Region "ConstructorBody"

#Region "Productions"

#Region "1.12.5 Constructors"

#Region "constructor-body"

        <Syntax> _
        Public Class ConstructorBody
            Public Shared __ReturnType As Statements.Block

            ''' <summary>
            ''' A full block body declares no action. The TopLevelBlock term is the whole
            ''' alternative.
            ''' </summary>
            Public Class __Production0
                <Term(0)> Friend Shared __Term0 As CSharpModule.TopLevelBlock
            End Class

            Public Class __Production1
                <Term(0)> Friend Shared __Term0 As CSharpModule.Semicolon

                ''' <summary>
                ''' A lone semicolon means the constructor has no body, and this is signalled by
                ''' Nothing rather than an empty Block. Code using the result must therefore tell
                ''' "Point();" apart from "Point() { }" by a null check.
                ''' </summary>
                Public Shared Function __Action() As Statements.Block
                    Return Nothing
                End Function
            End Class

        End Class

#End Region

#End Region

#End Region

#End Region

#Region "StructDeclaration"

#Region "Productions"

#Region "1.14.1 Struct declarations"

#Region "struct-declaration"

        <Syntax> _
        Public Class StructDeclaration
            Public Shared __ReturnType As Types.StructDeclaration

            Public Class __Production0
                <Term(0, "attr")> Friend Shared __Term0 As ICollection(Of lit0, lit1, CSharpModule.Attributes)
                <Term(1, "mods")> Friend Shared __Term1 As ICollection(Of lit0, Unbounded, CSharpModule.MemberModifier)
                ''' <summary>
                ''' The optional partial keyword is reduced by the action to part.HasValue. So
                ''' "partial struct S {}" passes True and "struct S {}" passes False to the
                ''' StructDeclaration constructor.
                ''' </summary>
                <Term(2, "part")> Friend Shared __Term2 As ICollection(Of lit0, lit1, CSharpModule.[Partial])
                <Term(3)> Friend Shared __Term3 As CSharpModule.StructKeyword
                <Term(4, "id")> Friend Shared __Term4 As Identifier
                <Term(5, "tparams")> Friend Shared __Term5 As ICollection(Of lit0, lit1, CSharpModule.TypeParameterList)
                <Term(6, "ifaces")> Friend Shared __Term6 As ICollection(Of lit0, lit1, CSharpModule.StructInterfaces)
                <Term(7, "tcons")> Friend Shared __Term7 As ICollection(Of lit0, lit1, CSharpModule.TypeParameterConstraintsClauses)
                <Term(8, "body")> Friend Shared __Term8 As CSharpModule.StructBody
                ''' <summary>
                ''' The trailing semicolon is optional and has no name, so "struct S {};" and
                ''' "struct S {}" build the same node.
                ''' </summary>
                <Term(9)> Friend Shared __Term9 As ICollection(Of lit0, lit1, CSharpModule.Semicolon)

                Public Shared Function __Action(attr As List(Of AttributeSection), mods As List(Of MemberModifierCode), part As Nullable(Of ParseTokenReference), id As ParseTokenReference, tparams As List(Of Types.TypeParameter), ifaces As List(Of IScopeExpression), tcons As List(Of Types.TypeParameterConstraint), body As List(Of IMemberDeclaration)) As Types.StructDeclaration
                    ' Arguments go to the constructor in term order, with two exceptions: part
                    ' becomes a Boolean, and the unnamed struct keyword and semicolon are left
                    ' out.
                    Return New Types.StructDeclaration(attr, mods, part.HasValue, id, tparams, ifaces, tcons, body)
                End Function
            End Class

        End Class

#End Region

#Region "struct-interfaces"

        <Syntax> _
        Public Class StructInterfaces
            Public Shared __ReturnType As List(Of IScopeExpression)

            Public Class __Production0
                <Term(0)> Friend Shared __Term0 As CSharpModule.Colon
                <Term(1, "list")> Friend Shared __Term1 As CSharpModule.InterfaceTypeList

                ''' <summary>
                ''' Drops the leading colon and passes the interface list through unchanged.
                ''' InterfaceBase further down has the same shape.
                ''' </summary>
                Public Shared Function __Action(list As List(Of IScopeExpression)) As List(Of IScopeExpression)
                    Return list
                End Function
            End Class

        End Class

#End Region

#Region "struct-body"

        <Syntax, Nest> _
        Public Class StructBody
            Public Shared __ReturnType As List(Of IMemberDeclaration)

            Public Class __Production0
                ''' <summary>
                ''' FormatScope Begin on the opening brace and End on the closing brace bracket the
                ''' member list as one formatting scope.
                ''' </summary>
                <FormatScope(FormatScopeType.Begin), Term(0)> Friend Shared __Term0 As CSharpModule.OBrace
                <Term(1, "members")> Friend Shared __Term1 As ICollection(Of lit0, Unbounded, CSharpModule.StructMemberDeclaration)
                <Term(2), FormatScope(FormatScopeType.End)> Friend Shared __Term2 As CSharpModule.CBrace

                ''' <summary>
                ''' Members may number zero, so "{ }" is a valid struct body. The member list itself
                ''' is the body value handed to StructDeclaration.
                ''' </summary>
                Public Shared Function __Action(members As List(Of IMemberDeclaration)) As List(Of IMemberDeclaration)
                    Return members
                End Function
            End Class

        End Class

#End Region

#Region "struct-member-declaration"

        ''' <summary>
        ''' Nine alternatives, each naming one member kind a struct may hold, including nested type
        ''' declarations. No alternative declares an action, so no node is built at this level.
        ''' </summary>
        <Syntax> _
        Public Class StructMemberDeclaration
            Public Shared __ReturnType As IMemberDeclaration

            Public Class __Production0
                <Term(0)> Friend Shared __Term0 As CSharpModule.ConstantDeclaration
            End Class

            Public Class __Production1
                <Term(0)> Friend Shared __Term0 As CSharpModule.FieldDeclaration
            End Class

            Public Class __Production2
                <Term(0)> Friend Shared __Term0 As CSharpModule.MethodDeclaration
            End Class

            Public Class __Production3
                <Term(0)> Friend Shared __Term0 As CSharpModule.OperatorDeclaration
            End Class

            Public Class __Production4
                <Term(0)> Friend Shared __Term0 As CSharpModule.PropertyDeclaration
            End Class

            Public Class __Production5
                <Term(0)> Friend Shared __Term0 As CSharpModule.EventDeclaration
            End Class

            Public Class __Production6
                <Term(0)> Friend Shared __Term0 As CSharpModule.IndexerDeclaration
            End Class

            Public Class __Production7
                <Term(0)> Friend Shared __Term0 As CSharpModule.ConstructorDeclaration
            End Class

            Public Class __Production8
                <Term(0)> Friend Shared __Term0 As CSharpModule.TypeDeclaration
            End Class

        End Class

#End Region

#End Region

#End Region

#End Region

#Region "ArrayType"

#Region "Productions"

#Region "1.10.1 Array types"

#Region "array-type"

        <Syntax> _
        Public Class ArrayType
            ''' <summary>
            ''' Yields an ArrayTypeExpression from an element type followed by one or more rank
            ''' specifiers.
            ''' </summary>
            Public Shared __ReturnType As Types.ArrayTypeExpression

            Public Class __Production0
                <Term(0, "atype")> Friend Shared __Term0 As CSharpModule.NonArrayType
                ''' <summary>
                ''' The lit1-to-Unbounded bounds require at least one rank specifier, so "int" alone
                ''' is not an array type. For "int[][,]", rspec holds two lists: the first is empty
                ''' and the second holds one comma.
                ''' </summary>
                <Term(1, "rspec")> Friend Shared __Term1 As ICollection(Of lit1, Unbounded, CSharpModule.RankSpecifier)

                Public Shared Function __Action(atype As IScopeExpression, rspec As List(Of List(Of String))) As Types.ArrayTypeExpression
                    Return Types.CreateArrayTypeExpression(atype, rspec)
                End Function
            End Class

            Public Class __Production1
                <Term(0, "atype")> Friend Shared __Term0 As CSharpModule.AccessModifiedNonArrayType
                <Term(1, "rspec")> Friend Shared __Term1 As ICollection(Of lit1, Unbounded, CSharpModule.RankSpecifier)

                ''' <summary>
                ''' Identical to Production0 except that the element type comes from
                ''' AccessModifiedNonArrayType; both call the same factory with the same argument
                ''' shapes.
                ''' </summary>
                Public Shared Function __Action(atype As IScopeExpression, rspec As List(Of List(Of String))) As Types.ArrayTypeExpression
                    Return Types.CreateArrayTypeExpression(atype, rspec)
                End Function
            End Class

        End Class

#End Region

#End Region

#End Region

#End Region

#Region "RankSpecifier"

#Region "Productions"

#Region "1.10.1 Array types"

#Region "rank-specifier"

        <Syntax> _
        Public Class RankSpecifier
            Public Shared __ReturnType As List(Of String)

            Public Class __Production0
                <Term(0)> Friend Shared __Term0 As CSharpModule.OSquare
                <Term(1, "dseps")> Friend Shared __Term1 As ICollection(Of lit0, Unbounded, CSharpModule.DimSeparator)
                <Term(2)> Friend Shared __Term2 As CSharpModule.CSquare

                ''' <summary>
                ''' Returns the comma strings found between the brackets, so the list length is the
                ''' rank minus one. For example, "[]" gives no entries and "[,,]" gives two entries
                ''' for a rank-3 array.
                ''' </summary>
                Public Shared Function __Action(dseps As List(Of String)) As List(Of String)
                    Return dseps
                End Function
            End Class

        End Class

#End Region

#Region "dim-separator"

        <Syntax> _
        Public Class DimSeparator
            Public Shared __ReturnType As String

            Public Class __Production0
                <Term(0)> Friend Shared __Term0 As CSharpModule.Comma

                Public Shared Function __Action() As String
                    ' Returns a literal comma for each separator. Only the count of these strings
                    ' carries information once RankSpecifier collects them.
                    Return ","
                End Function
            End Class

        End Class

#End Region

#End Region

#End Region

#End Region

#Region "ArrayInitializer"

#Region "Productions"

#Region "1.10.3 Array creation expressions"

#Region "array-initializer"

        <Syntax> _
        Public Class ArrayInitializer
            Public Shared __ReturnType As Expressions.ArrayInitializer

            Public Class __Production0
                <Term(0), FormatScope(FormatScopeType.Begin)> Friend Shared __Term0 As CSharpModule.OBrace
                <Term(1, "list")> Friend Shared __Term1 As ICollection(Of lit0, lit1, CSharpModule.VariableInitializerList)
                <Term(2), FormatScope(FormatScopeType.End)> Friend Shared __Term2 As CSharpModule.CBrace

                ''' <summary>
                ''' The list is optional, so "{ }" is accepted here. The trailing-comma form is
                ''' handled by Production1.
                ''' </summary>
                Public Shared Function __Action(list As List(Of IExpression)) As Expressions.ArrayInitializer
                    Return Expressions.CreateArrayInitializer(list)
                End Function
            End Class

            Public Class __Production1
                <Term(0), FormatScope(FormatScopeType.Begin)> Friend Shared __Term0 As CSharpModule.OBrace
                <Term(1, "list")> Friend Shared __Term1 As ICollection(Of lit0, lit1, CSharpModule.VariableInitializerList)
                <Term(2)> Friend Shared __Term2 As CSharpModule.Comma
                <Term(3), FormatScope(FormatScopeType.End)> Friend Shared __Term3 As CSharpModule.CBrace

                Public Shared Function __Action(list As List(Of IExpression)) As Expressions.ArrayInitializer
                    ' Same braces and optional list, plus a comma before the closing brace. So
                    ' "{1, 2,}" lands here and calls CreateArrayInitializer with an extra True,
                    ' the only thing that separates it from "{1, 2}". Because the list is
                    ' optional, "{,}" also matches this alternative.
                    Return Expressions.CreateArrayInitializer(list, True)
                End Function
            End Class

        End Class

#End Region

#Region "variable-initializer-list"

        <Syntax> _
        Public Class VariableInitializerList
            Public Shared __ReturnType As List(Of IExpression)

            Public Class __Production0
                <Term(0, "item")> Friend Shared __Term0 As CSharpModule.VariableInitializer

                Public Shared Function __Action(item As IExpression) As List(Of IExpression)
                    ' Starts the list with the first initializer. Production1 is left-recursive,
                    ' so "{a, b, c}" builds [a], then appends b, then c, keeping source order.
                    Return RuntimeUtilities.MakeList(Of IExpression)(item)
                End Function
            End Class

            Public Class __Production1
                <Term(0, "list")> Friend Shared __Term0 As CSharpModule.VariableInitializerList
                <Term(1)> Friend Shared __Term1 As CSharpModule.Comma
                <Term(2, "item")> Friend Shared __Term2 As CSharpModule.VariableInitializer

                ''' <summary>
                ''' Extends the list built so far with the next item; the comma itself is unnamed
                ''' and not kept.
                ''' </summary>
                Public Shared Function __Action(list As List(Of IExpression), item As IExpression) As List(Of IExpression)
                    Return RuntimeUtilities.ListAppend(Of IExpression)(list, item)
                End Function
            End Class

        End Class

#End Region

#Region "variable-initializer"

        <Syntax> _
        Public Class VariableInitializer
            Public Shared __ReturnType As IExpression

            ''' <summary>
            ''' An initializer is either an expression or a nested braced initializer. This lets "{
            ''' {1, 2}, {3, 4} }" nest for a two-dimensional array.
            ''' </summary>
            Public Class __Production0
                <Term(0)> Friend Shared __Term0 As CSharpModule.Expression
            End Class

            Public Class __Production1
                <Term(0)> Friend Shared __Term0 As CSharpModule.ArrayInitializer
            End Class

        End Class

#End Region

#End Region

#End Region

#End Region

#Region "InterfaceDeclaration"

#Region "Productions"

#Region "1.13.1 Interface declarations"

#Region "interface-declaration"

        <Syntax> _
        Public Class InterfaceDeclaration
            Public Shared __ReturnType As Types.InterfaceDeclaration

            ''' <summary>
            ''' Mirrors StructDeclaration term for term, with two differences: the base list comes
            ''' from InterfaceBase, and the body holds IInterfaceMemberDecl items rather than
            ''' general member declarations.
            ''' </summary>
            Public Class __Production0
                <Term(0, "attr")> Friend Shared __Term0 As ICollection(Of lit0, lit1, CSharpModule.Attributes)
                <Term(1, "mods")> Friend Shared __Term1 As ICollection(Of lit0, Unbounded, CSharpModule.MemberModifier)
                <Term(2, "part")> Friend Shared __Term2 As ICollection(Of lit0, lit1, CSharpModule.[Partial])
                <Term(3)> Friend Shared __Term3 As CSharpModule.InterfaceKeyword
                <Term(4, "id")> Friend Shared __Term4 As Identifier
                <Term(5, "tparams")> Friend Shared __Term5 As ICollection(Of lit0, lit1, CSharpModule.TypeParameterList)
                <Term(6, "ibase")> Friend Shared __Term6 As ICollection(Of lit0, lit1, CSharpModule.InterfaceBase)
                <Term(7, "tcons")> Friend Shared __Term7 As ICollection(Of lit0, lit1, CSharpModule.TypeParameterConstraintsClauses)
                <Term(8, "body")> Friend Shared __Term8 As CSharpModule.InterfaceBody
                <Term(9)> Friend Shared __Term9 As ICollection(Of lit0, lit1, CSharpModule.Semicolon)

                Public Shared Function __Action(attr As List(Of AttributeSection), mods As List(Of MemberModifierCode), part As Nullable(Of ParseTokenReference), id As ParseTokenReference, tparams As List(Of Types.TypeParameter), ibase As List(Of IScopeExpression), tcons As List(Of Types.TypeParameterConstraint), body As List(Of TypeMembers.IInterfaceMemberDecl)) As Types.InterfaceDeclaration
                    ' As for structs, the optional partial keyword becomes part.HasValue and the
                    ' optional trailing semicolon is dropped, so "partial interface I {};" gives
                    ' True with no trace of the semicolon.
                    Return New Types.InterfaceDeclaration(attr, mods, part.HasValue, id, tparams, ibase, tcons, body)
                End Function
            End Class

        End Class

#End Region

#Region "interface-base"

        <Syntax> _
        Public Class InterfaceBase
            Public Shared __ReturnType As List(Of IScopeExpression)

            Public Class __Production0
                <Term(0)> Friend Shared __Term0 As CSharpModule.Colon
                <Term(1, "list")> Friend Shared __Term1 As CSharpModule.InterfaceTypeList

                Public Shared Function __Action(list As List(Of IScopeExpression)) As List(Of IScopeExpression)
                    Return list
                End Function
            End Class

        End Class

#End Region

#Region "interface-body"

        <Nest, Syntax> _
        Public Class InterfaceBody
            Public Shared __ReturnType As List(Of TypeMembers.IInterfaceMemberDecl)

            Public Class __Production0
                <Term(0), FormatScope(FormatScopeType.Begin)> Friend Shared __Term0 As CSharpModule.OBrace
                <Term(1, "members")> Friend Shared __Term1 As ICollection(Of lit0, Unbounded, CSharpModule.InterfaceMemberDeclaration)
                <Term(2), FormatScope(FormatScopeType.End)> Friend Shared __Term2 As CSharpModule.CBrace

                ''' <summary>
                ''' Returns zero or more interface members between braces unchanged. The braces
                ''' carry the same FormatScope markers as StructBody.
                ''' </summary>
                Public Shared Function __Action(members As List(Of TypeMembers.IInterfaceMemberDecl)) As List(Of TypeMembers.IInterfaceMemberDecl)
                    Return members
                End Function
            End Class

        End Class

#End Region

#Region "interface-member-declaration"

        ''' <summary>
        ''' Allows only methods, properties, events and indexers. This is narrower than
        ''' StructMemberDeclaration, which also admits constants, fields, operators, constructors
        ''' and nested types.
        ''' </summary>
        <Syntax> _
        Public Class InterfaceMemberDeclaration
            Public Shared __ReturnType As TypeMembers.IInterfaceMemberDecl

            Public Class __Production0
                <Term(0)> Friend Shared __Term0 As CSharpModule.InterfaceMethodDeclaration
            End Class

            Public Class __Production1
                <Term(0)> Friend Shared __Term0 As CSharpModule.InterfacePropertyDeclaration
            End Class

            Public Class __Production2
                <Term(0)> Friend Shared __Term0 As CSharpModule.InterfaceEventDeclaration
            End Class

            Public Class __Production3
                <Term(0)> Friend Shared __Term0 As CSharpModule.InterfaceIndexerDeclaration
            End Class

        End Class

#End Region

#Region "interface-method-declaration"

        <Syntax> _
        Partial Public Class InterfaceMethodDeclaration
            ''' <summary>
            ''' Declares the node type yielded by interface method declarations, which the first
            ''' alternative of InterfaceMemberDeclaration refers to.
            ''' </summary>
            Public Shared __ReturnType As TypeMembers.InterfaceMethodDeclaration

        End Class

#End Region

#End Region

#End Region

#End Region

    End Class

End Namespace
