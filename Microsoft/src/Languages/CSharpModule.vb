' Defines C# grammar rules for compilation units, top-level declarations and type references, with
' one nested class per rule and one nested __ProductionN class per alternative. Each production
' lists its right-hand side as shared fields tagged with TermAttribute in position order. A term
' that carries a name in that attribute is handed to the production's __Action under the parameter
' of the same name. Unnamed terms such as Comma, Dot, Tick or QuestionMark only have to be
' matched. Every production without an __Action has a single unnamed term, and a rule's
' __ReturnType field has the type its actions return. Type references are built bottom-up:
' identifiers and dots become nested scope expressions, bool and decimal become parsed System
' names, and NullableType, UPointerType and AccessModifiedType wrap those results in further
' expressions.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Authoring
Imports Microsoft.Modeling.Languages
Imports Microsoft.Modeling.Languages.Types

Namespace Languages
    Partial Public Class CSharpModule

        ' *************************************************
        ' * Namespaces
        ' *************************************************
        <SyntaxAttribute(CType(16, SyntaxModifiers))> _
        Public Class CompilationUnit
            ''' <summary>
            ''' Has the same type as the unit that __Action receives and returns. The rule passes
            ''' that object on rather than building a new one.
            ''' </summary>
            Public Shared __ReturnType As Microsoft.Modeling.Languages.Namespaces.CompilationUnit

            Public Class __Production0
                ''' <summary>
                ''' The name "unit" pairs this term with the unit parameter of __Action below. The
                ''' two spellings have to stay in step.
                ''' </summary>
                <TermAttribute(0, "unit")> _
                Friend Shared __Term0 As CSharpModule.NamespacesCompilationUnit

                ''' <summary>
                ''' Sets LanguageName on the incoming unit and returns that same reference as the
                ''' rule's result. Nothing else about the unit is changed here.
                ''' </summary>
                Public Shared Function __Action(unit As Microsoft.Modeling.Languages.Namespaces.CompilationUnit) As Microsoft.Modeling.Languages.Namespaces.CompilationUnit
                    unit.LanguageName = "C#"
                    Dim result As Microsoft.Modeling.Languages.Namespaces.CompilationUnit = unit
                    Return result
                End Function
            End Class
        End Class

        ''' <summary>
        ''' Neither alternative has an action. This rule only chooses between a type declaration and
        ''' a global attribute section, and its results are typed as the broader IDeclaration.
        ''' </summary>
        <SyntaxAttribute()> _
        Public Class QNamespaceDeclaration
            Public Shared __ReturnType As IDeclaration

            Public Class __Production0
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.TypeDeclaration
            End Class

            Public Class __Production1
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.GlobalAttributeSection
            End Class
        End Class

        <SyntaxAttribute(CType(16, SyntaxModifiers))> _
        Public Class TypeDeclaration
            ''' <summary>
            ''' Narrower than QNamespaceDeclaration's IDeclaration, because every alternative here
            ''' is one of the five type-declaration rules. QNamespaceDeclaration uses this rule as
            ''' one of its alternatives.
            ''' </summary>
            Public Shared __ReturnType As ITypeDeclaration

            Public Class __Production0
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.ClassDeclaration
            End Class

            Public Class __Production1
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.StructDeclaration
            End Class

            Public Class __Production2
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.InterfaceDeclaration
            End Class

            Public Class __Production3
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.DelegateDeclaration
            End Class

            Public Class __Production4
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.EnumDeclaration
            End Class
        End Class

        '***************************************************************************************
        '* Type
        '* 
        '* <TypeArgumentList> ::=
        '*      <Type>
        '*      | <TypeArgumentList> "," <Type>
        '***************************************************************************************

        <SyntaxAttribute()> _
        Public Class TypeArguments
            ''' <summary>
            ''' Each alternative returns the list of arguments collected so far. No alternative
            ''' matches zero types, so an empty argument list cannot come out of this rule.
            ''' </summary>
            Public Shared __ReturnType As List(Of IScopeExpression)

            Public Class __Production0
                <TermAttribute(0, "item")> _
                Friend Shared __Term0 As CSharpModule.[Type]

                ''' <summary>
                ''' Starts the list: the first type becomes a one-element list. For the arguments
                ''' "A, B, C", this alternative matches A and yields [A].
                ''' </summary>
                Public Shared Function __Action(item As IScopeExpression) As List(Of IScopeExpression)
                    Dim result As List(Of IScopeExpression) = RuntimeUtilities.MakeList(Of IScopeExpression)(item)
                    Return result
                End Function
            End Class

            Public Class __Production1
                ''' <summary>
                ''' Left recursion: the list built so far comes first, so later arguments are added
                ''' at the end, in source order.
                ''' </summary>
                <TermAttribute(0, "list")> _
                Friend Shared __Term0 As CSharpModule.TypeArguments
                <TermAttribute(1)> _
                Friend Shared __Term1 As CSharpModule.Comma
                <TermAttribute(2, "item")> _
                Friend Shared __Term2 As CSharpModule.[Type]

                ''' <summary>
                ''' Appends one more type to the existing list. Continuing "A, B, C", it turns [A]
                ''' into [A, B] and then [A, B, C], so the argument order matches the text.
                ''' </summary>
                Public Shared Function __Action(list As List(Of IScopeExpression), item As IScopeExpression) As List(Of IScopeExpression)
                    Dim result As List(Of IScopeExpression) = RuntimeUtilities.ListAppend(Of IScopeExpression)(list, item)
                    Return result
                End Function
            End Class
        End Class

        '***************************************************************************************
        '* Type
        '* 
        '* <Type> ::=
        '*      <CSharp12Primitives>
        '*      | <ScopeType>
        '*      | <ArrayType>
        '*      | <UPointerType>
        '*      | <NullableType>
        '*      | <AccessModifiedType>
        '***************************************************************************************
        <SyntaxAttribute(CType(16, SyntaxModifiers))> _
        Public Class [Type]
            ''' <summary>
            ''' NullableType and UPointerType refer back to Type, so suffixes stack in the order
            ''' they appear. A type followed by "?" and then "*" becomes a pointer whose element is
            ''' the nullable wrapper. A type followed by "*" and then "?" becomes a nullable wrapper
            ''' around the pointer.
            ''' </summary>
            Public Shared __ReturnType As IScopeExpression

            Public Class __Production0
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.CSharp12Primitives
            End Class

            Public Class __Production1
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.ScopeType
            End Class

            Public Class __Production2
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.ArrayType
            End Class

            Public Class __Production3
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.UPointerType
            End Class

            Public Class __Production4
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.NullableType
            End Class

            Public Class __Production5
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.AccessModifiedType
            End Class
        End Class

        '***************************************************************************************
        '* Type Inference
        '* 
        '* <TypeInferenceType> ::=
        '*      <Type>
        '***************************************************************************************
        <SyntaxAttribute(CType(16, SyntaxModifiers))> _
        Public Class TypeInferenceType
            ''' <summary>
            ''' Accepts exactly what Type accepts and adds no action of its own.
            ''' </summary>
            Public Shared __ReturnType As IScopeExpression

            Public Class __Production0
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.[Type]
            End Class
        End Class

        '***************************************************************************************
        '* C# unsafe type
        '* 
        '* <UnmanagedPointerType> ::=
        '*      <Type> "*"
        '*      | "void" "*"
        '***************************************************************************************
        <SyntaxAttribute()> _
        Public Class UPointerType
            ''' <summary>
            ''' Unlike most rules here, results are typed as the concrete
            ''' UnmanagedPointerTypeExpression rather than IScopeExpression.
            ''' </summary>
            Public Shared __ReturnType As UnmanagedPointerTypeExpression

            Public Class __Production0
                <TermAttribute(0, "et")> _
                Friend Shared __Term0 As CSharpModule.[Type]
                <TermAttribute(1)> _
                Friend Shared __Term1 As CSharpModule.Asterisk

                ''' <summary>
                ''' Wraps the element in a new pointer expression. The element may be any Type,
                ''' including another pointer, so a type followed by "**" yields two nested pointer
                ''' expressions.
                ''' </summary>
                Public Shared Function __Action(et As IScopeExpression) As UnmanagedPointerTypeExpression
                    Dim result As UnmanagedPointerTypeExpression = New UnmanagedPointerTypeExpression(et)
                    Return result
                End Function
            End Class

            Public Class __Production1
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.VoidKeyword
                <TermAttribute(1)> _
                Friend Shared __Term1 As CSharpModule.Asterisk

                ''' <summary>
                ''' Returns the shared UnmanagedPointerTypeExpression.VoidPointer value instead of
                ''' constructing a pointer around an element. "void" followed by "**" therefore
                ''' reaches the first alternative with VoidPointer as its element.
                ''' </summary>
                Public Shared Function __Action() As UnmanagedPointerTypeExpression
                    Dim result As UnmanagedPointerTypeExpression = UnmanagedPointerTypeExpression.VoidPointer
                    Return result
                End Function
            End Class
        End Class

        ' *************************************************
        ' * Access Modified Types
        ' *************************************************

        <SyntaxAttribute()> _
        Public Class AccessModifiedType
            Public Shared __ReturnType As IScopeExpression

            Public Class __Production0
                ''' <summary>
                ''' The base has to be a ReferenceType: a predefined class type, a scope type or an
                ''' array type. SimpleType is not among those alternatives;
                ''' AccessModifiedNonArrayType accepts it through CSharp12Primitives.
                ''' </summary>
                <TermAttribute(0, "rt")> _
                Friend Shared __Term0 As CSharpModule.ReferenceType
                <TermAttribute(1)> _
                Friend Shared __Term1 As CSharpModule.Tick
                <TermAttribute(2, "am")> _
                Friend Shared __Term2 As CSharpModule.AccessModifier

                ''' <summary>
                ''' Keeps the base type and the modifier together in a new
                ''' AccessModifiedTypeExpression. The third constructor argument is True in every
                ''' construction in these rules.
                ''' </summary>
                Public Shared Function __Action(rt As IScopeExpression, am As Microsoft.Modeling.Languages.Types.AccessModifier) As IScopeExpression
                    Dim result As IScopeExpression = New AccessModifiedTypeExpression(rt, am, True)
                    Return result
                End Function
            End Class
        End Class

        '******************************
        '* The access modifier kind
        '******************************

        <SyntaxAttribute()> _
        Public Class AccessModifier
            ''' <summary>
            ''' Each alternative matches one keyword token and maps it to one enum member. No source
            ''' text reaches the actions.
            ''' </summary>
            Public Shared __ReturnType As Microsoft.Modeling.Languages.Types.AccessModifier

            Public Class __Production0
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.ConstKeyword

                ''' <summary>
                ''' No term is named, so the action takes no parameters and always returns
                ''' AccessModifier.Const.
                ''' </summary>
                Public Shared Function __Action() As Microsoft.Modeling.Languages.Types.AccessModifier
                    Dim result As Microsoft.Modeling.Languages.Types.AccessModifier = Microsoft.Modeling.Languages.Types.AccessModifier.[Const]
                    Return result
                End Function
            End Class

            Public Class __Production1
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.ReadSuffix

                Public Shared Function __Action() As Microsoft.Modeling.Languages.Types.AccessModifier
                    ' The same pattern as the Const alternative: ReadSuffix maps to
                    ' AccessModifier.Read.
                    Dim result As Microsoft.Modeling.Languages.Types.AccessModifier = Microsoft.Modeling.Languages.Types.AccessModifier.Read
                    Return result
                End Function
            End Class

            Public Class __Production2
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.WriteSuffix

                Public Shared Function __Action() As Microsoft.Modeling.Languages.Types.AccessModifier
                    ' WriteSuffix maps to AccessModifier.Write.
                    Dim result As Microsoft.Modeling.Languages.Types.AccessModifier = Microsoft.Modeling.Languages.Types.AccessModifier.Write
                    Return result
                End Function
            End Class
        End Class

        '***************************************************************************************
        '* Reference types, disregarding pointer types
        '* 
        '* <ReferenceType> ::=
        '*      <PredefinedClassType>|<ScopeType>|<ArrayType>
        '***************************************************************************************
        <SyntaxAttribute()> _
        Public Class ReferenceType
            Public Shared __ReturnType As IScopeExpression

            Public Class __Production0
                <TermAttribute(0, "t")> _
                Friend Shared __Term0 As CSharpModule.PredefinedClassType

                ''' <summary>
                ''' The actions in this rule return their term unchanged. The three alternatives
                ''' differ only in which inputs they accept.
                ''' </summary>
                Public Shared Function __Action(t As IScopeExpression) As IScopeExpression
                    Dim result As IScopeExpression = t
                    Return result
                End Function
            End Class

            Public Class __Production1
                <TermAttribute(0, "t")> _
                Friend Shared __Term0 As CSharpModule.ScopeType

                Public Shared Function __Action(t As IScopeExpression) As IScopeExpression
                    Dim result As IScopeExpression = t
                    Return result
                End Function
            End Class

            Public Class __Production2
                <TermAttribute(0, "a")> _
                Friend Shared __Term0 As CSharpModule.ArrayType

                ''' <summary>
                ''' The array alternative's term arrives typed as ArrayTypeExpression. It is
                ''' returned as the IScopeExpression that every ReferenceType result shares.
                ''' </summary>
                Public Shared Function __Action(a As ArrayTypeExpression) As IScopeExpression
                    Dim result As IScopeExpression = a
                    Return result
                End Function
            End Class
        End Class

        '***************************************************************************************
        '*
        '* 
        '* <NullableType> ::=
        '*      <Type> Questionmark  
        '***************************************************************************************
        <SyntaxAttribute()> _
        Public Class NullableType
            Public Shared __ReturnType As IScopeExpression

            Public Class __Production0
                <TermAttribute(0, "et")> _
                Friend Shared __Term0 As CSharpModule.[Type]
                <TermAttribute(1)> _
                Friend Shared __Term1 As CSharpModule.QuestionMark

                Public Shared Function __Action(et As IScopeExpression) As IScopeExpression
                    ' Builds the generic System.Nullable scope with a one-element argument list.
                    ' For an element T the result is System.Nullable with arguments [T], the same
                    ' shape CSharpPrimitives builds for a simple or predefined class type followed
                    ' by "?". The element is wrapped whatever its form, scope types included.
                    Dim result As IScopeExpression = Scopes.CreateGenericScopeExpression(Scopes.ParseScopeExpression("System.Nullable"), RuntimeUtilities.MakeList(Of IScopeExpression)(et))
                    Return result
                End Function
            End Class
        End Class

        '***************************************************************************************
        '* ClassType
        '* 
        '* <ClassType> ::=
        '*      <PredefinedClassType> | <ScopeType>
        '***************************************************************************************
        <SyntaxAttribute()> _
        Public Class ClassType
            ''' <summary>
            ''' This is ReferenceType without the array alternative, and neither alternative has an
            ''' action.
            ''' </summary>
            Public Shared __ReturnType As IScopeExpression

            Public Class __Production0
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.PredefinedClassType
            End Class

            Public Class __Production1
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.ScopeType
            End Class
        End Class

        '***************************************************************************************
        '* PredefinedType
        '***************************************************************************************
        <SyntaxAttribute()> _
        Public Class PredefinedType
            ''' <summary>
            ''' Lists the same two alternatives as CSharp12Primitives. A change to one list is not
            ''' carried over to the other.
            ''' </summary>
            Public Shared __ReturnType As IScopeExpression

            Public Class __Production0
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.SimpleType
            End Class

            Public Class __Production1
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.PredefinedClassType
            End Class
        End Class

        '***************************************************************************************
        '* Interface Type
        '* InterfaceType
        '*      : TypeName
        '***************************************************************************************
        <SyntaxAttribute(CType(16, SyntaxModifiers))> _
        Public Class InterfaceType
            ''' <summary>
            ''' Only ScopeType is accepted. Predefined, array, pointer, nullable and access-modified
            ''' forms cannot appear where this rule is used.
            ''' </summary>
            Public Shared __ReturnType As IScopeExpression

            Public Class __Production0
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.ScopeType
            End Class
        End Class

        '***************************************************************************************
        '* The Type rule but without
        '* nullable types and arrays
        '* Used in some contexts 
        '* to avoid grammar ambiguities
        '***************************************************************************************
        <SyntaxAttribute(CType(16, SyntaxModifiers))> _
        Public Class NonArrayType
            ''' <summary>
            ''' Compared with Type, this drops ArrayType, NullableType and AccessModifiedType. Only
            ''' the outermost form is restricted, though: the pointer alternative's element is a
            ''' full Type, so an array can still appear beneath a "*".
            ''' </summary>
            Public Shared __ReturnType As IScopeExpression

            Public Class __Production0
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.CSharp12Primitives
            End Class

            Public Class __Production1
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.ScopeType
            End Class

            Public Class __Production2
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.UPointerType
            End Class
        End Class

        '***************************************************************************************
        '* Access Modified Non Array Types
        '* to avoid grammar ambiguities when parsing type list with access modifications
        '***************************************************************************************
        <SyntaxAttribute()> _
        Public Class AccessModifiedNonArrayType
            ''' <summary>
            ''' Compared with AccessModifiedType, the base here cannot be an array, but it can be a
            ''' simple type, because CSharp12Primitives includes SimpleType.
            ''' </summary>
            Public Shared __ReturnType As IScopeExpression

            Public Class __Production0
                <TermAttribute(0, "rt")> _
                Friend Shared __Term0 As CSharpModule.CSharp12Primitives
                <TermAttribute(1)> _
                Friend Shared __Term1 As CSharpModule.Tick
                <TermAttribute(2, "am")> _
                Friend Shared __Term2 As CSharpModule.AccessModifier

                ''' <summary>
                ''' Builds the same AccessModifiedTypeExpression as AccessModifiedType, with the
                ''' third argument True.
                ''' </summary>
                Public Shared Function __Action(rt As IScopeExpression, am As Microsoft.Modeling.Languages.Types.AccessModifier) As IScopeExpression
                    Dim result As IScopeExpression = New AccessModifiedTypeExpression(rt, am, True)
                    Return result
                End Function
            End Class

            Public Class __Production1
                <TermAttribute(0, "rt")> _
                Friend Shared __Term0 As CSharpModule.ScopeType
                <TermAttribute(1)> _
                Friend Shared __Term1 As CSharpModule.Tick
                <TermAttribute(2, "am")> _
                Friend Shared __Term2 As CSharpModule.AccessModifier

                ''' <summary>
                ''' Identical to the action above, but for a ScopeType base.
                ''' </summary>
                Public Shared Function __Action(rt As IScopeExpression, am As Microsoft.Modeling.Languages.Types.AccessModifier) As IScopeExpression
                    Dim result As IScopeExpression = New AccessModifiedTypeExpression(rt, am, True)
                    Return result
                End Function
            End Class
        End Class

        '***************************************************************************************
        '* ScopeType
        '* ScopeType
        '*      : identifier
        '*      | string "." identifier
        '*      | ScopeType "." identifier
        '*      | GenericType
        '***************************************************************************************
        <SyntaxAttribute(CType(16, SyntaxModifiers))> _
        Public Class ScopeType
            Public Shared __ReturnType As IScopeExpression

            Public Class __Production0
                ''' <summary>
                ''' TypeCompletionNotificationAttribute sits on an identifier that begins a name
                ''' with no prefix, as it also does in GenericType's last alternative.
                ''' </summary>
                <TermAttribute(0, "id"), TypeCompletionNotificationAttribute()> _
                Friend Shared __Term0 As Identifier

                Public Shared Function __Action(id As ParseTokenReference) As IScopeExpression
                    ' A bare identifier becomes a one-part scope. Longer dotted names grow from it
                    ' through Production2.
                    Dim result As IScopeExpression = Scopes.CreateScopeExpression(id)
                    Return result
                End Function
            End Class

            Public Class __Production1
                <TermAttribute(0, "prefix")> _
                Friend Shared __Term0 As RegularStringLiteral
                ''' <summary>
                ''' Each Dot or "::" separator that follows a prefix in ScopeType and GenericType
                ''' carries TypeMemberNotificationAttribute, including this one.
                ''' </summary>
                <TypeMemberNotificationAttribute(), TermAttribute(1)> _
                Friend Shared __Term1 As CSharpModule.Dot
                <TermAttribute(2, "id")> _
                Friend Shared __Term2 As Identifier

                Public Shared Function __Action(prefix As ParseTokenReference, id As ParseTokenReference) As IScopeExpression
                    ' Builds an outer scope from the text of the string literal, passing Nothing
                    ' as its parent and as its type arguments. The identifier is then nested under
                    ' that scope with no type arguments.
                    Dim result As IScopeExpression = Scopes.CreateScopeExpression(Scopes.CreateScopeExpression(Nothing, prefix.GetTextString(), Nothing), id, Nothing)
                    Return result
                End Function
            End Class

            Public Class __Production2
                ''' <summary>
                ''' Left recursion on ScopeType lets a prefix grow one segment at a time, so dotted
                ''' names nest from the left.
                ''' </summary>
                <TermAttribute(0, "prefix")> _
                Friend Shared __Term0 As CSharpModule.ScopeType
                <TermAttribute(1), TypeMemberNotificationAttribute()> _
                Friend Shared __Term1 As CSharpModule.Dot
                <TermAttribute(2, "id")> _
                Friend Shared __Term2 As Identifier

                Public Shared Function __Action(prefix As IScopeExpression, id As ParseTokenReference) As IScopeExpression
                    ' For "A.B.C", Production0 yields A, this alternative then yields A.B, and
                    ' then A.B.C, each time with A or A.B as the prefix. Nothing is passed for
                    ' type arguments.
                    Dim result As IScopeExpression = Scopes.CreateScopeExpression(prefix, id, Nothing)
                    Return result
                End Function
            End Class

            Public Class __Production3
                ''' <summary>
                ''' Generic forms join scope names here. ScopeType's dotted alternative and
                ''' GenericType's first alternative both take a ScopeType prefix, so plain and
                ''' generic segments can alternate, as in A&lt;X&gt;.B&lt;Y&gt;.C.
                ''' </summary>
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.GenericType
            End Class
        End Class

        '***************************************************************************************
        '* GenericType
        '* GenericType
        '*      : ScopeType "." identifier "<" TypeArguments ">"
        '*      | "global" "::" identifier
        '*      | "global" "::" identifier "<" TypeArguments ">"
        '*      | identifier "<" TypeArguments ">"
        '***************************************************************************************
        <SyntaxAttribute()> _
        Public Class GenericType
            ''' <summary>
            ''' Each action here goes through one of the Scopes factories. Only the first
            ''' alternative takes a prefix that was built by other rules.
            ''' </summary>
            Public Shared __ReturnType As IScopeExpression

            Public Class __Production0
                <TermAttribute(0, "prefix")> _
                Friend Shared __Term0 As CSharpModule.ScopeType
                <TypeMemberNotificationAttribute(), TermAttribute(1)> _
                Friend Shared __Term1 As CSharpModule.Dot
                <TermAttribute(2, "id")> _
                Friend Shared __Term2 As Identifier
                <TermAttribute(3)> _
                Friend Shared __Term3 As CSharpModule.OAngle
                <TermAttribute(4, "genParams")> _
                Friend Shared __Term4 As CSharpModule.TypeArguments
                <TermAttribute(5)> _
                Friend Shared __Term5 As CSharpModule.CAngle

                ''' <summary>
                ''' Calls the same factory as ScopeType's dotted alternative with the same prefix
                ''' and identifier. The only difference is that the argument list is passed here
                ''' instead of Nothing.
                ''' </summary>
                Public Shared Function __Action(prefix As IScopeExpression, id As ParseTokenReference, genParams As List(Of IScopeExpression)) As IScopeExpression
                    Dim result As IScopeExpression = Scopes.CreateScopeExpression(prefix, id, genParams)
                    Return result
                End Function
            End Class

            Public Class __Production1
                ''' <summary>
                ''' This alternative takes no type arguments, yet it still reaches ScopeType through
                ''' that rule's GenericType alternative.
                ''' </summary>
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.GlobalKeyword
                <TypeMemberNotificationAttribute(), TermAttribute(1)> _
                Friend Shared __Term1 As __AnonymousToken1
                <TermAttribute(2, "id")> _
                Friend Shared __Term2 As Identifier

                Public Shared Function __Action(id As ParseTokenReference) As IScopeExpression
                    ' Builds the name with CreateNestedScopeExpression over a new global scope
                    ' expression. The generic "global" alternative below uses
                    ' CreateScopeExpression instead.
                    Dim result As IScopeExpression = Scopes.CreateNestedScopeExpression(Scopes.CreateGlobalScopeExpression(), id)
                    Return result
                End Function
            End Class

            Public Class __Production2
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.GlobalKeyword
                <TermAttribute(1), TypeMemberNotificationAttribute()> _
                Friend Shared __Term1 As __AnonymousToken1
                <TermAttribute(2, "id")> _
                Friend Shared __Term2 As Identifier
                <TermAttribute(3)> _
                Friend Shared __Term3 As CSharpModule.OAngle
                <TermAttribute(4, "genParams")> _
                Friend Shared __Term4 As CSharpModule.TypeArguments
                <TermAttribute(5)> _
                Friend Shared __Term5 As CSharpModule.CAngle

                Public Shared Function __Action(id As ParseTokenReference, genParams As List(Of IScopeExpression)) As IScopeExpression
                    ' Passes the global scope expression as the prefix to CreateScopeExpression,
                    ' along with the identifier and the argument list.
                    Dim result As IScopeExpression = Scopes.CreateScopeExpression(Scopes.CreateGlobalScopeExpression(), id, genParams)
                    Return result
                End Function
            End Class

            Public Class __Production3
                <TypeCompletionNotificationAttribute(), TermAttribute(0, "id")> _
                Friend Shared __Term0 As Identifier
                <TermAttribute(1)> _
                Friend Shared __Term1 As CSharpModule.OAngle
                <TermAttribute(2, "genParams")> _
                Friend Shared __Term2 As CSharpModule.TypeArguments
                <TermAttribute(3)> _
                Friend Shared __Term3 As CSharpModule.CAngle

                Public Shared Function __Action(id As ParseTokenReference, genParams As List(Of IScopeExpression)) As IScopeExpression
                    ' Nothing is passed as the prefix, so the name has no parent. The type
                    ' arguments attach directly to this identifier.
                    Dim result As IScopeExpression = Scopes.CreateScopeExpression(Nothing, id, genParams)
                    Return result
                End Function
            End Class
        End Class

        '***************************************************************************************
        '* ParameterTypes
        '* 
        '* <ParameterType> ::=
        '*  <CSharpPrimitives>|<ArrayType>
        '***************************************************************************************
        <SyntaxAttribute()> _
        Public Class CSharpParameterTypes
            ''' <summary>
            ''' Differs from CSharp12ParameterTypes only in its primitive rule. CSharpPrimitives
            ''' also accepts a simple or predefined class type followed by "?".
            ''' </summary>
            Public Shared __ReturnType As IScopeExpression

            Public Class __Production0
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.CSharpPrimitives
            End Class

            Public Class __Production1
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.ArrayType
            End Class
        End Class

        '***************************************************************************************
        '* C# +12
        '* 
        '* <ParameterType> ::=
        '*  <CSharp12Primitives>|<ArrayType>
        '***************************************************************************************
        <SyntaxAttribute()> _
        Public Class CSharp12ParameterTypes
            ''' <summary>
            ''' Without a nullable alternative at this level, a parameter type built here never gets
            ''' the System.Nullable wrapper that CSharpParameterTypes can produce.
            ''' </summary>
            Public Shared __ReturnType As IScopeExpression

            Public Class __Production0
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.CSharp12Primitives
            End Class

            Public Class __Production1
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.ArrayType
            End Class
        End Class

        '***************************************************************************************
        '* 
        '* 
        '* <PrimitiveType> ::=
        '*      <CSharp12Primitives> | <SimpleType> "?" | <PredefinedClassType> "?"
        '***************************************************************************************

        <SyntaxAttribute()> _
        Public Class CSharpPrimitives
            ''' <summary>
            ''' Adds the nullable "?" forms on top of CSharp12Primitives.
            ''' </summary>
            Public Shared __ReturnType As IScopeExpression

            Public Class __Production0
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.CSharp12Primitives
            End Class

            Public Class __Production1
                <TermAttribute(0, "t")> _
                Friend Shared __Term0 As CSharpModule.SimpleType
                <TermAttribute(1)> _
                Friend Shared __Term1 As CSharpModule.QuestionMark

                Public Shared Function __Action(t As IScopeExpression) As IScopeExpression
                    ' Wraps the simple type as System.Nullable with the argument list [t]. This is
                    ' the same shape that NullableType builds.
                    Dim result As IScopeExpression = Scopes.CreateGenericScopeExpression(Scopes.ParseScopeExpression("System.Nullable"), RuntimeUtilities.MakeList(Of IScopeExpression)(t))
                    Return result
                End Function
            End Class

            Public Class __Production2
                <TermAttribute(0, "t")> _
                Friend Shared __Term0 As CSharpModule.PredefinedClassType
                <TermAttribute(1)> _
                Friend Shared __Term1 As CSharpModule.QuestionMark

                Public Shared Function __Action(t As IScopeExpression) As IScopeExpression
                    ' The same wrapping as the previous alternative, applied to a predefined class
                    ' type.
                    Dim result As IScopeExpression = Scopes.CreateGenericScopeExpression(Scopes.ParseScopeExpression("System.Nullable"), RuntimeUtilities.MakeList(Of IScopeExpression)(t))
                    Return result
                End Function
            End Class
        End Class

        '***************************************************************************************
        '* 
        '* 
        '* <PrimitiveType> ::=
        '*      <SimpleType> | <PredefinedClassType>
        '***************************************************************************************
        <SyntaxAttribute()> _
        Public Class CSharp12Primitives
            ''' <summary>
            ''' Has the same alternatives as PredefinedType, without any nullable wrapping.
            ''' </summary>
            Public Shared __ReturnType As IScopeExpression

            Public Class __Production0
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.SimpleType
            End Class

            Public Class __Production1
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.PredefinedClassType
            End Class
        End Class

        '***************************************************************************************
        '* 
        '* <SimpleType> ::=
        '*      <NumericType> | <BooleanType>
        '***************************************************************************************
        <SyntaxAttribute()> _
        Public Class SimpleType
            ''' <summary>
            ''' Both alternatives pass through without an action.
            ''' </summary>
            Public Shared __ReturnType As IScopeExpression

            Public Class __Production0
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.NumericType
            End Class

            Public Class __Production1
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.BooleanType
            End Class
        End Class

        '***************************************************************************************
        '* 
        '* 
        '* <BooleanType> ::=
        '*      BoolKeyword 
        '***************************************************************************************
        <SyntaxAttribute()> _
        Public Class BooleanType
            Public Shared __ReturnType As IScopeExpression

            Public Class __Production0
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.BoolKeyword

                Public Shared Function __Action() As IScopeExpression
                    ' Parses the fixed name "System.Boolean" into a scope expression each time
                    ' bool is matched.
                    Dim result As IScopeExpression = Scopes.ParseScopeExpression("System.Boolean")
                    Return result
                End Function
            End Class
        End Class

        '***************************************************************************************
        '* 
        '* <NumericType> ::=
        '*      <IntegralType> | <FloatingPointType> | DecimalKeyword
        '***************************************************************************************
        <SyntaxAttribute()> _
        Partial Public Class NumericType
            ''' <summary>
            ''' This rule builds a value in its action only for decimal; the integral and
            ''' floating-point alternatives have no action.
            ''' </summary>
            Public Shared __ReturnType As IScopeExpression

            Public Class __Production0
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.IntegralType
            End Class

            Public Class __Production1
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.FloatingPointType
            End Class

            Partial Public Class __Production2
                <TermAttribute(0)> _
                Friend Shared __Term0 As CSharpModule.DecimalKeyword

                Public Shared Function __Action() As IScopeExpression
                    ' Maps the decimal keyword to a parsed "System.Decimal" scope expression, the
                    ' same pattern BooleanType follows.
                    Dim result As IScopeExpression = Scopes.ParseScopeExpression("System.Decimal")
                    Return result
                End Function
            End Class
        End Class
    End Class
End Namespace
