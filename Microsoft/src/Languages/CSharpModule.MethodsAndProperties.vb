' Grammar rules for C# destructors, method headers, parameter lists and properties. Each rule is a
' class, and its nested __Production classes list the alternative forms that rule accepts. In each
' production, Term attributes give every piece its position, and a term that carries a name
' supplies the __Action parameter of that name; unnamed terms such as parentheses, commas and
' braces only have to be present. Each __Action turns its named values into TypeMembers objects
' through the TypeMembers factory methods, so results build upward: FixedParameter into
' FixedParameters into FormalParameterList into MethodHeader, and accessors into
' AccessorDeclarations into PropertyDeclaration. Some alternatives return Nothing or set isError,
' and those values are passed on unchanged.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Authoring
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
  Partial Public Class CSharpModule

#Region "Declarations"

#Region "Classes"

    ' Destructor declaration
    Partial Public Class DestructorDeclaration
      ''' <summary>
      ''' A destructor becomes an ordinary method declaration rather than a node of its own,
      ''' matching how C# treats ~Name() as an override of Finalize. Only the attributes and the
      ''' body vary with the source. The modifiers, return type, name and empty type-parameter,
      ''' parameter and constraint slots are the same for every destructor.
      ''' </summary>
      Public Class __Production0
        Shared Function __Action(ByVal attrs As System.Collections.Generic.List(Of AttributeSection), ByVal id As ParseTokenReference, ByVal body As Statements.Block) As TypeMembers.MethodDeclaration
          ' Protected and Override are always supplied here, whatever the source writes, because
          ' the MemberModifier term does not appear in this production.
          Dim mods As List(Of MemberModifierCode) = RuntimeUtilities.MakeList(Of MemberModifierCode)(MemberModifierCode.Protected, MemberModifierCode.Override)
          ' Passes Nothing in the three slots where MethodHeader.__Production0 would pass parsed
          ' type parameters, a signature and constraints. The return type is the same System.Void
          ' expression that ReturnType produces for the void keyword.
          Dim header As TypeMembers.MethodHeader = TypeMembers.CreateMethodHeader(attrs, mods, Scopes.ParseScopeExpression("System.Void"), New TypeMembers.MemberName("Finalize"), Nothing, Nothing, Nothing)
          Dim result As New TypeMembers.MethodDeclaration(header, body)
          Return result
        End Function
        <Term(0, "attrs")> Friend Shared __Term0 As ICollection(Of lit0, lit1, Attributes)
        ''' <summary>
        ''' This term is unnamed, so it must match but gives no value to __Action; a declaration
        ''' written with or without extern builds the same method.
        ''' </summary>
        <Term(1)> Friend Shared __Term1 As ICollection(Of lit0, lit1, ExternKeyword)
        <Term(2)> Friend Shared __Term2 As Tilde
        <Term(3, "id")> Friend Shared __Term3 As Identifier
        <Term(4)> Friend Shared __Term4 As OParen
        <Term(5)> Friend Shared __Term5 As CParen
        <Term(6, "body")> Friend Shared __Term6 As TopLevelBlock
      End Class
    End Class

#End Region

#Region "Members"

