' Defines C# grammar rules for attribute sections and their arguments, for boolean, null and
' string literals, and for a set of type and expression keywords, all as nested classes of
' CSharpModule. Each rule class holds one nested __ProductionN class per alternative. Its shared
' fields marked with Term list the symbols in order, and a name given in Term matches a parameter
' of that production's __Action, which builds the rule's result of the type declared by
' __ReturnType. Values flow bottom-up: keywords give attribute targets, arguments are gathered
' into lists, lists feed Attribute and AttributeSectionDef, and sections repeat under Attributes.
Option Explicit On
Option Infer Off
Option Strict On

Imports System
Imports System.Collections.Generic
Imports Microsoft.Modeling
Imports Microsoft.Modeling.RuntimeUtilities
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages
Imports Microsoft.Modeling.Authoring.Classifications

Namespace Languages
Partial Public Class CSharpModule
 ' Attributes :=
 '  | AttributeSectionDef+
 ' ;
 Partial Public Class Attributes
  ''' <summary>
  ''' Single alternative matching one or more attribute sections in a row, as the + in the grammar
  ''' comment shows; with no __Action declared here, this part builds no value of its own.
  ''' </summary>
  Public Class __Production0
   ''' <summary>
   ''' The lit1 and Unbounded bounds match the + in the rule text, so a run of zero sections does
   ''' not satisfy this term.
   ''' </summary>
   <Term(0)> Friend Shared __Term0 As Microsoft.Modeling.Languages.ICollection(Of lit1, Unbounded, AttributeSectionDef)
  End Class
 End Class
 ' AttributeSection :=
 '  | OSquare tgt:AttributeTarget? attrs:AttributeList Comma? CSquare
 ' ;
 <Syntax()> Public Class AttributeSectionDef
  ''' <summary>
  ''' The rule cannot be named AttributeSection inside CSharpModule without that name resolving to
  ''' the nested rule class instead of the AttributeSection result type used here.
  ''' </summary>
  Public Shared __ReturnType As AttributeSection
  Public Class __Production0
   <Term(0)> Friend Shared __Term0 As OSquare
   ''' <summary>
   ''' Bounds lit0 and lit1 match the ? in the rule text, so the target prefix may be absent; the
   ''' action then receives the target as an empty nullable.
   ''' </summary>
   <Term(1, "tgt")> Friend Shared __Term1 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, AttributeTarget)
   <Term(2, "attrs")> Friend Shared __Term2 As AttributeList
   ''' <summary>
   ''' An optional trailing comma before the closing bracket, as in [A, B,]; it is unnamed, so it
   ''' passes nothing to __Action.
   ''' </summary>
   <Term(3)> Friend Shared __Term3 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, Comma)
   <Term(4)> Friend Shared __Term4 As CSquare
   ''' <summary>
   ''' Only the named terms tgt and attrs reach this action; the brackets and optional comma are
   ''' matched but carry no value.
   ''' </summary>
   Public Shared Shadows Function __Action(
           ByVal tgt As EAttributeTargets?, 
           ByVal attrs As List(Of AttributeBase)
          ) As AttributeSection
    ' With no target prefix, as in [Obsolete], tgt has no value and GetValueOrDefault supplies the
    ' zero value of EAttributeTargets; with [return: X] it supplies ReturnValue from
    ' AttributeTargetName.
    Dim result As AttributeSection = New AttributeSection(tgt.GetValueOrDefault(), attrs)
    Return result
   End Function
  End Class
 End Class
 ' AttributeTarget :=
 '  | attrName:AttributeTargetName Colon - ( result = attrName )
 ' ;
 <Syntax()> Public Class AttributeTarget
  ''' <summary>
  ''' The type matches the nullable tgt parameter of the AttributeSectionDef action, which is how a
  ''' parsed target reaches the section.
  ''' </summary>
  Public Shared __ReturnType As EAttributeTargets
  Public Class __Production0
   <Term(0, "attrName")> Friend Shared __Term0 As AttributeTargetName
   <Term(1)> Friend Shared __Term1 As Colon
   ''' <summary>
   ''' The colon is required by the grammar but dropped here; the result is just the enum chosen by
   ''' AttributeTargetName.
   ''' </summary>
   Public Shared Shadows Function __Action(
           ByVal attrName As EAttributeTargets
          ) As EAttributeTargets
    Dim result As EAttributeTargets = attrName
    Return result
   End Function
  End Class
 End Class
 ' AttributeTargetName :=
 '  | FieldKeyword - ( result = EAttributeTargets.Field )
 '  | EventKeyword - ( result = EAttributeTargets.Event )
 '  | MethodKeyword - ( result = EAttributeTargets.Method )
 '  | ParamKeyword - ( result = EAttributeTargets.Parameter )
 '  | PropertyKeyword - ( result = EAttributeTargets.Property )
 '  | ReturnKeyword - ( result = EAttributeTargets.ReturnValue )
 '  | TypeKeyword - ( result = EAttributeTargets.Type )
 ' ;
 <Syntax()> Public Class AttributeTargetName
  ''' <summary>
  ''' Each keyword alternative maps to a fixed enum member and takes no parameters, since the
  ''' matched keyword token itself carries no needed value.
  ''' </summary>
  Public Shared __ReturnType As EAttributeTargets
  Public Class __Production0
   <Term(0)> Friend Shared __Term0 As FieldKeyword
   Public Shared Shadows Function __Action(
          ) As EAttributeTargets
    Dim result As EAttributeTargets = EAttributeTargets.Field
    Return result
   End Function
  End Class
  Public Class __Production1
   <Term(0)> Friend Shared __Term0 As EventKeyword
   Public Shared Shadows Function __Action(
          ) As EAttributeTargets
    Dim result As EAttributeTargets = EAttributeTargets.Event
    Return result
   End Function
  End Class
  Public Class __Production2
   <Term(0)> Friend Shared __Term0 As MethodKeyword
   Public Shared Shadows Function __Action(
          ) As EAttributeTargets
    Dim result As EAttributeTargets = EAttributeTargets.Method
    Return result
   End Function
  End Class
  ''' <summary>
  ''' The source keyword param maps to Parameter, so the enum member name differs from the text
  ''' written in the attribute target.
  ''' </summary>
  Public Class __Production3
   <Term(0)> Friend Shared __Term0 As ParamKeyword
   Public Shared Shadows Function __Action(
          ) As EAttributeTargets
    Dim result As EAttributeTargets = EAttributeTargets.Parameter
    Return result
   End Function
  End Class
  Public Class __Production4
   <Term(0)> Friend Shared __Term0 As PropertyKeyword
   Public Shared Shadows Function __Action(
          ) As EAttributeTargets
    Dim result As EAttributeTargets = EAttributeTargets.Property
    Return result
   End Function
  End Class
  ''' <summary>
  ''' The keyword return maps to ReturnValue, not to a member named after the keyword.
  ''' </summary>
  Public Class __Production5
   <Term(0)> Friend Shared __Term0 As ReturnKeyword
   Public Shared Shadows Function __Action(
          ) As EAttributeTargets
    Dim result As EAttributeTargets = EAttributeTargets.ReturnValue
    Return result
   End Function
  End Class
  Public Class __Production6
   <Term(0)> Friend Shared __Term0 As TypeKeyword
   Public Shared Shadows Function __Action(
          ) As EAttributeTargets
    Dim result As EAttributeTargets = EAttributeTargets.Type
    Return result
   End Function
  End Class
 End Class
 ' AttributeList :=
 '  | item:Attribute - ( result = MakeListOp( item ) )
 '  | list:AttributeList Comma item:Attribute - ( result = list $ + item )
 ' ;
 <Syntax()> Public Class AttributeList
  ''' <summary>
  ''' Each item in the list is held as AttributeBase, while the Attribute rule yields EAttribute, so
  ''' both alternatives convert the item on the way in.
  ''' </summary>
  Public Shared __ReturnType As List(Of AttributeBase)
  Public Class __Production0
   <Term(0, "item")> Friend Shared __Term0 As Attribute
   Public Shared Shadows Function __Action(
           ByVal item As EAttribute
          ) As List(Of AttributeBase)
    ' First alternative starts the list: for [A, B, C] the leftmost A is matched here and yields a
    ' one-element list.
    Dim result As List(Of AttributeBase) = MakeListOp(Of AttributeBase)([item])
    Return result
   End Function
  End Class
  ''' <summary>
  ''' Left-recursive alternative: for A, B, C the parser builds [A], then appends B, then C, so the
  ''' list keeps source order.
  ''' </summary>
  Public Class __Production1
   <Term(0, "list")> Friend Shared __Term0 As AttributeList
   <Term(1)> Friend Shared __Term1 As Comma
   <Term(2, "item")> Friend Shared __Term2 As Attribute
   Public Shared Shadows Function __Action(
           ByVal list As List(Of AttributeBase), 
           ByVal item As EAttribute
          ) As List(Of AttributeBase)
    ' The CType conversion makes the appended item fit the AttributeBase element type that
    ' __ReturnType declares.
    Dim result As List(Of AttributeBase) = ListAppend([list], CType([item], AttributeBase))
    Return result
   End Function
  End Class
 End Class
 ' Attribute :=
 '  | atype:ScopeType args:AttributeArguments? - ( result = New EAttribute( atype, args ) )
 ' ;
 <Syntax()> Public Class Attribute
  ''' <summary>
  ''' EAttribute is the result type; this rule class is named Attribute, and the AttributeList
  ''' action receives EAttribute values from it.
  ''' </summary>
  Public Shared __ReturnType As EAttribute
  Public Class __Production0
   <Term(0, "atype")> Friend Shared __Term0 As ScopeType
   ''' <summary>
   ''' Bounds lit0 and lit1 make the parenthesized argument part optional, so a bare name such as
   ''' Serializable still matches.
   ''' </summary>
   <Term(1, "args")> Friend Shared __Term1 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, AttributeArguments)
   Public Shared Shadows Function __Action(
           ByVal atype As IScopeExpression, 
           ByVal args As List(Of AttributeArgument)
          ) As EAttribute
    ' atype is the attribute's type name as parsed by ScopeType, and args is the combined
    ' positional and named list from AttributeArguments.
    Dim result As EAttribute = New EAttribute(atype, args)
    Return result
   End Function
  End Class
 End Class
 ' AttributeArguments :=
 '  | OParen pargs:PositionalArgumentList? CParen - ( result = pargs )
 '  | OParen pargs:PositionalArgumentList Comma nargs:NamedArgumentList CParen - ( result = pargs $ + nargs )
 '  | OParen nargs:NamedArgumentList CParen - ( result = nargs )
 ' ;
 <Syntax()> Public Class AttributeArguments
  ''' <summary>
  ''' All three alternatives return one flat list of AttributeArgument, so callers of this rule do
  ''' not see which form was written.
  ''' </summary>
  Public Shared __ReturnType As List(Of AttributeArgument)
  Public Class __Production0
   <Term(0)> Friend Shared __Term0 As OParen
   ''' <summary>
   ''' Positional arguments are optional in this alternative, so empty parentheses, as in
   ''' Obsolete(), also match it.
   ''' </summary>
   <Term(1, "pargs")> Friend Shared __Term1 As Microsoft.Modeling.Languages.ICollection(Of lit0, lit1, PositionalArgumentList)
   <Term(2)> Friend Shared __Term2 As CParen
   Public Shared Shadows Function __Action(
           ByVal pargs As List(Of AttributeArgument)
          ) As List(Of AttributeArgument)
    Dim result As List(Of AttributeArgument) = pargs
    Return result
   End Function
  End Class
  ''' <summary>
  ''' Mixed form: positional arguments must come first, then a comma, then named ones; named
  ''' followed by positional is not accepted by any alternative here.
  ''' </summary>
  Public Class __Production1
   <Term(0)> Friend Shared __Term0 As OParen
   <Term(1, "pargs")> Friend Shared __Term1 As PositionalArgumentList
   <Term(2)> Friend Shared __Term2 As Comma
   <Term(3, "nargs")> Friend Shared __Term3 As NamedArgumentList
   <Term(4)> Friend Shared __Term4 As CParen
   Public Shared Shadows Function __Action(
           ByVal pargs As List(Of AttributeArgument), 
           ByVal nargs As List(Of AttributeArgument)
          ) As List(Of AttributeArgument)
    ' For (1, 2, Name = 3) pargs holds two positional entries and nargs one named entry; the
    ' concatenation yields three entries with the positional ones first.
    Dim result As List(Of AttributeArgument) = ListConcatenate([pargs], nargs)
    Return result
   End Function
  End Class
  ''' <summary>
  ''' Named-only form, such as (Name = 3), returns the named list as it stands.
  ''' </summary>
  Public Class __Production2
   <Term(0)> Friend Shared __Term0 As OParen
   <Term(1, "nargs")> Friend Shared __Term1 As NamedArgumentList
   <Term(2)> Friend Shared __Term2 As CParen
   Public Shared Shadows Function __Action(
           ByVal nargs As List(Of AttributeArgument)
          ) As List(Of AttributeArgument)
    Dim result As List(Of AttributeArgument) = nargs
    Return result
   End Function
  End Class
 End Class
 ' PositionalArgumentList :=
 '  | item:PositionalArgument - ( result = MakeList( item ) )
 '  | list:PositionalArgumentList Comma item:PositionalArgument - ( result = list $op+ item )
 ' ;
 <Syntax()> Public Class PositionalArgumentList
  ''' <summary>
  ''' Positional and named lists share the AttributeArgument element type, which lets
  ''' AttributeArguments join them into one list.
  ''' </summary>
  Public Shared __ReturnType As List(Of AttributeArgument)
  Public Class __Production0
   <Term(0, "item")> Friend Shared __Term0 As PositionalArgument
   Public Shared Shadows Function __Action(
           ByVal item As AttributeArgument
          ) As List(Of AttributeArgument)
    ' Starts the list from the first positional argument; later ones are added by the recursive
    ' alternative below.
    Dim result As List(Of AttributeArgument) = MakeList(item)
    Return result
   End Function
  End Class
  Public Class __Production1
   <Term(0, "list")> Friend Shared __Term0 As PositionalArgumentList
   <Term(1)> Friend Shared __Term1 As Comma
   <Term(2, "item")> Friend Shared __Term2 As PositionalArgument
   Public Shared Shadows Function __Action(
           ByVal list As List(Of AttributeArgument), 
           ByVal item As AttributeArgument
          ) As List(Of AttributeArgument)
    ' For (1, 2, 3) the list grows from [1] to [1, 2] to [1, 2, 3], keeping source order.
    Dim result As List(Of AttributeArgument) = ListAppendOp([list], item)
    Return result
   End Function
  End Class
 End Class
 ' PositionalArgument :=
 '  | expr:AttributeArgumentExpression - ( result = New AttributeArgument( expr ) )
 ' ;
 <Syntax()> Public Class PositionalArgument
  ''' <summary>
  ''' A positional argument is built from an expression alone, while NamedArgument uses the
  ''' two-parameter constructor that also takes the name.
  ''' </summary>
  Public Shared __ReturnType As AttributeArgument
  Public Class __Production0
   <Term(0, "expr")> Friend Shared __Term0 As AttributeArgumentExpression
   Public Shared Shadows Function __Action(
           ByVal [expr] As IExpression
          ) As AttributeArgument
    ' No name is given here, which is what tells a positional argument apart from a named one
    ' built by NamedArgument.
    Dim result As AttributeArgument = New AttributeArgument([expr])
    Return result
   End Function
  End Class
 End Class
 ' NamedArgumentList :=
 '  | item:NamedArgument - ( result = MakeList( item ) )
 '  | list:NamedArgumentList Comma item:NamedArgument - ( result = list $op+ item )
 ' ;
 <Syntax()> Public Class NamedArgumentList
  ''' <summary>
  ''' Same left-recursive shape as PositionalArgumentList, but each item comes from NamedArgument.
  ''' </summary>
  Public Shared __ReturnType As List(Of AttributeArgument)
  Public Class __Production0
   <Term(0, "item")> Friend Shared __Term0 As NamedArgument
   Public Shared Shadows Function __Action(
           ByVal item As AttributeArgument
          ) As List(Of AttributeArgument)
    Dim result As List(Of AttributeArgument) = MakeList(item)
    Return result
   End Function
  End Class
  Public Class __Production1
   <Term(0, "list")> Friend Shared __Term0 As NamedArgumentList
   <Term(1)> Friend Shared __Term1 As Comma
   <Term(2, "item")> Friend Shared __Term2 As NamedArgument
   Public Shared Shadows Function __Action(
           ByVal list As List(Of AttributeArgument), 
           ByVal item As AttributeArgument
          ) As List(Of AttributeArgument)
    ' For (A = 1, B = 2) the list grows from [A = 1] to [A = 1, B = 2].
    Dim result As List(Of AttributeArgument) = ListAppendOp([list], item)
    Return result
   End Function
  End Class
 End Class
 ' NamedArgument :=
 '  | id:Identifier EqualsToken expr:AttributeArgumentExpression - ( result = New AttributeArgument( id, expr ) )
 ' ;
 <Syntax()> Public Class NamedArgument
  ''' <summary>
  ''' The equals sign is matched but unnamed, so only the identifier token and the value expression
  ''' reach the action.
  ''' </summary>
  Public Shared __ReturnType As AttributeArgument
  Public Class __Production0
   <Term(0, "id")> Friend Shared __Term0 As Identifier
   <Term(1)> Friend Shared __Term1 As EqualsToken
   <Term(2, "expr")> Friend Shared __Term2 As AttributeArgumentExpression
   Public Shared Shadows Function __Action(
           ByVal id As ParseTokenReference, 
           ByVal [expr] As IExpression
          ) As AttributeArgument
    ' id stays a ParseTokenReference rather than a string, so the argument keeps the token
    ' reference of the name as parsed.
    Dim result As AttributeArgument = New AttributeArgument([id], [expr])
    Return result
   End Function
  End Class
 End Class
 ' AttributeArgumentExpression :=
 '  | Expression
 ' ;
 <Syntax()> Public Class AttributeArgumentExpression
  ''' <summary>
  ''' Declares IExpression, the type both PositionalArgument and NamedArgument receive as expr; the
  ''' single production below has no __Action and passes Expression straight through.
  ''' </summary>
  Public Shared __ReturnType As IExpression
  Public Class __Production0
   <Term(0)> Friend Shared __Term0 As Expression
  End Class
 End Class
 ' BooleanLiteral :=
 '  | TrueKeyword - ( result = "true" )
 '  | FalseKeyword - ( result = "false" )
 ' ;
 <Syntax()> Public Class BooleanLiteral
  ''' <summary>
  ''' Both alternatives return fixed lowercase text rather than the matched token.
  ''' </summary>
  Public Shared __ReturnType As String
  Public Class __Production0
   <Term(0)> Friend Shared __Term0 As TrueKeyword
   Public Shared Shadows Function __Action(
          ) As String
    ' The result is the C# spelling of the literal, independent of how the keyword token was
    ' matched.
    Dim result As String = "true"
    Return result
   End Function
  End Class
  Public Class __Production1
   <Term(0)> Friend Shared __Term0 As FalseKeyword
   Public Shared Shadows Function __Action(
          ) As String
    Dim result As String = "false"
    Return result
   End Function
  End Class
 End Class
 ' NullLiteral :=
 '  | NullKeyword - ( result = "null" )
 ' ;
 <Syntax()> Public Class NullLiteral
  ''' <summary>
  ''' Returns fixed text like BooleanLiteral, so both literal rules yield String.
  ''' </summary>
  Public Shared __ReturnType As String
  Public Class __Production0
   <Term(0)> Friend Shared __Term0 As NullKeyword
   Public Shared Shadows Function __Action(
          ) As String
    Dim result As String = "null"
    Return result
   End Function
  End Class
 End Class
 ' StringLiteral :=
 '  | stringLit:RegularStringLiteral - ( result = stringLit )
 '  | stringLit:VerbatimStringLiteral - ( result = stringLit )
 ' ;
 <Syntax()> Public Class StringLiteral
  ''' <summary>
  ''' Both alternatives return the matched token unchanged, so callers receive one
  ''' ParseTokenReference for regular and verbatim strings alike.
  ''' </summary>
  Public Shared __ReturnType As ParseTokenReference
  Public Class __Production0
   <Term(0, "stringLit")> Friend Shared __Term0 As RegularStringLiteral
   Public Shared Shadows Function __Action(
           ByVal stringLit As ParseTokenReference
          ) As ParseTokenReference
    Dim result As ParseTokenReference = stringLit
    Return result
   End Function
  End Class
  ''' <summary>
  ''' A verbatim string literal yields the same result type as a regular one, with no extra
  ''' processing in this action.
  ''' </summary>
  Public Class __Production1
   <Term(0, "stringLit")> Friend Shared __Term0 As VerbatimStringLiteral
   Public Shared Shadows Function __Action(
           ByVal stringLit As ParseTokenReference
          ) As ParseTokenReference
    Dim result As ParseTokenReference = stringLit
    Return result
   End Function
  End Class
 End Class
 ''' <summary>
 ''' Keyword classes pair a Keyword attribute with a Token attribute that gives the token name and
 ''' the exact source text; the two attributes appear in either order across these classes.
 ''' </summary>
 <Keyword()> <Token(TokenModifiers.Keyword, "BoolKeyword", "bool")> Friend Class BoolKeyword
  ''' <summary>
  ''' Every keyword rule returns the matched token as a ParseTokenReference rather than a computed
  ''' value.
  ''' </summary>
  Public Shared __ReturnType As ParseTokenReference
  ' BoolKeyword :=
  '  | bool
  ' ;
  Public Class __Production0
   ''' <summary>
   ''' The single term is the literal type listed; no __Action is declared, so the production
   ''' matches only that literal.
   ''' </summary>
   <Term(0)> Friend Shared __Term0 As __lit38
  End Class
 End Class
 ''' <summary>
 ''' Same keyword pattern as BoolKeyword, here for the text void.
 ''' </summary>
 <Token(TokenModifiers.Keyword, "VoidKeyword", "void")>
 <Keyword()>
 Friend Class VoidKeyword
  Public Shared __ReturnType As ParseTokenReference
  ' VoidKeyword :=
  '  | void
  ' ;
  Public Class __Production0
   <Term(0)> Friend Shared __Term0 As __lit39
  End Class
 End Class
 ''' <summary>
 ''' Same pattern for decimal; the keywords here are Friend classes, unlike the Public rule classes
 ''' above.
 ''' </summary>
 <Token(TokenModifiers.Keyword, "DecimalKeyword", "decimal")>
 <Keyword()>
 Friend Class DecimalKeyword
  Public Shared __ReturnType As ParseTokenReference
  ' DecimalKeyword :=
  '  | decimal
  ' ;
  Public Class __Production0
   <Term(0)> Friend Shared __Term0 As __lit40
  End Class
 End Class
 <Token(TokenModifiers.Keyword, "SbyteKeyword", "sbyte")>
 <Keyword()>
 Friend Class SbyteKeyword
  Public Shared __ReturnType As ParseTokenReference
  ' SbyteKeyword :=
  '  | sbyte
  ' ;
  Public Class __Production0
   <Term(0)> Friend Shared __Term0 As __lit41
  End Class
 End Class
 <Token(TokenModifiers.Keyword, "ByteKeyword", "byte")>
 <Keyword()>
 Friend Class ByteKeyword
  Public Shared __ReturnType As ParseTokenReference
  ' ByteKeyword :=
  '  | byte
  ' ;
  Public Class __Production0
   <Term(0)> Friend Shared __Term0 As __lit42
  End Class
 End Class
 <Token(TokenModifiers.Keyword, "ShortKeyword", "short")>
 <Keyword()>
 Friend Class ShortKeyword
  Public Shared __ReturnType As ParseTokenReference
  ' ShortKeyword :=
  '  | short
  ' ;
  Public Class __Production0
   <Term(0)> Friend Shared __Term0 As __lit43
  End Class
 End Class
 ''' <summary>
 ''' Same pattern for the text ushort.
 ''' </summary>
 <Token(TokenModifiers.Keyword, "UshortKeyword", "ushort")>
 <Keyword()>
 Friend Class UshortKeyword
  Public Shared __ReturnType As ParseTokenReference
  ' UshortKeyword :=
  '  | ushort
  ' ;
  Public Class __Production0
   <Term(0)> Friend Shared __Term0 As __lit44
  End Class
 End Class
 <Token(TokenModifiers.Keyword, "IntKeyword", "int")>
 <Keyword()>
 Friend Class IntKeyword
  Public Shared __ReturnType As ParseTokenReference
  ' IntKeyword :=
  '  | int
  ' ;
  Public Class __Production0
   <Term(0)> Friend Shared __Term0 As __lit45
  End Class
 End Class
 <Token(TokenModifiers.Keyword, "UintKeyword", "uint")>
 <Keyword()>
 Friend Class UintKeyword
  Public Shared __ReturnType As ParseTokenReference
  ' UintKeyword :=
  '  | uint
  ' ;
  Public Class __Production0
   <Term(0)> Friend Shared __Term0 As __lit46
  End Class
 End Class
 <Keyword()>
 <Token(TokenModifiers.Keyword, "LongKeyword", "long")>
 Friend Class LongKeyword
  Public Shared __ReturnType As ParseTokenReference
  ' LongKeyword :=
  '  | long
  ' ;
  Public Class __Production0
   <Term(0)> Friend Shared __Term0 As __lit47
  End Class
 End Class
 ''' <summary>
 ''' Same pattern for ulong, with both attributes written on the class line.
 ''' </summary>
 <Keyword()> <Token(TokenModifiers.Keyword, "UlongKeyword", "ulong")> Friend Class UlongKeyword
  Public Shared __ReturnType As ParseTokenReference
  ' UlongKeyword :=
  '  | ulong
  ' ;
  Public Class __Production0
   <Term(0)> Friend Shared __Term0 As __lit48
  End Class
 End Class
 <Token(TokenModifiers.Keyword, "CharKeyword", "char")>
 <Keyword()>
 Friend Class CharKeyword
  Public Shared __ReturnType As ParseTokenReference
  ' CharKeyword :=
  '  | char
  ' ;
  Public Class __Production0
   <Term(0)> Friend Shared __Term0 As __lit49
  End Class
 End Class
 <Keyword()> <Token(TokenModifiers.Keyword, "FloatKeyword", "float")> Friend Class FloatKeyword
  Public Shared __ReturnType As ParseTokenReference
  ' FloatKeyword :=
  '  | float
  ' ;
  Public Class __Production0
   <Term(0)> Friend Shared __Term0 As __lit50
  End Class
 End Class
 <Keyword()> <Token(TokenModifiers.Keyword, "DoubleKeyword", "double")> Friend Class DoubleKeyword
  Public Shared __ReturnType As ParseTokenReference
  ' DoubleKeyword :=
  '  | double
  ' ;
  Public Class __Production0
   <Term(0)> Friend Shared __Term0 As __lit51
  End Class
 End Class
 <Token(TokenModifiers.Keyword, "ObjectKeyword", "object")>
 <Keyword()>
 Friend Class ObjectKeyword
  Public Shared __ReturnType As ParseTokenReference
  ' ObjectKeyword :=
  '  | object
  ' ;
  Public Class __Production0
   <Term(0)> Friend Shared __Term0 As __lit52
  End Class
 End Class
 ''' <summary>
 ''' Same pattern for string; StringKeyword is the keyword token, distinct from the StringLiteral
 ''' rule above.
 ''' </summary>
 <Keyword()> <Token(TokenModifiers.Keyword, "StringKeyword", "string")> Friend Class StringKeyword
  Public Shared __ReturnType As ParseTokenReference
  ' StringKeyword :=
  '  | string
  ' ;
  Public Class __Production0
   <Term(0)> Friend Shared __Term0 As __lit53
  End Class
 End Class
 ''' <summary>
 ''' Same pattern for the parameter modifier ref.
 ''' </summary>
 <Token(TokenModifiers.Keyword, "RefKeyword", "ref")>
 <Keyword()>
 Friend Class RefKeyword
  Public Shared __ReturnType As ParseTokenReference
  ' RefKeyword :=
  '  | ref
  ' ;
  Public Class __Production0
   <Term(0)> Friend Shared __Term0 As __lit54
  End Class
 End Class
 <Token(TokenModifiers.Keyword, "OutKeyword", "out")>
 <Keyword()>
 Friend Class OutKeyword
  Public Shared __ReturnType As ParseTokenReference
  ' OutKeyword :=
  '  | out
  ' ;
  Public Class __Production0
   <Term(0)> Friend Shared __Term0 As __lit55
  End Class
 End Class
 ''' <summary>
 ''' Same pattern for this.
 ''' </summary>
 <Keyword()> <Token(TokenModifiers.Keyword, "ThisKeyword", "this")> Friend Class ThisKeyword
  Public Shared __ReturnType As ParseTokenReference
  ' ThisKeyword :=
  '  | this
  ' ;
  Public Class __Production0
   <Term(0)> Friend Shared __Term0 As __lit56
  End Class
 End Class
 <Keyword()> <Token(TokenModifiers.Keyword, "BaseKeyword", "base")> Friend Class BaseKeyword
  Public Shared __ReturnType As ParseTokenReference
  ' BaseKeyword :=
  '  | base
  ' ;
  Public Class __Production0
   <Term(0)> Friend Shared __Term0 As __lit57
  End Class
 End Class
 ''' <summary>
 ''' Same pattern for new; like the other keywords, its single production holds one literal term and
 ''' declares no action.
 ''' </summary>
 <Keyword()>
 <Token(TokenModifiers.Keyword, "NewKeyword", "new")>
 Friend Class NewKeyword
  Public Shared __ReturnType As ParseTokenReference
  ' NewKeyword :=
  '  | new
  ' ;
  Public Class __Production0
   <Term(0)> Friend Shared __Term0 As __lit58
  End Class
 End Class
End Class
End Namespace
