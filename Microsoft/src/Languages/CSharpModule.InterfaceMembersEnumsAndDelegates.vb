' Grammar productions that turn C# interface members (methods, properties, events, indexers), enum
' declarations, delegate declarations and assembly- or module-level attribute sections into
' syntax-tree objects from Microsoft.Modeling.Languages. Each class marked Syntax names a grammar
' rule, and its shared __ReturnType field gives the type of value that rule yields. Each nested
' __ProductionN class is one alternative, listing its terms in order through Term attributes.
' Terms that carry a name in their Term attribute are passed to the shared __Action function as
' the parameter of that name, while unnamed keyword and punctuation terms are matched and then
' dropped. Rules feed one another: EnumBase, EnumBody, InterfaceAccessors and the global attribute
' target rules build the values that the enum, property, indexer and attribute-section actions
' consume.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages
Imports Microsoft.Modeling.Authoring

Namespace Languages
Partial Public Class CSharpModule

    Partial Public Class InterfaceMethodDeclaration
        ''' <summary>
        ''' One alternative for an interface method: attributes, modifiers, return type, name, type
        ''' parameters, a parenthesised parameter list, constraint clauses and a closing semicolon.
        ''' Only the named terms reach __Action.
        ''' </summary>
        Public Class __Production0
            ''' <summary>
            ''' The index fixes the term's position in the production, and the string "attr" binds
            ''' the term to the attr parameter of __Action. Renaming one side without the other
            ''' breaks that link.
            ''' </summary>
            <Term(0, "attr")> Friend Shared __Term0 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, Attributes)
            ''' <summary>
            ''' Modifiers use Unbounded as the upper bound where every other wrapped term in this
            ''' production uses lit1. That makes this the one term here that can repeat, and its
            ''' values arrive as a List(Of MemberModifierCode).
            ''' </summary>
            <Term(1, "mods")> Friend Shared __Term1 As Microsoft.Modeling.Languages.ICollection(Of lit0, Unbounded, MemberModifier)
            <Term(2, "rtype")> Friend Shared __Term2 As ReturnType
            <Term(3, "id")> Friend Shared __Term3 As Identifier
            <Term(4, "tparams")> Friend Shared __Term4 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, TypeParameterList)
            <Term(5)> Friend Shared __Term5 As OParen
            <Term(6, "fparams")> Friend Shared __Term6 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, FormalParameterList)
            <Term(7)> Friend Shared __Term7 As CParen
            <Term(8, "tcons")> Friend Shared __Term8 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, TypeParameterConstraintsClauses)
            <Term(9)> Friend Shared __Term9 As Semicolon

            ''' <summary>
            ''' Each parameter type matches the __ReturnType of the rule its term names. For
            ''' example, fparams arrives as a SignatureDeclaration and tcons as a list of
            ''' TypeParameterConstraint. Unnamed terms such as the parentheses and semicolon get no
            ''' parameter.
            ''' </summary>
            Public Shared Function __Action(ByVal attr As List(Of Microsoft.Modeling.Languages.AttributeSection), ByVal mods As List(Of MemberModifierCode), ByVal rtype As IScopeExpression, ByVal id As ParseTokenReference, ByVal tparams As List(Of Microsoft.Modeling.Languages.Types.TypeParameter), ByVal fparams As Microsoft.Modeling.Languages.TypeMembers.SignatureDeclaration, ByVal tcons As List(Of Microsoft.Modeling.Languages.Types.TypeParameterConstraint)) As Microsoft.Modeling.Languages.TypeMembers.InterfaceMethodDeclaration
                ' This factory takes the constraints before the formal parameters, which differs
                ' from the term order. It also differs from CreateDelegateDeclaration further
                ' down, so keep this argument order when editing.
                Dim a As Microsoft.Modeling.Languages.TypeMembers.InterfaceMethodDeclaration = Microsoft.Modeling.Languages.TypeMembers.CreateInterfaceMethodDeclaration(attr, mods, rtype, id, tparams, tcons, fparams)
                Return a
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Interface property: attributes, modifiers, property type, name, then a braced accessor block
    ''' that the InterfaceAccessors rule parses.
    ''' </summary>
    <Syntax()> Public Class InterfacePropertyDeclaration
        ''' <summary>
        ''' Value type of this rule, and the type its __Action returns.
        ''' </summary>
        Public Shared __ReturnType As Microsoft.Modeling.Languages.TypeMembers.InterfacePropertyDeclaration

        Public Class __Production0
            <Term(0, "attr")> Friend Shared __Term0 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, Attributes)
            <Term(1, "mods")> Friend Shared __Term1 As Microsoft.Modeling.Languages.ICollection(Of lit0, Unbounded, MemberModifier)
            <Term(2, "ptype")> Friend Shared __Term2 As Type
            <Term(3, "id")> Friend Shared __Term3 As Identifier
            ''' <summary>
            ''' FormatScope Open here and FormatScope Close on the CBrace term mark where a
            ''' formatting scope opens and closes around the accessors. Keep both on the same brace
            ''' pair.
            ''' </summary>
            <FormatScope(FormatScopeType.Open), Term(4)> Friend Shared __Term4 As OBrace
            <Term(5, "decls")> Friend Shared __Term5 As InterfaceAccessors
            <FormatScope(FormatScopeType.Close), Term(6)> Friend Shared __Term6 As CBrace

            ''' <summary>
            ''' decls is the accessor list already built by InterfaceAccessors, holding one or two
            ''' accessors.
            ''' </summary>
            Public Shared Function __Action(ByVal attr As List(Of Microsoft.Modeling.Languages.AttributeSection), ByVal mods As List(Of MemberModifierCode), ByVal ptype As IScopeExpression, ByVal id As ParseTokenReference, ByVal decls As List(Of Microsoft.Modeling.Languages.TypeMembers.InterfaceAccessor)) As Microsoft.Modeling.Languages.TypeMembers.InterfacePropertyDeclaration
                Dim a As Microsoft.Modeling.Languages.TypeMembers.InterfacePropertyDeclaration = Microsoft.Modeling.Languages.TypeMembers.CreateInterfacePropertyDeclaration(attr, mods, ptype, id, decls)
                Return a
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Four alternatives cover get only, set only, get then set, and set then get. Any other
    ''' combination, such as a repeated get or an empty block, matches none of them.
    ''' </summary>
    <Syntax()> Public Class InterfaceAccessors
        ''' <summary>
        ''' This List(Of InterfaceAccessor) is the type the property and indexer actions declare for
        ''' their decls parameter.
        ''' </summary>
        Public Shared __ReturnType As List(Of Microsoft.Modeling.Languages.TypeMembers.InterfaceAccessor)

        Public Class __Production0
            <Term(0, "attr")> Friend Shared __Term0 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, Attributes)
            <Term(1)> Friend Shared __Term1 As GetKeyword
            <Term(2)> Friend Shared __Term2 As Semicolon

            Public Shared Function __Action(ByVal attr As List(Of Microsoft.Modeling.Languages.AttributeSection)) As List(Of Microsoft.Modeling.Languages.TypeMembers.InterfaceAccessor)
                ' Wraps the single get accessor in a one-element list. The attributes written
                ' before the get keyword belong to that accessor.
                Dim a As List(Of Microsoft.Modeling.Languages.TypeMembers.InterfaceAccessor) = Microsoft.Modeling.RuntimeUtilities.MakeList(Of Microsoft.Modeling.Languages.TypeMembers.InterfaceAccessor)(Microsoft.Modeling.Languages.TypeMembers.CreateInterfaceAccessor(AccessorType.Get, attr))
                Return a
            End Function
        End Class

        Public Class __Production1
            <Term(0, "attr")> Friend Shared __Term0 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, Attributes)
            <Term(1)> Friend Shared __Term1 As SetKeyword
            <Term(2)> Friend Shared __Term2 As Semicolon

            Public Shared Function __Action(ByVal attr As List(Of Microsoft.Modeling.Languages.AttributeSection)) As List(Of Microsoft.Modeling.Languages.TypeMembers.InterfaceAccessor)
                ' Same as the get-only case, except the one accessor is built with
                ' AccessorType.Set.
                Dim a As List(Of Microsoft.Modeling.Languages.TypeMembers.InterfaceAccessor) = Microsoft.Modeling.RuntimeUtilities.MakeList(Of Microsoft.Modeling.Languages.TypeMembers.InterfaceAccessor)(Microsoft.Modeling.Languages.TypeMembers.CreateInterfaceAccessor(AccessorType.Set, attr))
                Return a
            End Function
        End Class

        ''' <summary>
        ''' Both accessors, get first. The attributes are split into gattr and sattr so each
        ''' accessor keeps only the attributes written directly in front of it.
        ''' </summary>
        Public Class __Production2
            <Term(0, "gattr")> Friend Shared __Term0 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, Attributes)
            <Term(1)> Friend Shared __Term1 As GetKeyword
            <Term(2)> Friend Shared __Term2 As Semicolon
            <Term(3, "sattr")> Friend Shared __Term3 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, Attributes)
            <Term(4)> Friend Shared __Term4 As SetKeyword
            <Term(5)> Friend Shared __Term5 As Semicolon

            Public Shared Function __Action(ByVal gattr As List(Of Microsoft.Modeling.Languages.AttributeSection), ByVal sattr As List(Of Microsoft.Modeling.Languages.AttributeSection)) As List(Of Microsoft.Modeling.Languages.TypeMembers.InterfaceAccessor)
                ' Builds a two-element list in Get, Set order, each accessor with its own
                ' attribute list.
                Dim a As List(Of Microsoft.Modeling.Languages.TypeMembers.InterfaceAccessor) = Microsoft.Modeling.RuntimeUtilities.MakeList(Of Microsoft.Modeling.Languages.TypeMembers.InterfaceAccessor)(Microsoft.Modeling.Languages.TypeMembers.CreateInterfaceAccessor(AccessorType.Get, gattr), Microsoft.Modeling.Languages.TypeMembers.CreateInterfaceAccessor(AccessorType.Set, sattr))
                Return a
            End Function
        End Class

        ''' <summary>
        ''' Both accessors with set written first in the source. The names sattr and gattr follow
        ''' the keywords, not the positions.
        ''' </summary>
        Public Class __Production3
            <Term(0, "sattr")> Friend Shared __Term0 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, Attributes)
            <Term(1)> Friend Shared __Term1 As SetKeyword
            <Term(2)> Friend Shared __Term2 As Semicolon
            <Term(3, "gattr")> Friend Shared __Term3 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, Attributes)
            <Term(4)> Friend Shared __Term4 As GetKeyword
            <Term(5)> Friend Shared __Term5 As Semicolon

            Public Shared Function __Action(ByVal sattr As List(Of Microsoft.Modeling.Languages.AttributeSection), ByVal gattr As List(Of Microsoft.Modeling.Languages.AttributeSection)) As List(Of Microsoft.Modeling.Languages.TypeMembers.InterfaceAccessor)
                ' The source has set first, yet the list is built Get then Set, the same layout
                ' Production2 produces. For "{ [A] set; get; }", sattr holds [A] and the result is
                ' [Get(gattr), Set([A])]. Code reading accessors by position therefore sees the
                ' same order for either source order.
                Dim a As List(Of Microsoft.Modeling.Languages.TypeMembers.InterfaceAccessor) = Microsoft.Modeling.RuntimeUtilities.MakeList(Of Microsoft.Modeling.Languages.TypeMembers.InterfaceAccessor)(Microsoft.Modeling.Languages.TypeMembers.CreateInterfaceAccessor(AccessorType.Get, gattr), Microsoft.Modeling.Languages.TypeMembers.CreateInterfaceAccessor(AccessorType.Set, sattr))
                Return a
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Interface event: attributes, modifiers, the event keyword, a type and a name, ending in a
    ''' semicolon.
    ''' </summary>
    <Syntax()> Public Class InterfaceEventDeclaration
        Public Shared __ReturnType As Microsoft.Modeling.Languages.TypeMembers.InterfaceEventDeclaration

        Public Class __Production0
            <Term(0, "attr")> Friend Shared __Term0 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, Attributes)
            <Term(1, "mods")> Friend Shared __Term1 As Microsoft.Modeling.Languages.ICollection(Of lit0, Unbounded, MemberModifier)
            <Term(2)> Friend Shared __Term2 As EventKeyword
            <Term(3, "etype")> Friend Shared __Term3 As Type
            <Term(4, "id")> Friend Shared __Term4 As Identifier
            <Term(5)> Friend Shared __Term5 As Semicolon

            ''' <summary>
            ''' etype comes from the Type rule, not ReturnType as in methods and delegates. The
            ''' event keyword is matched but not passed on.
            ''' </summary>
            Public Shared Function __Action(ByVal attr As List(Of Microsoft.Modeling.Languages.AttributeSection), ByVal mods As List(Of MemberModifierCode), ByVal etype As IScopeExpression, ByVal id As ParseTokenReference) As Microsoft.Modeling.Languages.TypeMembers.InterfaceEventDeclaration
                Dim a As Microsoft.Modeling.Languages.TypeMembers.InterfaceEventDeclaration = Microsoft.Modeling.Languages.TypeMembers.CreateInterfaceEventDeclaration(attr, mods, etype, id)
                Return a
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Interface indexer: the this keyword and square brackets take the place of a name, followed
    ''' by a braced accessor block.
    ''' </summary>
    <Syntax()> Public Class InterfaceIndexerDeclaration
        Public Shared __ReturnType As Microsoft.Modeling.Languages.TypeMembers.InterfaceIndexerDeclaration

        Public Class __Production0
            <Term(0, "attr")> Friend Shared __Term0 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, Attributes)
            <Term(1, "mods")> Friend Shared __Term1 As Microsoft.Modeling.Languages.ICollection(Of lit0, Unbounded, MemberModifier)
            <Term(2, "itype")> Friend Shared __Term2 As Type
            <Term(3)> Friend Shared __Term3 As ThisKeyword
            <Term(4)> Friend Shared __Term4 As OSquare
            ''' <summary>
            ''' Unlike the method and delegate fparams, this term is not wrapped in ICollection, so
            ''' the parameter list term is required inside the brackets.
            ''' </summary>
            <Term(5, "fparams")> Friend Shared __Term5 As FormalParameterList
            <Term(6)> Friend Shared __Term6 As CSquare
            <FormatScope(FormatScopeType.Open), Term(7)> Friend Shared __Term7 As OBrace
            <Term(8, "decls")> Friend Shared __Term8 As InterfaceAccessors
            <Term(9), FormatScope(FormatScopeType.Close)> Friend Shared __Term9 As CBrace

            ''' <summary>
            ''' There is no id parameter. The factory receives attributes, modifiers, the element
            ''' type, the bracketed parameters and the accessor list.
            ''' </summary>
            Public Shared Function __Action(ByVal attr As List(Of Microsoft.Modeling.Languages.AttributeSection), ByVal mods As List(Of MemberModifierCode), ByVal itype As IScopeExpression, ByVal fparams As Microsoft.Modeling.Languages.TypeMembers.SignatureDeclaration, ByVal decls As List(Of Microsoft.Modeling.Languages.TypeMembers.InterfaceAccessor)) As Microsoft.Modeling.Languages.TypeMembers.InterfaceIndexerDeclaration
                Dim a As Microsoft.Modeling.Languages.TypeMembers.InterfaceIndexerDeclaration = Microsoft.Modeling.Languages.TypeMembers.CreateInterfaceIndexerDeclaration(attr, mods, itype, fparams, decls)
                Return a
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Enum declaration: attributes, modifiers, the enum keyword, a name, an optional base, a body
    ''' and an optional trailing semicolon. The semicolon is unnamed, so it never reaches the
    ''' action.
    ''' </summary>
    <Syntax()> Public Class EnumDeclaration
        Public Shared __ReturnType As Microsoft.Modeling.Languages.Types.EnumDeclaration

        Public Class __Production0
            <Term(0, "attr")> Friend Shared __Term0 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, Attributes)
            <Term(1, "mods")> Friend Shared __Term1 As Microsoft.Modeling.Languages.ICollection(Of lit0, Unbounded, MemberModifier)
            <Term(2)> Friend Shared __Term2 As EnumKeyword
            <Term(3, "id")> Friend Shared __Term3 As Identifier
            <Term(4, "ebase")> Friend Shared __Term4 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, EnumBase)
            <Term(5, "ebody")> Friend Shared __Term5 As EnumBody
            <Term(6)> Friend Shared __Term6 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, Semicolon)

            Public Shared Function __Action(ByVal attr As List(Of Microsoft.Modeling.Languages.AttributeSection), ByVal mods As List(Of MemberModifierCode), ByVal id As ParseTokenReference, ByVal ebase As IScopeExpression, ByVal ebody As List(Of Microsoft.Modeling.Languages.TypeMembers.EnumMemberDeclaration)) As Microsoft.Modeling.Languages.Types.EnumDeclaration
                ' Unlike the other rules in this file, which call Create factories, this one
                ' builds its node with the EnumDeclaration constructor directly.
                Dim a As Microsoft.Modeling.Languages.Types.EnumDeclaration = New Microsoft.Modeling.Languages.Types.EnumDeclaration(attr, mods, id, ebase, ebody)
                Return a
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Enum base: a colon followed by an integral type.
    ''' </summary>
    <Syntax()> Public Class EnumBase
        Public Shared __ReturnType As IScopeExpression

        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As Colon
            <Term(1, "itype")> Friend Shared __Term1 As IntegralType

            Public Shared Function __Action(ByVal itype As IScopeExpression) As IScopeExpression
                ' Passes the IntegralType value through unchanged and drops the colon.
                ' EnumDeclaration receives this value as ebase.
                Dim a As IScopeExpression = itype
                Return a
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Enum body: braces around the member list, where both the list and a trailing comma are
    ''' wrapped in ICollection. This lets "{ A, B, }" parse. The comma is unnamed, so the action
    ''' never sees it.
    ''' </summary>
    <Syntax(), Nest()> Public Class EnumBody
        Public Shared __ReturnType As List(Of Microsoft.Modeling.Languages.TypeMembers.EnumMemberDeclaration)

        Public Class __Production0
            <FormatScope(FormatScopeType.Open), Term(0)> Friend Shared __Term0 As OBrace
            <Term(1, "decls")> Friend Shared __Term1 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, EnumMemberDeclarations)
            <Term(2)> Friend Shared __Term2 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, Comma)
            <FormatScope(FormatScopeType.Close), Term(3)> Friend Shared __Term3 As CBrace

            Public Shared Function __Action(ByVal decls As List(Of Microsoft.Modeling.Languages.TypeMembers.EnumMemberDeclaration)) As List(Of Microsoft.Modeling.Languages.TypeMembers.EnumMemberDeclaration)
                ' Returns the member list from EnumMemberDeclarations as is; the braces and comma
                ' add nothing to the value.
                Dim a As List(Of Microsoft.Modeling.Languages.TypeMembers.EnumMemberDeclaration) = decls
                Return a
            End Function
        End Class
    End Class

    ''' <summary>
    ''' A left-recursive list. Production0 starts it with one member, and Production1 adds one more
    ''' member after each comma. For "A, B, C" the value grows from [A] to [A, B] to [A, B, C]. A
    ''' trailing comma cannot be consumed here, because Production1 needs a member after the comma;
    ''' EnumBody's Comma term takes it instead.
    ''' </summary>
    <Syntax()> Public Class EnumMemberDeclarations
        Public Shared __ReturnType As List(Of Microsoft.Modeling.Languages.TypeMembers.EnumMemberDeclaration)

        Public Class __Production0
            <Term(0, "item")> Friend Shared __Term0 As EnumMemberDeclaration

            ''' <summary>
            ''' Starts the list with its first member via MakeList.
            ''' </summary>
            Public Shared Function __Action(ByVal item As Microsoft.Modeling.Languages.TypeMembers.EnumMemberDeclaration) As List(Of Microsoft.Modeling.Languages.TypeMembers.EnumMemberDeclaration)
                Dim a As List(Of Microsoft.Modeling.Languages.TypeMembers.EnumMemberDeclaration) = Microsoft.Modeling.RuntimeUtilities.MakeList(Of Microsoft.Modeling.Languages.TypeMembers.EnumMemberDeclaration)(item)
                Return a
            End Function
        End Class

        Public Class __Production1
            <Term(0, "list")> Friend Shared __Term0 As EnumMemberDeclarations
            <Term(1)> Friend Shared __Term1 As Comma
            <Term(2, "item")> Friend Shared __Term2 As EnumMemberDeclaration

            ''' <summary>
            ''' list is the value already built by the recursive EnumMemberDeclarations term.
            ''' ListAppend adds item to it, so members keep their source order.
            ''' </summary>
            Public Shared Function __Action(ByVal list As List(Of Microsoft.Modeling.Languages.TypeMembers.EnumMemberDeclaration), ByVal item As Microsoft.Modeling.Languages.TypeMembers.EnumMemberDeclaration) As List(Of Microsoft.Modeling.Languages.TypeMembers.EnumMemberDeclaration)
                Dim a As List(Of Microsoft.Modeling.Languages.TypeMembers.EnumMemberDeclaration) = Microsoft.Modeling.RuntimeUtilities.ListAppend(Of Microsoft.Modeling.Languages.TypeMembers.EnumMemberDeclaration)(list, item)
                Return a
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Enum member, either a bare name or a name with an initializer.
    ''' </summary>
    <Syntax()> Public Class EnumMemberDeclaration
        Public Shared __ReturnType As Microsoft.Modeling.Languages.TypeMembers.EnumMemberDeclaration

        Public Class __Production0
            <Term(0, "attr")> Friend Shared __Term0 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, Attributes)
            <Term(1, "id")> Friend Shared __Term1 As Identifier

            Public Shared Function __Action(ByVal attr As List(Of Microsoft.Modeling.Languages.AttributeSection), ByVal id As ParseTokenReference) As Microsoft.Modeling.Languages.TypeMembers.EnumMemberDeclaration
                ' With no initializer, the two-argument overload of CreateEnumMemberDeclaration is
                ' called.
                Dim a As Microsoft.Modeling.Languages.TypeMembers.EnumMemberDeclaration = Microsoft.Modeling.Languages.TypeMembers.CreateEnumMemberDeclaration(attr, id)
                Return a
            End Function
        End Class

        Public Class __Production1
            <Term(0, "attr")> Friend Shared __Term0 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, Attributes)
            <Term(1, "id")> Friend Shared __Term1 As Identifier
            <Term(2)> Friend Shared __Term2 As EqualsToken
            <Term(3, "expr")> Friend Shared __Term3 As ConstantExpression

            ''' <summary>
            ''' expr comes from the ConstantExpression rule. The equals token is dropped, and the
            ''' three-argument overload receives the value.
            ''' </summary>
            Public Shared Function __Action(ByVal attr As List(Of Microsoft.Modeling.Languages.AttributeSection), ByVal id As ParseTokenReference, ByVal expr As IExpression) As Microsoft.Modeling.Languages.TypeMembers.EnumMemberDeclaration
                Dim a As Microsoft.Modeling.Languages.TypeMembers.EnumMemberDeclaration = Microsoft.Modeling.Languages.TypeMembers.CreateEnumMemberDeclaration(attr, id, expr)
                Return a
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Delegate declaration. Its term layout matches the interface method plus a leading delegate
    ''' keyword.
    ''' </summary>
    <Syntax()> Public Class DelegateDeclaration
        Public Shared __ReturnType As Microsoft.Modeling.Languages.Types.DelegateDeclaration

        Public Class __Production0
            <Term(0, "attr")> Friend Shared __Term0 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, Attributes)
            <Term(1, "mods")> Friend Shared __Term1 As Microsoft.Modeling.Languages.ICollection(Of lit0, Unbounded, MemberModifier)
            <Term(2)> Friend Shared __Term2 As DelegateKeyword
            <Term(3, "rtype")> Friend Shared __Term3 As ReturnType
            <Term(4, "id")> Friend Shared __Term4 As Identifier
            <Term(5, "tparams")> Friend Shared __Term5 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, TypeParameterList)
            <Term(6)> Friend Shared __Term6 As OParen
            <Term(7, "fparams")> Friend Shared __Term7 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, FormalParameterList)
            <Term(8)> Friend Shared __Term8 As CParen
            <Term(9, "tcons")> Friend Shared __Term9 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, TypeParameterConstraintsClauses)
            <Term(10)> Friend Shared __Term10 As Semicolon

            Public Shared Function __Action(ByVal attr As List(Of Microsoft.Modeling.Languages.AttributeSection), ByVal mods As List(Of MemberModifierCode), ByVal rtype As IScopeExpression, ByVal id As ParseTokenReference, ByVal tparams As List(Of Microsoft.Modeling.Languages.Types.TypeParameter), ByVal fparams As Microsoft.Modeling.Languages.TypeMembers.SignatureDeclaration, ByVal tcons As List(Of Microsoft.Modeling.Languages.Types.TypeParameterConstraint)) As Microsoft.Modeling.Languages.Types.DelegateDeclaration
                ' This factory takes tparams, fparams, tcons in term order. That is not the order
                ' used by CreateInterfaceMethodDeclaration above, so the two calls cannot be
                ' copied between each other unchanged.
                Dim a As Microsoft.Modeling.Languages.Types.DelegateDeclaration = Microsoft.Modeling.Languages.Types.CreateDelegateDeclaration(attr, mods, rtype, id, tparams, fparams, tcons)
                Return a
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Global attribute section such as "[assembly: A, B]". The target specifier is required here,
    ''' and an optional unnamed trailing comma may follow the attribute list.
    ''' </summary>
    <Syntax()> Public Class GlobalAttributeSection
        ''' <summary>
        ''' Declared as ILanguageDeclaration even though the action builds an AttributeSection, so
        ''' consumers of this rule receive the interface type.
        ''' </summary>
        Public Shared __ReturnType As ILanguageDeclaration

        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As OSquare
            <Term(1, "tgt")> Friend Shared __Term1 As GlobalAttributeTargetSpecifier
            <Term(2, "attrs")> Friend Shared __Term2 As AttributeList
            <Term(3)> Friend Shared __Term3 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, Comma)
            <Term(4)> Friend Shared __Term4 As CSquare

            Public Shared Function __Action(ByVal tgt As EAttributeTargets, ByVal attrs As List(Of AttributeBase)) As ILanguageDeclaration
                ' tgt arrives already converted by GlobalAttributeTargetSpecifier. For "[module:
                ' X]", the section is built with EAttributeTargets.Module and the list holding X.
                Dim a As ILanguageDeclaration = New Microsoft.Modeling.Languages.AttributeSection(tgt, attrs)
                Return a
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Target keyword followed by a colon. The colon is dropped and the target value is passed
    ''' through.
    ''' </summary>
    <Syntax()> Public Class GlobalAttributeTargetSpecifier
        Public Shared __ReturnType As EAttributeTargets

        Public Class __Production0
            <Term(0, "tgt")> Friend Shared __Term0 As GlobalAttributeTarget
            <Term(1)> Friend Shared __Term1 As Colon

            Public Shared Function __Action(ByVal tgt As EAttributeTargets) As EAttributeTargets
                Dim a As EAttributeTargets = tgt
                Return a
            End Function
        End Class
    End Class

    ''' <summary>
    ''' Maps the target keyword to an enum value: the assembly keyword gives
    ''' EAttributeTargets.Assembly, and the module keyword gives EAttributeTargets.Module.
    ''' </summary>
    <Syntax()> Public Class GlobalAttributeTarget
        Public Shared __ReturnType As EAttributeTargets

        Public Class __Production0
            <Term(0)> Friend Shared __Term0 As AssemblyKeyword

            Public Shared Function __Action() As EAttributeTargets
                Dim a As EAttributeTargets = EAttributeTargets.Assembly
                Return a
            End Function
        End Class

        Public Class __Production1
            <Term(0)> Friend Shared __Term0 As ModuleKeyword

            Public Shared Function __Action() As EAttributeTargets
                Dim a As EAttributeTargets = EAttributeTargets.Module
                Return a
            End Function
        End Class
    End Class

    <Syntax(SyntaxModifiers.Global)>
    Partial Public Class Attributes
        ''' <summary>
        ''' This List(Of AttributeSection) is the type that every attr, gattr and sattr parameter in
        ''' this file is declared as.
        ''' </summary>
        Public Shared __ReturnType As List(Of Microsoft.Modeling.Languages.AttributeSection)
    End Class

End Class
End Namespace