#Region "Methods"

    ' Method Header
    <Syntax(), Nest()> Public Class MethodHeader
      ''' <summary>
      ''' The declared type of __ReturnType is the type that every __Action in this rule returns,
      ''' TypeMembers.MethodHeader here; each sibling rule follows the same pattern with its own
      ''' result type.
      ''' </summary>
      Public Shared __ReturnType As TypeMembers.MethodHeader
      ''' <summary>
      ''' The complete header, with a closed parameter list and optional constraint clauses. For
      ''' example, "public static T Max&lt;T&gt;(T a, T b) where T : IComparable" supplies all seven
      ''' named values to CreateMethodHeader.
      ''' </summary>
      Public Class __Production0
        ''' <summary>
        ''' Hands the values straight to the factory, so any check on the combination of modifiers
        ''' and parts happens in CreateMethodHeader, not here.
        ''' </summary>
        Shared Function __Action(ByVal attr As System.Collections.Generic.List(Of AttributeSection), ByVal mods As System.Collections.Generic.List(Of MemberModifierCode), ByVal rtype As IScopeExpression, ByVal name As TypeMembers.MemberName, ByVal tparams As System.Collections.Generic.List(Of Types.TypeParameter), ByVal fparams As TypeMembers.SignatureDeclaration, ByVal tcons As System.Collections.Generic.List(Of Types.TypeParameterConstraint)) As TypeMembers.MethodHeader
          Dim result As TypeMembers.MethodHeader = TypeMembers.CreateMethodHeader(attr, mods, rtype, name, tparams, fparams, tcons)
          Return result
        End Function
        <Term(0, "attr")> Friend Shared __Term0 As ICollection(Of lit0, lit1, Attributes)
        <Term(1, "mods")> Friend Shared __Term1 As ICollection(Of lit0, Unbounded, MemberModifier)
        <Term(2, "rtype")> Friend Shared __Term2 As ReturnType
        <Term(3, "name")> Friend Shared __Term3 As MemberName
        <Term(4, "tparams")> Friend Shared __Term4 As ICollection(Of lit0, lit1, TypeParameterList)
        <Term(5)> Friend Shared __Term5 As OParen
        <Term(6, "fparams")> Friend Shared __Term6 As ICollection(Of lit0, lit1, FormalParameterList)
        <Term(7)> Friend Shared __Term7 As CParen
        <Term(8, "tcons")> Friend Shared __Term8 As ICollection(Of lit0, lit1, TypeParameterConstraintsClauses)
      End Class
      ''' <summary>
      ''' Recovery form: an ErrorToken follows the opening parenthesis. No signature or constraints
      ''' exist to pass, so both are Nothing, and the header is still built so that the attributes,
      ''' modifiers, return type and name already read are kept.
      ''' </summary>
      Public Class __Production1
        Shared Function __Action(ByVal attr As System.Collections.Generic.List(Of AttributeSection), ByVal mods As System.Collections.Generic.List(Of MemberModifierCode), ByVal rtype As IScopeExpression, ByVal name As TypeMembers.MemberName, ByVal tparams As System.Collections.Generic.List(Of Types.TypeParameter)) As TypeMembers.MethodHeader
          Dim result As TypeMembers.MethodHeader = TypeMembers.CreateMethodHeader(attr, mods, rtype, name, tparams, Nothing, Nothing)
          ' Marks the header as partial; this is what tells it apart from a well-formed header
          ' that happens to have no constraints.
          result.isError = True
          Return result
        End Function
        <Term(0, "attr")> Friend Shared __Term0 As ICollection(Of lit0, lit1, Attributes)
        <Term(1, "mods")> Friend Shared __Term1 As ICollection(Of lit0, Unbounded, MemberModifier)
        <Term(2, "rtype")> Friend Shared __Term2 As ReturnType
        <Term(3, "name")> Friend Shared __Term3 As MemberName
        <Term(4, "tparams")> Friend Shared __Term4 As ICollection(Of lit0, lit1, TypeParameterList)
        <Term(5)> Friend Shared __Term5 As OParen
        <Term(6)> Friend Shared __Term6 As ErrorToken
      End Class
      ''' <summary>
      ''' Recovery form: the parameter list closed normally, but an ErrorToken came where
      ''' constraints or the body would begin. The parsed signature is kept, only the constraints
      ''' are Nothing, and the header is again flagged with isError.
      ''' </summary>
      Public Class __Production2
        Shared Function __Action(ByVal attr As System.Collections.Generic.List(Of AttributeSection), ByVal mods As System.Collections.Generic.List(Of MemberModifierCode), ByVal rtype As IScopeExpression, ByVal name As TypeMembers.MemberName, ByVal tparams As System.Collections.Generic.List(Of Types.TypeParameter), ByVal fparams As TypeMembers.SignatureDeclaration) As TypeMembers.MethodHeader
          Dim result As TypeMembers.MethodHeader = TypeMembers.CreateMethodHeader(attr, mods, rtype, name, tparams, fparams, Nothing)
          result.isError = True
          Return result
        End Function
        <Term(0, "attr")> Friend Shared __Term0 As ICollection(Of lit0, lit1, Attributes)
        <Term(1, "mods")> Friend Shared __Term1 As ICollection(Of lit0, Unbounded, MemberModifier)
        <Term(2, "rtype")> Friend Shared __Term2 As ReturnType
        <Term(3, "name")> Friend Shared __Term3 As MemberName
        <Term(4, "tparams")> Friend Shared __Term4 As ICollection(Of lit0, lit1, TypeParameterList)
        <Term(5)> Friend Shared __Term5 As OParen
        <Term(6, "fparams")> Friend Shared __Term6 As ICollection(Of lit0, lit1, FormalParameterList)
        <Term(7)> Friend Shared __Term7 As CParen
        <Term(8)> Friend Shared __Term8 As ErrorToken
      End Class
    End Class

    ' Return type
    <Syntax()> Public Class ReturnType
      Public Shared __ReturnType As IScopeExpression
      ''' <summary>
      ''' Declares no __Action and holds one unnamed Type term, unlike __Production1, which builds
      ''' its result in code.
      ''' </summary>
      Public Class __Production0
        <Term(0)> Friend Shared __Term0 As Type
      End Class
      Public Class __Production1
        ''' <summary>
        ''' The void keyword is mapped to the parsed scope expression System.Void. A void method and
        ''' a destructor therefore carry the same kind of return-type value, not a special marker.
        ''' </summary>
        Shared Function __Action() As IScopeExpression
          Dim result As IScopeExpression = Scopes.ParseScopeExpression("System.Void")
          Return result
        End Function
        <Term(0)> Friend Shared __Term0 As VoidKeyword
      End Class
    End Class

    ' Member name
    <Syntax()> Public Class MemberName
      Public Shared __ReturnType As TypeMembers.MemberName
      Public Class __Production0
        ''' <summary>
        ''' Plain member name made from one identifier token, as in "Run".
        ''' </summary>
        Shared Function __Action(ByVal id As ParseTokenReference) As TypeMembers.MemberName
          Dim result As TypeMembers.MemberName = TypeMembers.CreateMemberName(id)
          Return result
        End Function
        <Term(0, "id")> Friend Shared __Term0 As Identifier
      End Class
      Public Class __Production1
        ''' <summary>
        ''' Qualified member name: a ScopeType prefix, a dot and then the identifier, as in an
        ''' explicit interface implementation such as IDisposable.Dispose. The prefix reaches
        ''' CreateMemberName as a separate argument instead of being joined into the identifier.
        ''' </summary>
        Shared Function __Action(ByVal prefix As IScopeExpression, ByVal id As ParseTokenReference) As TypeMembers.MemberName
          Dim result As TypeMembers.MemberName = TypeMembers.CreateMemberName(prefix, id)
          Return result
        End Function
        <Term(0, "prefix")> Friend Shared __Term0 As ScopeType
        ''' <summary>
        ''' The dot is unnamed, so it adds no value of its own; the MemberAccessNotification
        ''' attribute is attached only to this term.
        ''' </summary>
        <Term(1), MemberAccessNotification()> Friend Shared __Term1 As Dot
        <Term(2, "id")> Friend Shared __Term2 As Identifier
      End Class
    End Class

    ' Method body
    <Syntax()> Public Class MethodBody
      Public Shared __ReturnType As Statements.Block
      ''' <summary>
      ''' Declares no __Action; the body is the single TopLevelBlock term.
      ''' </summary>
      Public Class __Production0
        <Term(0)> Friend Shared __Term0 As TopLevelBlock
      End Class
      Public Class __Production1
        Shared Function __Action() As Statements.Block
          ' A body of only ";" yields Nothing. A MethodDeclaration built from it holds a null
          ' Block, so code that walks method bodies has to test for Nothing first.
          Dim result As Statements.Block = Nothing
          Return result
        End Function
        <Term(0)> Friend Shared __Term0 As Semicolon
      End Class
    End Class

    ' Formal parameter list
    <Syntax()> Public Class FormalParameterList
      Public Shared __ReturnType As TypeMembers.SignatureDeclaration
      ''' <summary>
      ''' Three alternative shapes cover a parameter list: fixed parameters only, fixed parameters
      ''' followed by a params array, or a params array alone. Each shape calls its own
      ''' CreateSignatureDeclaration overload.
      ''' </summary>
      Public Class __Production0
        Shared Function __Action(ByVal fparams As System.Collections.Generic.List(Of TypeMembers.FixedParameter)) As TypeMembers.SignatureDeclaration
          Dim result As TypeMembers.SignatureDeclaration = TypeMembers.CreateSignatureDeclaration(fparams)
          Return result
        End Function
        <Term(0, "fparams")> Friend Shared __Term0 As FixedParameters
      End Class
      ''' <summary>
      ''' The params array can appear only after a comma at the end of the fixed parameters, so the
      ''' grammar itself keeps it last. "int a, params object[] rest" takes this production; "params
      ''' object[] rest, int a" matches none of the three.
      ''' </summary>
      Public Class __Production1
        Shared Function __Action(ByVal fparams As System.Collections.Generic.List(Of TypeMembers.FixedParameter), ByVal pary As TypeMembers.ParameterArray) As TypeMembers.SignatureDeclaration
          Dim result As TypeMembers.SignatureDeclaration = TypeMembers.CreateSignatureDeclaration(fparams, pary)
          Return result
        End Function
        <Term(0, "fparams")> Friend Shared __Term0 As FixedParameters
        <Term(1)> Friend Shared __Term1 As Comma
        <Term(2, "pary")> Friend Shared __Term2 As ParameterArray
      End Class
      Public Class __Production2
        ''' <summary>
        ''' A list that is only a params array, as in Main(params string[] args), uses the overload
        ''' that takes no fixed parameters.
        ''' </summary>
        Shared Function __Action(ByVal pary As TypeMembers.ParameterArray) As TypeMembers.SignatureDeclaration
          Dim result As TypeMembers.SignatureDeclaration = TypeMembers.CreateSignatureDeclaration(pary)
          Return result
        End Function
        <Term(0, "pary")> Friend Shared __Term0 As ParameterArray
      End Class
    End Class
    ''' <summary>
    ''' Built by left recursion: the first parameter starts a list and each later ", parameter" adds
    ''' to it. Order therefore follows the source text.
    ''' </summary>
    <Syntax()> Public Class FixedParameters
      Public Shared __ReturnType As System.Collections.Generic.List(Of TypeMembers.FixedParameter)
      Public Class __Production0
        Shared Function __Action(ByVal item As TypeMembers.FixedParameter) As System.Collections.Generic.List(Of TypeMembers.FixedParameter)
          ' Base case: a one-element list holding the first parameter.
          Dim result As List(Of TypeMembers.FixedParameter) = RuntimeUtilities.MakeList(Of TypeMembers.FixedParameter)(item)
          Return result
        End Function
        <Term(0, "item")> Friend Shared __Term0 As FixedParameter
      End Class
      Public Class __Production1
        ''' <summary>
        ''' Recursive case. For "int a, ref string b, long c", the list [a] becomes [a, b] and then
        ''' [a, b, c], each step passing the list so far and the next item to ListAppend.
        ''' </summary>
        Shared Function __Action(ByVal list As System.Collections.Generic.List(Of TypeMembers.FixedParameter), ByVal item As TypeMembers.FixedParameter) As System.Collections.Generic.List(Of TypeMembers.FixedParameter)
          Dim result As List(Of TypeMembers.FixedParameter) = RuntimeUtilities.ListAppend(Of TypeMembers.FixedParameter)(list, item)
          Return result
        End Function
        <Term(0, "list")> Friend Shared __Term0 As FixedParameters
        <Term(1)> Friend Shared __Term1 As Comma
        <Term(2, "item")> Friend Shared __Term2 As FixedParameter
      End Class
    End Class

    <Syntax()> Public Class FixedParameter
      Public Shared __ReturnType As TypeMembers.FixedParameter
      Public Class __Production0
        ''' <summary>
        ''' The modifier comes in as Nullable(Of VariableProperty) because the modifier term may be
        ''' absent.
        ''' </summary>
        Shared Function __Action(ByVal attr As System.Collections.Generic.List(Of AttributeSection), ByVal [mod] As System.Nullable(Of VariableProperty), ByVal ptype As IScopeExpression, ByVal id As ParseTokenReference) As TypeMembers.FixedParameter
          ' GetValueOrDefault turns a missing modifier into VariableProperty.None. "int x" gives
          ' None, while "ref int x" gives Ref from ParameterModifier.
          Dim result As New TypeMembers.FixedParameter(attr, [mod].GetValueOrDefault(VariableProperty.None), ptype, id)
          Return result
        End Function
        <Term(0, "attr")> Friend Shared __Term0 As ICollection(Of lit0, lit1, Attributes)
        <Term(1, "mod")> Friend Shared __Term1 As ICollection(Of lit0, lit1, ParameterModifier)
        <Term(2, "ptype")> Friend Shared __Term2 As Type
        <Term(3, "id")> Friend Shared __Term3 As Identifier
      End Class
    End Class

    ' Parameter modifier
    <Syntax(SyntaxModifiers.List)> Public Class ParameterModifier
      Public Shared __ReturnType As VariableProperty
      Public Class __Production0
        ''' <summary>
        ''' Each modifier keyword maps to one VariableProperty value: ref gives Ref here and out
        ''' gives Out below; no other keyword is accepted.
        ''' </summary>
        Shared Function __Action() As VariableProperty
          Dim result As VariableProperty = VariableProperty.Ref
          Return result
        End Function
        <Term(0)> Friend Shared __Term0 As RefKeyword
      End Class
      Public Class __Production1
        Shared Function __Action() As VariableProperty
          Dim result As VariableProperty = VariableProperty.Out
          Return result
        End Function
        <Term(0)> Friend Shared __Term0 As OutKeyword
      End Class
    End Class

    ' Parameter array
    <Syntax()> Public Class ParameterArray
      Public Shared __ReturnType As TypeMembers.ParameterArray
      Public Class __Production0
        ''' <summary>
        ''' The type slot takes an ArrayTypeExpression from the ArrayType term, so "params int x"
        ''' fails to match; only a genuine array type such as int[] can follow params.
        ''' </summary>
        Shared Function __Action(ByVal attr As System.Collections.Generic.List(Of AttributeSection), ByVal atype As Types.ArrayTypeExpression, ByVal id As ParseTokenReference) As TypeMembers.ParameterArray
          Dim result As New TypeMembers.ParameterArray(attr, atype, id)
          Return result
        End Function
        <Term(0, "attr")> Friend Shared __Term0 As ICollection(Of lit0, lit1, Attributes)
        <Term(1)> Friend Shared __Term1 As ParamsKeyword
        <Term(2, "atype")> Friend Shared __Term2 As ArrayType
        <Term(3, "id")> Friend Shared __Term3 As Identifier
      End Class
    End Class

#End Region

#Region "Properties"

    ' Property declaration
    <Syntax(), Nest()> Public Class PropertyDeclaration
      ''' <summary>
      ''' A property is attributes, modifiers, a type and a member name, then an accessor list
      ''' between braces. Because MemberName allows a qualified prefix, "int IFoo.Count { get; }" is
      ''' accepted too.
      ''' </summary>
      Public Shared __ReturnType As TypeMembers.PropertyDeclaration
      Public Class __Production0
        Shared Function __Action(ByVal attr As System.Collections.Generic.List(Of AttributeSection), ByVal mods As System.Collections.Generic.List(Of MemberModifierCode), ByVal ptype As IScopeExpression, ByVal name As TypeMembers.MemberName, ByVal decls As System.Collections.Generic.List(Of TypeMembers.AccessorDeclaration)) As TypeMembers.PropertyDeclaration
          ' The accessor list from AccessorDeclarations is passed unchanged, so the get-before-set
          ' order set there is what CreatePropertyDeclaration receives.
          Dim result As TypeMembers.PropertyDeclaration = TypeMembers.CreatePropertyDeclaration(attr, mods, ptype, name, decls)
          Return result
        End Function
        <Term(0, "attr")> Friend Shared __Term0 As ICollection(Of lit0, lit1, Attributes)
        <Term(1, "mods")> Friend Shared __Term1 As ICollection(Of lit0, Unbounded, MemberModifier)
        <Term(2, "ptype")> Friend Shared __Term2 As Type
        <Term(3, "name")> Friend Shared __Term3 As MemberName
        ''' <summary>
        ''' The brace terms are unnamed and carry FormatScope attributes, All on the opening brace
        ''' and End on the closing one; they give no value to __Action.
        ''' </summary>
        <Term(4), FormatScope(FormatScopeType.All)> Friend Shared __Term4 As OBrace
        <Term(5, "decls")> Friend Shared __Term5 As AccessorDeclarations
        <Term(6), FormatScope(FormatScopeType.End)> Friend Shared __Term6 As CBrace
      End Class
    End Class

    ' Accessor declarations
    <Syntax()> Public Class AccessorDeclarations
      Public Shared __ReturnType As System.Collections.Generic.List(Of TypeMembers.AccessorDeclaration)
      ''' <summary>
      ''' Four productions accept get alone, get then set, set alone, and set then get. A pair that
      ''' repeats the same accessor, such as "get; get;", matches none of them.
      ''' </summary>
      Public Class __Production0
        Shared Function __Action(ByVal gdecl As TypeMembers.AccessorDeclaration) As System.Collections.Generic.List(Of TypeMembers.AccessorDeclaration)
          ' A one-element list. Its position does not show whether it is a getter or a setter, so
          ' readers must check the AccessorType stored in the declaration.
          Dim result As List(Of TypeMembers.AccessorDeclaration) = RuntimeUtilities.MakeList(Of TypeMembers.AccessorDeclaration)(gdecl)
          Return result
        End Function
        <Term(0, "gdecl")> Friend Shared __Term0 As GetAccessorDeclaration
      End Class
      Public Class __Production1
        Shared Function __Action(ByVal gdecl As TypeMembers.AccessorDeclaration, ByVal sdecl As TypeMembers.AccessorDeclaration) As System.Collections.Generic.List(Of TypeMembers.AccessorDeclaration)
          Dim result As List(Of TypeMembers.AccessorDeclaration) = RuntimeUtilities.MakeList(Of TypeMembers.AccessorDeclaration)(gdecl, sdecl)
          Return result
        End Function
        <Term(0, "gdecl")> Friend Shared __Term0 As GetAccessorDeclaration
        <Term(1, "sdecl")> Friend Shared __Term1 As SetAccessorDeclaration
      End Class
      Public Class __Production2
        Shared Function __Action(ByVal sdecl As TypeMembers.AccessorDeclaration) As System.Collections.Generic.List(Of TypeMembers.AccessorDeclaration)
          Dim result As List(Of TypeMembers.AccessorDeclaration) = RuntimeUtilities.MakeList(Of TypeMembers.AccessorDeclaration)(sdecl)
          Return result
        End Function
        <Term(0, "sdecl")> Friend Shared __Term0 As SetAccessorDeclaration
      End Class
      Public Class __Production3
        ''' <summary>
        ''' Source order is set then get, but the list is built as (gdecl, sdecl). Whenever both
        ''' accessors exist, the getter is first: "set; get;" yields [get, set], the same as "get;
        ''' set;".
        ''' </summary>
        Shared Function __Action(ByVal sdecl As TypeMembers.AccessorDeclaration, ByVal gdecl As TypeMembers.AccessorDeclaration) As System.Collections.Generic.List(Of TypeMembers.AccessorDeclaration)
          Dim result As List(Of TypeMembers.AccessorDeclaration) = RuntimeUtilities.MakeList(Of TypeMembers.AccessorDeclaration)(gdecl, sdecl)
          Return result
        End Function
        <Term(0, "sdecl")> Friend Shared __Term0 As SetAccessorDeclaration
        <Term(1, "gdecl")> Friend Shared __Term1 As GetAccessorDeclaration
      End Class
    End Class

    ' Get accessor declaration
    <Syntax()> Public Class GetAccessorDeclaration
      Public Shared __ReturnType As TypeMembers.AccessorDeclaration
      Public Class __Production0
        ''' <summary>
        ''' Tags the declaration with AccessorType.Get. That tag, not the list position, is the only
        ''' record of the accessor's kind.
        ''' </summary>
        Shared Function __Action(ByVal attr As System.Collections.Generic.List(Of AttributeSection), ByVal mods As System.Collections.Generic.List(Of MemberModifierCode), ByVal body As Statements.Block) As TypeMembers.AccessorDeclaration
          Dim result As TypeMembers.AccessorDeclaration = TypeMembers.CreateAccessorDeclaration(AccessorType.Get, attr, mods, body)
          Return result
        End Function
        <Term(0, "attr")> Friend Shared __Term0 As ICollection(Of lit0, lit1, Attributes)
        <Term(1, "mods")> Friend Shared __Term1 As ICollection(Of lit0, Unbounded, MemberModifier)
        <Term(2)> Friend Shared __Term2 As GetKeyword
        <Term(3, "body")> Friend Shared __Term3 As AccessorBody
      End Class
    End Class

    ' Set accessor declaration
    <Syntax()> Public Class SetAccessorDeclaration
      Public Shared __ReturnType As TypeMembers.AccessorDeclaration
      Public Class __Production0
        ''' <summary>
        ''' Same shape as GetAccessorDeclaration, but built with AccessorType.Set.
        ''' </summary>
        Shared Function __Action(ByVal attr As System.Collections.Generic.List(Of AttributeSection), ByVal mods As System.Collections.Generic.List(Of MemberModifierCode), ByVal body As Statements.Block) As TypeMembers.AccessorDeclaration
          Dim result As TypeMembers.AccessorDeclaration = TypeMembers.CreateAccessorDeclaration(AccessorType.Set, attr, mods, body)
          Return result
        End Function
        <Term(0, "attr")> Friend Shared __Term0 As ICollection(Of lit0, lit1, Attributes)
        <Term(1, "mods")> Friend Shared __Term1 As ICollection(Of lit0, Unbounded, MemberModifier)
        <Term(2)> Friend Shared __Term2 As SetKeyword
        <Term(3, "body")> Friend Shared __Term3 As AccessorBody
      End Class
    End Class

    ' Accessor body
    <Syntax()> Public Class AccessorBody
      Public Shared __ReturnType As Statements.Block
      ''' <summary>
      ''' Declares no __Action; the accessor body is the single TopLevelBlock term.
      ''' </summary>
      Public Class __Production0
        <Term(0)> Friend Shared __Term0 As TopLevelBlock
      End Class
      Public Class __Production1
        Shared Function __Action() As Statements.Block
          ' An accessor written as "get;" or "set;" gets a Nothing body, just as a bodiless method
          ' does in MethodBody, so every accessor consumer has to allow for a null Block.
          Dim result As Statements.Block = Nothing
          Return result
        End Function
        <Term(0)> Friend Shared __Term0 As Semicolon
      End Class
    End Class

#End Region

#End Region

#End Region

  End Class
End Namespace
