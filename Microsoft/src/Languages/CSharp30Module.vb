' Extends the C# grammar of CSharpModule with C# 3.0 syntax: implicitly typed locals and arrays,
' object and collection initializers, anonymous object creation, lambda expressions, the this
' parameter modifier and query expressions, plus the keywords and the lambda arrow they need.
' Classes marked Syntax are grammar rules whose nested __Production classes are the alternatives;
' each alternative's Term fields list its symbols in index order. Named terms are handed by name
' to that alternative's shared __Action, which returns the rule's __ReturnType. Rules marked
' Abstract and Shadows redeclare a base rule, keep it as one alternative and may add new ones.
' Actions build the tree through the factory methods of the Expressions, Statements, Queries and
' TypeMembers namespaces, so a query or lambda is assembled bottom-up from tokens through clause
' rules into one node.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Authoring
Imports Microsoft.Modeling.Authoring.Classifications
Imports Microsoft.Modeling.CSharp.CSharpTypes
Imports Lang = Microsoft.Modeling.Languages
Imports Exprs = Microsoft.Modeling.Languages.Expressions
Imports Stmts = Microsoft.Modeling.Languages.Statements
Imports Queries = Microsoft.Modeling.Languages.Queries
Imports TypeMembers = Microsoft.Modeling.Languages.TypeMembers
Imports Namespaces = Microsoft.Modeling.Languages.Namespaces

Namespace Languages
    ''' <summary>
    ''' Because this class inherits CSharpModule, every base rule and token is reachable through
    ''' this class's name, so references such as CSharp30Module.NewKeyword, InKeyword, ThisKeyword
    ''' and WhereKeyword resolve to the inherited CSharpModule classes unless a class of that name
    ''' is compiled here. Rules redeclared below with Shadows hide the base rule for references
    ''' written as CSharp30Module.X, while references written as CSharpModule.X still reach the base
    ''' rule.
    ''' </summary>
    Friend Class CSharp30Module
        Inherits CSharpModule

        ''' <summary>
        ''' Redeclares the base compilation unit rule with one alternative that forwards the base
        ''' result unchanged. The same forwarding pattern recurs for Attributes, Block, Expression,
        ''' ClassMemberDeclaration, Type and ScopeType, giving each a CSharp30Module name that the
        ''' rules in this class refer to.
        ''' </summary>
        <Syntax(SyntaxModifiers.Abstract)> _
        Public Shadows Class CompilationUnit
            ''' <summary>
            ''' The declared type of __ReturnType names the value every __Action of this rule must
            ''' return; no code in this class assigns the field.
            ''' </summary>
            Public Shared __ReturnType As Namespaces.CompilationUnit

            ''' <summary>
            ''' The Term index fixes the symbol's position in the alternative, and the name "unit"
            ''' binds the parsed value to the __Action parameter of the same name; unnamed terms are
            ''' never passed to an action.
            ''' </summary>
            Public Class __Production0
                <Term(0, "unit")> _
                Friend Shared __Term0 As CSharpModule.CompilationUnit

                Public Shared Function __Action(ByVal unit As Namespaces.CompilationUnit) As Namespaces.CompilationUnit
                    Return unit
                End Function
            End Class
        End Class

        ''' <summary>
        ''' Forwards the base attribute-section list unchanged, so attribute parsing behaves exactly
        ''' as in CSharpModule.
        ''' </summary>
        <Syntax(SyntaxModifiers.Abstract)> _
        Public Shadows Class Attributes
            Public Shared __ReturnType As List(Of Lang.AttributeSection)

            Public Class __Production0
                <Term(0, "attrs")> _
                Friend Shared __Term0 As CSharpModule.Attributes

                Public Shared Function __Action(ByVal attrs As List(Of Lang.AttributeSection)) As List(Of Lang.AttributeSection)
                    Return attrs
                End Function
            End Class
        End Class

        ''' <summary>
        ''' Forwarding redeclaration of the base block rule; LambdaExpressionBody's block
        ''' alternative refers to it as CSharp30Module.Block.
        ''' </summary>
        <Syntax(SyntaxModifiers.Abstract)> _
        Public Shadows Class Block
            Public Shared __ReturnType As Stmts.Block

            Public Class __Production0
                <Term(0, "b")> _
                Friend Shared __Term0 As CSharpModule.Block

                Public Shared Function __Action(ByVal b As Stmts.Block) As Stmts.Block
                    Return b
                End Function
            End Class
        End Class

        ''' <summary>
        ''' Forwarding redeclaration of Expression; member initializers, member declarators, lambda
        ''' bodies and every query clause except where refer to it as CSharp30Module.Expression.
        ''' </summary>
        <Syntax(SyntaxModifiers.Abstract)> _
        Public Shadows Class Expression
            Public Shared __ReturnType As Lang.IExpression

            Public Class __Production0
                <Term(0, "expr")> _
                Friend Shared __Term0 As CSharpModule.Expression

                Public Shared Function __Action(ByVal expr As Lang.IExpression) As Lang.IExpression
                    Return expr
                End Function
            End Class
        End Class

        ''' <summary>
        ''' Forwarding redeclaration of the base class member declaration rule, returning the same
        ''' IMemberDeclaration the base rule built.
        ''' </summary>
        <Syntax(SyntaxModifiers.Abstract)> _
        Public Shadows Class ClassMemberDeclaration
            Public Shared __ReturnType As Lang.IMemberDeclaration

            Public Class __Production0
                <Term(0, "decl")> _
                Friend Shared __Term0 As CSharpModule.ClassMemberDeclaration

                Public Shared Function __Action(ByVal decl As Lang.IMemberDeclaration) As Lang.IMemberDeclaration
                    Return decl
                End Function
            End Class
        End Class

        ''' <summary>
        ''' Forwarding redeclaration of Type; object creation, explicitly typed lambda parameters
        ''' and the optional types of from and join clauses refer to it as CSharp30Module.[Type].
        ''' </summary>
        <Syntax(SyntaxModifiers.Abstract)> _
        Public Shadows Class [Type]
            Public Shared __ReturnType As Lang.IScopeExpression

            Public Class __Production0
                <Term(0, "t")> _
                Friend Shared __Term0 As CSharpModule.[Type]

                Public Shared Function __Action(ByVal t As Lang.IScopeExpression) As Lang.IScopeExpression
                    Return t
                End Function
            End Class
        End Class

        ''' <summary>
        ''' Forwarding redeclaration of ScopeType with the same IScopeExpression result as the base
        ''' rule.
        ''' </summary>
        <Syntax(SyntaxModifiers.Abstract)> _
        Public Shadows Class ScopeType
            Public Shared __ReturnType As Lang.IScopeExpression

            Public Class __Production0
                <Term(0, "t")> _
                Friend Shared __Term0 As CSharpModule.ScopeType

                Public Shared Function __Action(ByVal t As Lang.IScopeExpression) As Lang.IScopeExpression
                    Return t
                End Function
            End Class
        End Class

        ''' <summary>
        ''' Alternative 0 recognizes the var keyword and alternative 1 falls back to the base rule;
        ''' both yield an IScopeExpression, so a declaration using this rule can only tell them
        ''' apart by the expression's contents.
        ''' </summary>
        <Syntax(SyntaxModifiers.Abstract)> _
        Public Shadows Class TypeInferenceType
            Public Shared __ReturnType As Lang.IScopeExpression

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As CSharp30Module.VarKeyword

                ''' <summary>
                ''' Builds a primitive type expression named "var" instead of resolving a type;
                ''' implicitly typed arrays and implicitly typed lambda parameters below build the
                ''' same placeholder, so all three cases reach later stages as one kind of type
                ''' expression.
                ''' </summary>
                Public Shared Function __Action() As Lang.IScopeExpression
                    Return New CSharpPrimitiveTypeExpression("var")
                End Function
            End Class

            Public Class __Production1
                <Term(0, "t")> _
                Friend Shared __Term0 As CSharpModule.TypeInferenceType

                Public Shared Function __Action(ByVal t As Lang.IScopeExpression) As Lang.IScopeExpression
                    Return t
                End Function
            End Class
        End Class

        ''' <summary>
        ''' Places anonymous object creation alongside the base primary expressions; neither
        ''' alternative declares an __Action, each being a single unnamed term whose rule returns an
        ''' IExpression.
        ''' </summary>
        <Syntax(SyntaxModifiers.Abstract)> _
        Public Shadows Class PrimaryNoArrayCreationExpression
            Public Shared __ReturnType As Lang.IExpression

            ''' <summary>
            ''' AnonymousObjectCreationExpression's __ReturnType is Lang.IExpression, matching this
            ''' rule's result type.
            ''' </summary>
            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As CSharp30Module.AnonymousObjectCreationExpression
            End Class

            Public Class __Production1
                <Term(0)> _
                Friend Shared __Term0 As CSharpModule.PrimaryNoArrayCreationExpression
            End Class
        End Class

        ''' <summary>
        ''' Alternative 0 allows an optional argument list followed by an object or collection
        ''' initializer, alternative 1 puts the initializer straight after a non-array type with no
        ''' argument list, and alternative 2 keeps every base form.
        ''' </summary>
        <Syntax(SyntaxModifiers.Abstract)> _
        Public Shadows Class ObjectDelegateCreationExpression
            Public Shared __ReturnType As Exprs.AllocExpression

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As CSharp30Module.NewKeyword
                ''' <summary>
                ''' TypeCompletionNotification here and the InvocationNotification markers on the
                ''' tokens around the arguments tag the type name and the argument list for
                ''' authoring notifications; the action reads none of them.
                ''' </summary>
                <Term(1, "type"), TypeCompletionNotification()> _
                Friend Shared __Term1 As CSharp30Module.[Type]
                <InvocationNotification(InvocationNotificationPiece.Name), Term(2)> _
                Friend Shared __Term2 As __AnonymousToken3
                ''' <summary>
                ''' The argument list uses the same optional-collection term form as the lambda
                ''' parameter list, whose action checks its value for Nothing.
                ''' </summary>
                <Term(3, "args")> _
                Friend Shared __Term3 As Lang.ICollection(Of lit0, lit1, CSharpModule.ArgumentList)
                <InvocationNotification(InvocationNotificationPiece.Parameter), Term(4)> _
                Friend Shared __Term4 As __AnonymousToken4
                ''' <summary>
                ''' Both new alternatives require an initializer, so a creation with arguments and
                ''' no initializer can only be matched by the base rule in alternative 2.
                ''' </summary>
                <Term(5, "init")> _
                Friend Shared __Term5 As CSharp30Module.ObjectOrCollectionInitializer

                ''' <summary>
                ''' Hands type, arguments and initializer straight to CreateAllocExpression; init is
                ''' always a newly built AllocInitializer from ObjectOrCollectionInitializer.
                ''' </summary>
                Public Shared Function __Action(ByVal [type] As Lang.IScopeExpression, ByVal args As List(Of Lang.IExpression), ByVal init As Exprs.AllocInitializer) As Exprs.AllocExpression
                    Return Exprs.CreateAllocExpression([type], args, init)
                End Function
            End Class

            Public Class __Production1
                <Term(0)> _
                Friend Shared __Term0 As CSharp30Module.NewKeyword
                ''' <summary>
                ''' The type comes from the base NonArrayType rule, not from this module's Type rule
                ''' used in alternative 0.
                ''' </summary>
                <Term(1, "type")> _
                Friend Shared __Term1 As CSharpModule.NonArrayType
                <Term(2, "init")> _
                Friend Shared __Term2 As CSharp30Module.ObjectOrCollectionInitializer

                Public Shared Function __Action(ByVal [type] As Lang.IScopeExpression, ByVal init As Exprs.AllocInitializer) As Exprs.AllocExpression
                    ' No argument list is parsed in this form, so Nothing is passed in the
                    ' arguments position.
                    Return Exprs.CreateAllocExpression([type], Nothing, init)
                End Function
            End Class

            ''' <summary>
            ''' Every pre-3.0 creation form still parses through the base rule and is returned as
            ''' built there.
            ''' </summary>
            Public Class __Production2
                <Term(0, "expr")> _
                Friend Shared __Term0 As CSharpModule.ObjectDelegateCreationExpression

                Public Shared Function __Action(ByVal expr As Exprs.AllocExpression) As Exprs.AllocExpression
                    Return expr
                End Function
            End Class
        End Class

        ''' <summary>
        ''' Adds implicitly typed array creation: the keyword, a rank specifier and an array
        ''' initializer, with no element type written.
        ''' </summary>
        <Syntax(SyntaxModifiers.Abstract)> _
        Public Shadows Class ArrayCreationExpression
            Public Shared __ReturnType As Exprs.ArrayCreationExpression

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As CSharp30Module.NewKeyword
                <Term(1, "rank")> _
                Friend Shared __Term1 As CSharpModule.RankSpecifier
                <Term(2, "init")> _
                Friend Shared __Term2 As CSharpModule.ArrayInitializer

                ''' <summary>
                ''' rank is the single rank specifier as a List(Of String), while
                ''' CreateArrayCreationExpression takes a list of rank lists.
                ''' </summary>
                Public Shared Function __Action(ByVal rank As List(Of String), ByVal init As Exprs.ArrayInitializer) As Exprs.ArrayCreationExpression
                    ' Wrapping the one specifier gives an outer list with Count = 1; passing rank
                    ' directly would not match the parameter type.
                    Dim ranks As New List(Of List(Of String))
                    ranks.Add(rank)
                    ' The element type is the same "var" placeholder used for implicitly typed
                    ' locals, and Nothing fills the second position because this syntax supplies
                    ' nothing for it.
                    Return Exprs.CreateArrayCreationExpression(New CSharpPrimitiveTypeExpression("var"), Nothing, ranks, init)
                End Function
            End Class

            ''' <summary>
            ''' Explicitly typed array creation keeps the base rule's result unchanged.
            ''' </summary>
            Public Class __Production1
                <Term(0, "expr")> _
                Friend Shared __Term0 As CSharpModule.ArrayCreationExpression

                Public Shared Function __Action(ByVal expr As Exprs.ArrayCreationExpression) As Exprs.ArrayCreationExpression
                    Return expr
                End Function
            End Class
        End Class

        ''' <summary>
        ''' Lambda and query expressions become non-assignment expressions next to the base
        ''' alternative; each of the three alternatives is one unnamed term with no __Action.
        ''' </summary>
        <Syntax(SyntaxModifiers.Abstract)> _
        Public Shadows Class NonAssignmentExpression
            Public Shared __ReturnType As Lang.IExpression

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As CSharp30Module.LambdaExpression
            End Class

            Public Class __Production1
                <Term(0)> _
                Friend Shared __Term0 As CSharp30Module.QueryExpression
            End Class

            Public Class __Production2
                <Term(0)> _
                Friend Shared __Term0 As CSharpModule.NonAssignmentExpression
            End Class
        End Class

        ''' <summary>
        ''' Adds the this modifier to the base parameter modifiers; ExplicitlyTypedLambdaParameter
        ''' uses this rule, so a lambda parameter written with this also receives
        ''' VariableProperty.This.
        ''' </summary>
        <Syntax(SyntaxModifiers.Abstract)> _
        Public Shadows Class ParameterModifier
            Public Shared __ReturnType As Lang.VariableProperty

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As CSharp30Module.ThisKeyword

                Public Shared Function __Action() As Lang.VariableProperty
                    Return Lang.VariableProperty.This
                End Function
            End Class

            Public Class __Production1
                <Term(0, "mod")> _
                Friend Shared __Term0 As CSharpModule.ParameterModifier

                Public Shared Function __Action(ByVal [mod] As Lang.VariableProperty) As Lang.VariableProperty
                    Return [mod]
                End Function
            End Class
        End Class

        ''' <summary>
        ''' Chooses between the two initializer kinds and wraps either list in an AllocInitializer,
        ''' so allocation actions receive one type for both.
        ''' </summary>
        <Syntax()> _
        Public Class ObjectOrCollectionInitializer
            Public Shared __ReturnType As Exprs.AllocInitializer

            Public Class __Production0
                <Term(0, "init")> _
                Friend Shared __Term0 As CSharp30Module.ObjectInitializer

                ''' <summary>
                ''' This constructor overload takes member initializers; the one in the next
                ''' alternative takes element initializers.
                ''' </summary>
                Public Shared Function __Action(ByVal init As List(Of Exprs.MemberInitializer)) As Exprs.AllocInitializer
                    Return New Exprs.AllocInitializer(init)
                End Function
            End Class

            Public Class __Production1
                <Term(0, "init")> _
                Friend Shared __Term0 As CSharp30Module.CollectionInitializer

                Public Shared Function __Action(ByVal init As List(Of Exprs.ElementInitializer)) As Exprs.AllocInitializer
                    Return New Exprs.AllocInitializer(init)
                End Function
            End Class
        End Class

        ''' <summary>
        ''' All three alternatives open with __AnonymousToken5 and yield the list unchanged; they
        ''' differ only in how the list ends.
        ''' </summary>
        <Syntax()> _
        Public Class ObjectInitializer
            Public Shared __ReturnType As List(Of Exprs.MemberInitializer)

            ''' <summary>
            ''' The list term is optional here, so this alternative also covers an initializer with
            ''' no members.
            ''' </summary>
            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As __AnonymousToken5
                <Term(1, "init")> _
                Friend Shared __Term1 As Lang.ICollection(Of lit0, lit1, CSharp30Module.MemberInitializerList)
                <Term(2)> _
                Friend Shared __Term2 As __AnonymousToken6

                Public Shared Function __Action(ByVal init As List(Of Exprs.MemberInitializer)) As List(Of Exprs.MemberInitializer)
                    Return init
                End Function
            End Class

            ''' <summary>
            ''' Accepts an extra __AnonymousToken7 after the list and before the final
            ''' __AnonymousToken6; the token adds nothing to the result.
            ''' </summary>
            Public Class __Production1
                <Term(0)> _
                Friend Shared __Term0 As __AnonymousToken5
                <Term(1, "init")> _
                Friend Shared __Term1 As CSharp30Module.MemberInitializerList
                <Term(2)> _
                Friend Shared __Term2 As __AnonymousToken7
                <Term(3)> _
                Friend Shared __Term3 As __AnonymousToken6

                Public Shared Function __Action(ByVal init As List(Of Exprs.MemberInitializer)) As List(Of Exprs.MemberInitializer)
                    Return init
                End Function
            End Class

            ''' <summary>
            ''' Ends in ErrorToken where the other alternatives have __AnonymousToken6, letting an
            ''' initializer whose final token is missing still produce the members parsed so far.
            ''' </summary>
            Public Class __Production2
                <Term(0)> _
                Friend Shared __Term0 As __AnonymousToken5
                <Term(1, "init")> _
                Friend Shared __Term1 As CSharp30Module.MemberInitializerList
                <Term(2)> _
                Friend Shared __Term2 As ErrorToken

                Public Shared Function __Action(ByVal init As List(Of Exprs.MemberInitializer)) As List(Of Exprs.MemberInitializer)
                    Return init
                End Function
            End Class
        End Class

        ''' <summary>
        ''' ListDef collects repeated MemberInitializer matches into a List(Of
        ''' Exprs.MemberInitializer); with no __Action that list is the rule's value.
        ''' </summary>
        <Syntax()> _
        Public Class MemberInitializerList
            Public Shared __ReturnType As List(Of Exprs.MemberInitializer)

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As ListDef(Of CSharp30Module.MemberInitializer)
            End Class
        End Class

        ''' <summary>
        ''' Each member initializer names a member and supplies either an expression or a nested
        ''' object or collection initializer; the Exprs.MemberInitializer constructor is overloaded
        ''' on its second argument, so both alternatives build the same node type.
        ''' </summary>
        <Syntax()> _
        Public Class MemberInitializer
            Public Shared __ReturnType As Exprs.MemberInitializer

            Public Class __Production0
                <Term(0, "id")> _
                Friend Shared __Term0 As Identifier
                <Term(1)> _
                Friend Shared __Term1 As __AnonymousToken8
                <Term(2, "expr")> _
                Friend Shared __Term2 As CSharp30Module.Expression

                Public Shared Function __Action(ByVal id As Lang.ParseTokenReference, ByVal expr As Lang.IExpression) As Exprs.MemberInitializer
                    ' CStr converts the identifier's ParseTokenReference to the name string the
                    ' constructor takes; for a member X given the expression 1, the node pairs "X"
                    ' with that expression.
                    Return New Exprs.MemberInitializer(CStr(id), expr)
                End Function
            End Class

            ''' <summary>
            ''' The value is a nested initializer with no keyword or type before it, handed over as
            ''' the AllocInitializer built by ObjectOrCollectionInitializer.
            ''' </summary>
            Public Class __Production1
                <Term(0, "id")> _
                Friend Shared __Term0 As Identifier
                <Term(1)> _
                Friend Shared __Term1 As __AnonymousToken8
                <Term(2, "init")> _
                Friend Shared __Term2 As CSharp30Module.ObjectOrCollectionInitializer

                Public Shared Function __Action(ByVal id As Lang.ParseTokenReference, ByVal init As Exprs.AllocInitializer) As Exprs.MemberInitializer
                    Return New Exprs.MemberInitializer(CStr(id), init)
                End Function
            End Class
        End Class

        ''' <summary>
        ''' Same three endings as ObjectInitializer, including the ErrorToken alternative for a
        ''' missing final __AnonymousToken6, but the list holds element initializers and is never
        ''' optional.
        ''' </summary>
        <Syntax()> _
        Public Class CollectionInitializer
            Public Shared __ReturnType As List(Of Exprs.ElementInitializer)

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As __AnonymousToken5
                <Term(1, "init")> _
                Friend Shared __Term1 As CSharp30Module.ElementInitializerList
                <Term(2)> _
                Friend Shared __Term2 As __AnonymousToken6

                Public Shared Function __Action(ByVal init As List(Of Exprs.ElementInitializer)) As List(Of Exprs.ElementInitializer)
                    Return init
                End Function
            End Class

            Public Class __Production1
                <Term(0)> _
                Friend Shared __Term0 As __AnonymousToken5
                <Term(1, "init")> _
                Friend Shared __Term1 As CSharp30Module.ElementInitializerList
                <Term(2)> _
                Friend Shared __Term2 As __AnonymousToken7
                <Term(3)> _
                Friend Shared __Term3 As __AnonymousToken6

                Public Shared Function __Action(ByVal init As List(Of Exprs.ElementInitializer)) As List(Of Exprs.ElementInitializer)
                    Return init
                End Function
            End Class

            Public Class __Production2
                <Term(0)> _
                Friend Shared __Term0 As __AnonymousToken5
                <Term(1, "init")> _
                Friend Shared __Term1 As CSharp30Module.ElementInitializerList
                <Term(2)> _
                Friend Shared __Term2 As ErrorToken

                Public Shared Function __Action(ByVal init As List(Of Exprs.ElementInitializer)) As List(Of Exprs.ElementInitializer)
                    Return init
                End Function
            End Class
        End Class

        ''' <summary>
        ''' ListDef collects ElementInitializer matches in written order into a List(Of
        ''' Exprs.ElementInitializer).
        ''' </summary>
        <Syntax()> _
        Public Class ElementInitializerList
            Public Shared __ReturnType As List(Of Exprs.ElementInitializer)

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As ListDef(Of CSharp30Module.ElementInitializer)
            End Class
        End Class

        ''' <summary>
        ''' An element is either one expression or a list of expressions between __AnonymousToken5
        ''' and __AnonymousToken6; the Exprs.ElementInitializer constructor has one overload for
        ''' each.
        ''' </summary>
        <Syntax()> _
        Public Class ElementInitializer
            Public Shared __ReturnType As Exprs.ElementInitializer

            Public Class __Production0
                ''' <summary>
                ''' A single element is parsed with NonAssignmentExpression, not the Expression rule
                ''' used by member initializers and by the multi-expression form below.
                ''' </summary>
                <Term(0, "expr")> _
                Friend Shared __Term0 As CSharp30Module.NonAssignmentExpression

                Public Shared Function __Action(ByVal expr As Lang.IExpression) As Exprs.ElementInitializer
                    Return New Exprs.ElementInitializer(expr)
                End Function
            End Class

            Public Class __Production1
                <Term(0)> _
                Friend Shared __Term0 As __AnonymousToken5
                <Term(1, "exprs")> _
                Friend Shared __Term1 As ListDef(Of CSharp30Module.Expression)
                <Term(2)> _
                Friend Shared __Term2 As __AnonymousToken6

                Public Shared Function __Action(ByVal exprs As List(Of Lang.IExpression)) As Exprs.ElementInitializer
                    ' The whole expression list becomes one element, so an element written with
                    ' three expressions yields one ElementInitializer holding a list of three.
                    Return New Exprs.ElementInitializer(exprs)
                End Function
            End Class
        End Class

        ''' <summary>
        ''' The keyword is followed by member declarators between __AnonymousToken5 and
        ''' __AnonymousToken6; alternative 0 makes the list optional and alternative 1 takes an
        ''' extra __AnonymousToken7 after it, without an ErrorToken alternative like the initializer
        ''' rules have.
        ''' </summary>
        <Syntax()> _
        Public Class AnonymousObjectCreationExpression
            Public Shared __ReturnType As Lang.IExpression

            ' member-declarator-list
            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As CSharp30Module.NewKeyword
                <Term(1)> _
                Friend Shared __Term1 As __AnonymousToken5
                <Term(2, "decls")> _
                Friend Shared __Term2 As Lang.ICollection(Of lit0, lit1, CSharp30Module.MemberDeclaratorList)
                <Term(3)> _
                Friend Shared __Term3 As __AnonymousToken6

                ''' <summary>
                ''' Both alternatives make the same factory call, so the extra token leaves no mark
                ''' on the resulting expression.
                ''' </summary>
                Public Shared Function __Action(ByVal decls As List(Of Exprs.MemberDeclarator)) As Lang.IExpression
                    Return Exprs.CreateAnonymousObjectCreationExpression(decls)
                End Function
            End Class

            ' member-declarator-list
            Public Class __Production1
                <Term(0)> _
                Friend Shared __Term0 As CSharp30Module.NewKeyword
                <Term(1)> _
                Friend Shared __Term1 As __AnonymousToken5
                <Term(2, "decls")> _
                Friend Shared __Term2 As CSharp30Module.MemberDeclaratorList
                <Term(3)> _
                Friend Shared __Term3 As __AnonymousToken7
                <Term(4)> _
                Friend Shared __Term4 As __AnonymousToken6

                Public Shared Function __Action(ByVal decls As List(Of Exprs.MemberDeclarator)) As Lang.IExpression
                    Return Exprs.CreateAnonymousObjectCreationExpression(decls)
                End Function
            End Class
        End Class

        ''' <summary>
        ''' ListDef gathers declarators in written order, so the anonymous object's members keep
        ''' source order.
        ''' </summary>
        <Syntax()> _
        Public Class MemberDeclaratorList
            Public Shared __ReturnType As List(Of Exprs.MemberDeclarator)

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As ListDef(Of CSharp30Module.MemberDeclarator)
            End Class
        End Class

        ''' <summary>
        ''' Each declarator pairs a member name with a value. For declarators x, p.Y and Z assigned
        ''' 1, the names are x, Y and Z, and the values are the simple name, the member access and
        ''' the expression 1.
        ''' </summary>
        <Syntax()> _
        Public Class MemberDeclarator
            Public Shared __ReturnType As Exprs.MemberDeclarator

            Public Class __Production0
                <Term(0, "name")> _
                Friend Shared __Term0 As CSharpModule.SimpleName

                ''' <summary>
                ''' The name is taken from the simple name's Id and the whole simple name becomes
                ''' the value.
                ''' </summary>
                Public Shared Function __Action(ByVal name As Exprs.SimpleName) As Exprs.MemberDeclarator
                    Return Exprs.CreateMemberDeclarator(name.Id, name)
                End Function
            End Class

            Public Class __Production1
                <Term(0, "member")> _
                Friend Shared __Term0 As CSharpModule.MemberAccess

                ''' <summary>
                ''' Only the last member of the access supplies the name, via MemberId; the full
                ''' access expression is the value.
                ''' </summary>
                Public Shared Function __Action(ByVal member As Exprs.MemberAccess) As Exprs.MemberDeclarator
                    Return Exprs.CreateMemberDeclarator(member.MemberId, member)
                End Function
            End Class

            Public Class __Production2
                <Term(0, "id")> _
                Friend Shared __Term0 As Identifier
                <Term(1)> _
                Friend Shared __Term1 As __AnonymousToken8
                <Term(2, "expr")> _
                Friend Shared __Term2 As CSharp30Module.Expression

                ''' <summary>
                ''' Unlike MemberInitializer and LetClause, the token reference is passed as is,
                ''' without CStr, as the name argument of CreateMemberDeclarator.
                ''' </summary>
                Public Shared Function __Action(ByVal id As Lang.ParseTokenReference, ByVal expr As Lang.IExpression) As Exprs.MemberDeclarator
                    Return Exprs.CreateMemberDeclarator(id, expr)
                End Function
            End Class
        End Class

        ''' <summary>
        ''' Alternative 0 encloses an optional parameter list in __AnonymousToken3 and
        ''' __AnonymousToken4; alternative 1 takes one implicitly typed parameter alone. Both
        ''' continue with the arrow and a body that LambdaExpressionBody always delivers as a block.
        ''' </summary>
        <Syntax()> _
        Public Class LambdaExpression
            Public Shared __ReturnType As Exprs.ClosureExpression

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As __AnonymousToken3
                <Term(1, "paramList")> _
                Friend Shared __Term1 As Lang.ICollection(Of lit0, lit1, CSharp30Module.LambdaParameterList)
                <Term(2)> _
                Friend Shared __Term2 As __AnonymousToken4
                <Term(3)> _
                Friend Shared __Term3 As CSharp30Module.LambdaArrow
                <Term(4, "body")> _
                Friend Shared __Term4 As CSharp30Module.LambdaExpressionBody

                Public Shared Function __Action(ByVal paramList As Pair(Of List(Of TypeMembers.FixedParameter), Boolean), ByVal body As Stmts.Block) As Exprs.ClosureExpression
                    ' paramList pairs the parameters with a flag that is True only for an
                    ' implicitly typed list. With no parameters it is Nothing, so the signature is
                    ' built from Nothing and the flag passed is False; two typed parameters give
                    ' (list of 2, False).
                    Return Exprs.CreateClosureExpression(TypeMembers.CreateSignatureDeclaration(If(paramList Is Nothing, Nothing, paramList.First)), body, paramList IsNot Nothing AndAlso paramList.Second)
                End Function
            End Class

            Public Class __Production1
                <Term(0, "param")> _
                Friend Shared __Term0 As CSharp30Module.ImplicitlyTypedLambdaParameter
                <Term(1)> _
                Friend Shared __Term1 As CSharp30Module.LambdaArrow
                <Term(2, "body")> _
                Friend Shared __Term2 As CSharp30Module.LambdaExpressionBody

                Public Shared Function __Action(ByVal param As TypeMembers.FixedParameter, ByVal body As Stmts.Block) As Exprs.ClosureExpression
                    ' The bare parameter becomes a one-element list typed "var" and the flag is
                    ' fixed to True; for x, the arrow and x + 1, the closure has one parameter x
                    ' and a block holding a return of x + 1.
                    Return Exprs.CreateClosureExpression(TypeMembers.CreateSignatureDeclaration(RuntimeUtilities.MakeList(Of TypeMembers.FixedParameter)(param)), body, True)
                End Function
            End Class
        End Class

        ''' <summary>
        ''' The flag records which list kind matched: False for explicitly typed, True for
        ''' implicitly typed. Each list is a ListDef of a single parameter kind, so a list mixing
        ''' typed and untyped parameters matches neither alternative.
        ''' </summary>
        <Syntax()> _
        Public Class LambdaParameterList
            Public Shared __ReturnType As Pair(Of List(Of TypeMembers.FixedParameter), Boolean)

            Public Class __Production0
                <Term(0, "paramList")> _
                Friend Shared __Term0 As CSharp30Module.ExplicitlyTypedLambdaParameterList

                Public Shared Function __Action(ByVal paramList As List(Of TypeMembers.FixedParameter)) As Pair(Of List(Of TypeMembers.FixedParameter), Boolean)
                    Return New Pair(Of List(Of TypeMembers.FixedParameter), Boolean)(paramList, False)
                End Function
            End Class

            Public Class __Production1
                <Term(0, "paramList")> _
                Friend Shared __Term0 As CSharp30Module.ImplicitlyTypedLambdaParameterList

                Public Shared Function __Action(ByVal paramList As List(Of TypeMembers.FixedParameter)) As Pair(Of List(Of TypeMembers.FixedParameter), Boolean)
                    Return New Pair(Of List(Of TypeMembers.FixedParameter), Boolean)(paramList, True)
                End Function
            End Class
        End Class

        ''' <summary>
        ''' ListDef collects explicitly typed parameters in order into the List(Of
        ''' TypeMembers.FixedParameter) paired above.
        ''' </summary>
        <Syntax()> _
        Public Class ExplicitlyTypedLambdaParameterList
            Public Shared __ReturnType As List(Of TypeMembers.FixedParameter)

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As ListDef(Of CSharp30Module.ExplicitlyTypedLambdaParameter)
            End Class
        End Class

        ''' <summary>
        ''' A parameter is an optional modifier, a required type and a name.
        ''' </summary>
        <Syntax()> _
        Public Class ExplicitlyTypedLambdaParameter
            Public Shared __ReturnType As TypeMembers.FixedParameter

            Public Class __Production0
                <Term(0, "mod")> _
                Friend Shared __Term0 As Lang.ICollection(Of lit0, lit1, CSharp30Module.ParameterModifier)
                <Term(1, "type")> _
                Friend Shared __Term1 As CSharp30Module.[Type]
                <Term(2, "id")> _
                Friend Shared __Term2 As Identifier

                ''' <summary>
                ''' mod arrives as a nullable VariableProperty because its term is optional.
                ''' </summary>
                Public Shared Function __Action(ByVal [mod] As Lang.VariableProperty?, ByVal [type] As Lang.IScopeExpression, ByVal id As Lang.ParseTokenReference) As TypeMembers.FixedParameter
                    ' If(mod, ...) substitutes VariableProperty.None when no modifier was written;
                    ' the first CreateFixedParameter argument is Nothing for every lambda
                    ' parameter built in this class.
                    Return TypeMembers.CreateFixedParameter(Nothing, If([mod], Lang.VariableProperty.None), [type], id)
                End Function
            End Class
        End Class

        ''' <summary>
        ''' ListDef collects implicitly typed parameters, which are bare identifiers, in written
        ''' order.
        ''' </summary>
        <Syntax()> _
        Public Class ImplicitlyTypedLambdaParameterList
            Public Shared __ReturnType As List(Of TypeMembers.FixedParameter)

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As ListDef(Of CSharp30Module.ImplicitlyTypedLambdaParameter)
            End Class
        End Class

        <Syntax()> _
        Public Class ImplicitlyTypedLambdaParameter
            Public Shared __ReturnType As TypeMembers.FixedParameter

            Public Class __Production0
                <Term(0, "id")> _
                Friend Shared __Term0 As Identifier

                Public Shared Function __Action(ByVal id As Lang.ParseTokenReference) As TypeMembers.FixedParameter
                    ' Builds the same kind of FixedParameter as the explicit form, but with
                    ' VariableProperty.None and the "var" placeholder type, since no modifier or
                    ' type can be written here.
                    Return TypeMembers.CreateFixedParameter(Nothing, Lang.VariableProperty.None, New CSharpPrimitiveTypeExpression("var"), id)
                End Function
            End Class
        End Class

        ''' <summary>
        ''' Normalizes lambda bodies to blocks, so LambdaExpression can pass body straight to
        ''' CreateClosureExpression without checking its form.
        ''' </summary>
        <Syntax()> _
        Public Class LambdaExpressionBody
            Public Shared __ReturnType As Stmts.Block

            Public Class __Production0
                <Term(0, "expr")> _
                Friend Shared __Term0 As CSharp30Module.Expression

                Public Shared Function __Action(ByVal expr As Lang.IExpression) As Stmts.Block
                    ' An expression body becomes a block with one return statement of that
                    ' expression, so x * 2 turns into a block containing return x * 2.
                    Return Stmts.CreateBlock(RuntimeUtilities.MakeList(Of Lang.IStatement)(Stmts.CreateReturnStatement(expr)))
                End Function
            End Class

            ''' <summary>
            ''' A block body is forwarded unchanged, with no return statement added.
            ''' </summary>
            Public Class __Production1
                <Term(0, "b")> _
                Friend Shared __Term0 As CSharp30Module.Block

                Public Shared Function __Action(ByVal b As Stmts.Block) As Stmts.Block
                    Return b
                End Function
            End Class
        End Class

        ''' <summary>
        ''' A query is a from clause followed by a body; the body may end in an into continuation
        ''' holding another body, so longer queries nest as FromClause, QueryBody, IntoClause,
        ''' QueryBody and so on.
        ''' </summary>
        <Syntax()> _
        Public Class QueryExpression
            Public Shared __ReturnType As Lang.IExpression

            Public Class __Production0
                <Term(0, "from")> _
                Friend Shared __Term0 As CSharp30Module.FromClause
                <Term(1, "body")> _
                Friend Shared __Term1 As CSharp30Module.QueryBody

                Public Shared Function __Action(ByVal [from] As Queries.FromClause, ByVal body As Queries.QueryBody) As Lang.IExpression
                    Return Queries.CreateQueryExpression([from], body)
                End Function
            End Class
        End Class

        <Syntax()> _
        Public Class FromClause
            Public Shared __ReturnType As Queries.FromClause

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As CSharp30Module.FromKeyword
                ''' <summary>
                ''' Optional explicit type for the range variable, passed first to the FromClause
                ''' constructor along with the identifier and the source expression.
                ''' </summary>
                <Term(1, "type")> _
                Friend Shared __Term1 As Lang.ICollection(Of lit0, lit1, CSharp30Module.[Type])
                <Term(2, "id")> _
                Friend Shared __Term2 As Identifier
                <Term(3)> _
                Friend Shared __Term3 As CSharp30Module.InKeyword
                <Term(4, "expr")> _
                Friend Shared __Term4 As CSharp30Module.Expression

                Public Shared Function __Action(ByVal [type] As Lang.IScopeExpression, ByVal id As Lang.ParseTokenReference, ByVal expr As Lang.IExpression) As Queries.FromClause
                    Return New Queries.FromClause([type], id, expr)
                End Function
            End Class
        End Class

        ''' <summary>
        ''' Optional body clauses, then exactly one select or group clause, then an optional into
        ''' continuation.
        ''' </summary>
        <Syntax()> _
        Public Class QueryBody
            Public Shared __ReturnType As Queries.QueryBody

            Public Class __Production0
                <Term(0, "clauses")> _
                Friend Shared __Term0 As Lang.ICollection(Of lit0, lit1, CSharp30Module.QueryBodyClauses)
                <Term(1, "select")> _
                Friend Shared __Term1 As CSharp30Module.SelectClause
                <Term(2, "into")> _
                Friend Shared __Term2 As Lang.ICollection(Of lit0, lit1, CSharp30Module.IntoClause)

                ''' <summary>
                ''' CreateQueryBody is overloaded on its second argument: a SelectClause here, a
                ''' GroupClause in the next alternative.
                ''' </summary>
                Public Shared Function __Action(ByVal clauses As List(Of Queries.IQueryBodyClause), ByVal [select] As Queries.SelectClause, ByVal into As Queries.IntoClause) As Queries.QueryBody
                    Return Queries.CreateQueryBody(clauses, [select], into)
                End Function
            End Class

            Public Class __Production1
                <Term(0, "clauses")> _
                Friend Shared __Term0 As Lang.ICollection(Of lit0, lit1, CSharp30Module.QueryBodyClauses)
                <Term(1, "group")> _
                Friend Shared __Term1 As CSharp30Module.GroupClause
                <Term(2, "into")> _
                Friend Shared __Term2 As Lang.ICollection(Of lit0, lit1, CSharp30Module.IntoClause)

                Public Shared Function __Action(ByVal clauses As List(Of Queries.IQueryBodyClause), ByVal [group] As Queries.GroupClause, ByVal into As Queries.IntoClause) As Queries.QueryBody
                    Return Queries.CreateQueryBody(clauses, [group], into)
                End Function
            End Class
        End Class

        ''' <summary>
        ''' Left-recursive list: the first clause starts a one-element list and each later clause is
        ''' appended to the list built so far.
        ''' </summary>
        <Syntax()> _
        Public Class QueryBodyClauses
            Public Shared __ReturnType As List(Of Queries.IQueryBodyClause)

            ' query-body-clauses
            '                   query-body-clause
            Public Class __Production0
                <Term(0, "clauses")> _
                Friend Shared __Term0 As CSharp30Module.QueryBodyClauses
                <Term(1, "clause")> _
                Friend Shared __Term1 As CSharp30Module.QueryBodyClause

                Public Shared Function __Action(ByVal clauses As List(Of Queries.IQueryBodyClause), ByVal clause As Queries.IQueryBodyClause) As List(Of Queries.IQueryBodyClause)
                    ' For from, where and orderby clauses the list grows as [from], [from, where],
                    ' [from, where, orderby], keeping source order.
                    Return RuntimeUtilities.ListAppend(Of Queries.IQueryBodyClause)(clauses, clause)
                End Function
            End Class

            ' query-body-clause
            Public Class __Production1
                <Term(0, "clause")> _
                Friend Shared __Term0 As CSharp30Module.QueryBodyClause

                Public Shared Function __Action(ByVal clause As Queries.IQueryBodyClause) As List(Of Queries.IQueryBodyClause)
                    ' Base case of the recursion: a single clause becomes a one-element list
                    ' through MakeList.
                    Return RuntimeUtilities.MakeList(Of Queries.IQueryBodyClause)(clause)
                End Function
            End Class
        End Class

        ''' <summary>
        ''' Six clause kinds may appear in a body, each alternative a single unnamed term with no
        ''' __Action; JoinClause and JoinIntoClause both yield a Queries.JoinClause.
        ''' </summary>
        <Syntax()> _
        Public Class QueryBodyClause
            Public Shared __ReturnType As Queries.IQueryBodyClause

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As CSharp30Module.FromClause
            End Class

            Public Class __Production1
                <Term(0)> _
                Friend Shared __Term0 As CSharp30Module.LetClause
            End Class

            Public Class __Production2
                <Term(0)> _
                Friend Shared __Term0 As CSharp30Module.WhereClause
            End Class

            Public Class __Production3
                <Term(0)> _
                Friend Shared __Term0 As CSharp30Module.JoinClause
            End Class

            Public Class __Production4
                <Term(0)> _
                Friend Shared __Term0 As CSharp30Module.JoinIntoClause
            End Class

            Public Class __Production5
                <Term(0)> _
                Friend Shared __Term0 As CSharp30Module.OrderByClause
            End Class
        End Class

        ''' <summary>
        ''' let binds a name to an expression inside the query.
        ''' </summary>
        <Syntax()> _
        Public Class LetClause
            Public Shared __ReturnType As Queries.LetClause

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As CSharp30Module.LetKeyword
                <Term(1, "id")> _
                Friend Shared __Term1 As Identifier
                <Term(2)> _
                Friend Shared __Term2 As __AnonymousToken8
                <Term(3, "expr")> _
                Friend Shared __Term3 As CSharp30Module.Expression

                Public Shared Function __Action(ByVal id As Lang.ParseTokenReference, ByVal expr As Lang.IExpression) As Queries.LetClause
                    ' CStr turns the identifier token into the name string the LetClause
                    ' constructor takes.
                    Return New Queries.LetClause(CStr(id), expr)
                End Function
            End Class
        End Class

        <Syntax()> _
        Public Class WhereClause
            Public Shared __ReturnType As Queries.WhereClause

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As CSharp30Module.WhereKeyword
                ''' <summary>
                ''' The condition is parsed by the base BooleanExpression rule, not this module's
                ''' Expression rule used by the other clauses.
                ''' </summary>
                <Term(1, "expr")> _
                Friend Shared __Term1 As CSharpModule.BooleanExpression

                Public Shared Function __Action(ByVal expr As Lang.IExpression) As Queries.WhereClause
                    Return Queries.CreateWhereClause(expr)
                End Function
            End Class
        End Class

        ''' <summary>
        ''' Terms follow the join syntax in order: optional type, identifier, in, the source e1, on,
        ''' the key e2, equals, the key e3.
        ''' </summary>
        <Syntax()> _
        Public Class JoinClause
            Public Shared __ReturnType As Queries.JoinClause

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As CSharp30Module.JoinKeyword
                <Term(1, "type")> _
                Friend Shared __Term1 As Lang.ICollection(Of lit0, lit1, CSharp30Module.[Type])
                <Term(2, "id")> _
                Friend Shared __Term2 As Identifier
                <Term(3)> _
                Friend Shared __Term3 As CSharp30Module.InKeyword
                <Term(4, "e1")> _
                Friend Shared __Term4 As CSharp30Module.Expression
                <Term(5)> _
                Friend Shared __Term5 As CSharp30Module.OnKeyword
                <Term(6, "e2")> _
                Friend Shared __Term6 As CSharp30Module.Expression
                <Term(7)> _
                Friend Shared __Term7 As CSharp30Module.EqualsKeyword
                <Term(8, "e3")> _
                Friend Shared __Term8 As CSharp30Module.Expression

                Public Shared Function __Action(ByVal [type] As Lang.IScopeExpression, ByVal id As Lang.ParseTokenReference, ByVal e1 As Lang.IExpression, ByVal e2 As Lang.IExpression, ByVal e3 As Lang.IExpression) As Queries.JoinClause
                    ' The five values go to the constructor by position, so swapping e2 and e3
                    ' here would swap the two compared keys.
                    Return New Queries.JoinClause([type], id, e1, e2, e3)
                End Function
            End Class
        End Class

        ''' <summary>
        ''' Repeats JoinClause's nine terms and adds into with a second identifier.
        ''' </summary>
        <Syntax()> _
        Public Class JoinIntoClause
            Public Shared __ReturnType As Queries.JoinClause

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As CSharp30Module.JoinKeyword
                <Term(1, "type")> _
                Friend Shared __Term1 As Lang.ICollection(Of lit0, lit1, CSharp30Module.[Type])
                <Term(2, "id")> _
                Friend Shared __Term2 As Identifier
                <Term(3)> _
                Friend Shared __Term3 As CSharp30Module.InKeyword
                <Term(4, "e1")> _
                Friend Shared __Term4 As CSharp30Module.Expression
                <Term(5)> _
                Friend Shared __Term5 As CSharp30Module.OnKeyword
                <Term(6, "e2")> _
                Friend Shared __Term6 As CSharp30Module.Expression
                <Term(7)> _
                Friend Shared __Term7 As CSharp30Module.EqualsKeyword
                <Term(8, "e3")> _
                Friend Shared __Term8 As CSharp30Module.Expression
                <Term(9)> _
                Friend Shared __Term9 As CSharp30Module.IntoKeyword
                <Term(10, "intoId")> _
                Friend Shared __Term10 As Identifier

                Public Shared Function __Action(ByVal [type] As Lang.IScopeExpression, ByVal id As Lang.ParseTokenReference, ByVal e1 As Lang.IExpression, ByVal e2 As Lang.IExpression, ByVal e3 As Lang.IExpression, ByVal intoId As Lang.ParseTokenReference) As Queries.JoinClause
                    ' The six-argument constructor of the same Queries.JoinClause type receives
                    ' intoId as a ParseTokenReference, without CStr.
                    Return New Queries.JoinClause([type], id, e1, e2, e3, intoId)
                End Function
            End Class
        End Class

        <Syntax()> _
        Public Class OrderByClause
            Public Shared __ReturnType As Queries.OrderByClause

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As CSharp30Module.OrderByKeyword
                ''' <summary>
                ''' ListDef collects the orderings in written order, so the first ordering written
                ''' is first in the list.
                ''' </summary>
                <Term(1, "clauses")> _
                Friend Shared __Term1 As ListDef(Of CSharp30Module.Ordering)

                Public Shared Function __Action(ByVal clauses As List(Of Queries.Ordering)) As Queries.OrderByClause
                    Return Queries.CreateOrderByClause(clauses)
                End Function
            End Class
        End Class

        ''' <summary>
        ''' The Boolean passed to CreateOrdering is True when no direction keyword follows and with
        ''' ascending, and False only with descending; a then b descending gives (a, True), (b,
        ''' False).
        ''' </summary>
        <Syntax()> _
        Public Class Ordering
            Public Shared __ReturnType As Queries.Ordering

            Public Class __Production0
                <Term(0, "expr")> _
                Friend Shared __Term0 As CSharp30Module.Expression

                Public Shared Function __Action(ByVal expr As Lang.IExpression) As Queries.Ordering
                    Return Queries.CreateOrdering(expr, True)
                End Function
            End Class

            Public Class __Production1
                <Term(0, "expr")> _
                Friend Shared __Term0 As CSharp30Module.Expression
                <Term(1)> _
                Friend Shared __Term1 As CSharp30Module.AscendingKeyword

                Public Shared Function __Action(ByVal expr As Lang.IExpression) As Queries.Ordering
                    Return Queries.CreateOrdering(expr, True)
                End Function
            End Class

            Public Class __Production2
                <Term(0, "expr")> _
                Friend Shared __Term0 As CSharp30Module.Expression
                <Term(1)> _
                Friend Shared __Term1 As CSharp30Module.DescendingKeyword

                Public Shared Function __Action(ByVal expr As Lang.IExpression) As Queries.Ordering
                    Return Queries.CreateOrdering(expr, False)
                End Function
            End Class
        End Class

        <Syntax()> _
        Public Class SelectClause
            Public Shared __ReturnType As Queries.SelectClause

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As CSharp30Module.SelectKeyword
                <Term(1, "expr")> _
                Friend Shared __Term1 As CSharp30Module.Expression

                ''' <summary>
                ''' The projected expression is the only value kept; the select keyword itself is
                ''' not passed on.
                ''' </summary>
                Public Shared Function __Action(ByVal expr As Lang.IExpression) As Queries.SelectClause
                    Return Queries.CreateSelectClause(expr)
                End Function
            End Class
        End Class

        ''' <summary>
        ''' The grouped element comes first and the key expression second, in the order
        ''' CreateGroupClause receives them.
        ''' </summary>
        <Syntax()> _
        Public Class GroupClause
            Public Shared __ReturnType As Queries.GroupClause

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As CSharp30Module.GroupKeyword
                <Term(1, "expr")> _
                Friend Shared __Term1 As CSharp30Module.Expression
                <Term(2)> _
                Friend Shared __Term2 As CSharp30Module.ByKeyword
                <Term(3, "byExpr")> _
                Friend Shared __Term3 As CSharp30Module.Expression

                Public Shared Function __Action(ByVal expr As Lang.IExpression, ByVal byExpr As Lang.IExpression) As Queries.GroupClause
                    Return Queries.CreateGroupClause(expr, byExpr)
                End Function
            End Class
        End Class

        ''' <summary>
        ''' A continuation names the result and is followed by a full QueryBody, which may end in
        ''' another into, so recursion between QueryBody and IntoClause allows any depth.
        ''' </summary>
        <Syntax()> _
        Public Class IntoClause
            Public Shared __ReturnType As Queries.IntoClause

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As CSharp30Module.IntoKeyword
                <Term(1, "id")> _
                Friend Shared __Term1 As Identifier
                <Term(2, "body")> _
                Friend Shared __Term2 As CSharp30Module.QueryBody

                Public Shared Function __Action(ByVal id As Lang.ParseTokenReference, ByVal body As Queries.QueryBody) As Queries.IntoClause
                    ' As in LetClause, CStr turns the identifier token into the name string.
                    Return New Queries.IntoClause(CStr(id), body)
                End Function
            End Class
        End Class

#If False Then ' One copy is built: CSharpModule's InKeyword, NewKeyword, ThisKeyword and WhereKeyword (same texts)
        <Token(TokenModifiers.Final, "InKeyword", "in"), Keyword()> _
        Friend Class InKeyword
            Public Shared __ReturnType As Lang.ParseTokenReference

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As __lit76
            End Class
        End Class

        <Keyword(), Token(TokenModifiers.Final, "NewKeyword", "new")> _
        Friend Class NewKeyword
            Public Shared __ReturnType As Lang.ParseTokenReference

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As __lit58
            End Class
        End Class

        <Keyword(), Token(TokenModifiers.Final, "ThisKeyword", "this")> _
        Friend Class ThisKeyword
            Public Shared __ReturnType As Lang.ParseTokenReference

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As __lit56
            End Class
        End Class

        <Keyword(), Token(TokenModifiers.Final, "WhereKeyword", "where")> _
        Friend Class WhereKeyword
            Public Shared __ReturnType As Lang.ParseTokenReference

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As __lit92
            End Class
        End Class
#End If

        ''' <summary>
        ''' Each keyword class matches one literal term; its Token attribute gives the token name
        ''' and text with TokenModifiers.Final, and the Keyword attribute is applied alongside. The
        ''' same pattern repeats for every keyword below.
        ''' </summary>
        <Token(TokenModifiers.Final, "FromKeyword", "from"), Keyword()> _
        Friend Class FromKeyword
            Public Shared __ReturnType As Lang.ParseTokenReference

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As __lit179
            End Class
        End Class

        <Keyword(), Token(TokenModifiers.Final, "LetKeyword", "let")> _
        Friend Class LetKeyword
            Public Shared __ReturnType As Lang.ParseTokenReference

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As __lit180
            End Class
        End Class

        <Token(TokenModifiers.Final, "JoinKeyword", "join"), Keyword()> _
        Friend Class JoinKeyword
            Public Shared __ReturnType As Lang.ParseTokenReference

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As __lit181
            End Class
        End Class

        <Token(TokenModifiers.Final, "OnKeyword", "on"), Keyword()> _
        Friend Class OnKeyword
            Public Shared __ReturnType As Lang.ParseTokenReference

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As __lit182
            End Class
        End Class

        <Keyword(), Token(TokenModifiers.Final, "EqualsKeyword", "equals")> _
        Friend Class EqualsKeyword
            Public Shared __ReturnType As Lang.ParseTokenReference

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As __lit183
            End Class
        End Class

        ''' <summary>
        ''' This token serves both the join-into form and the IntoClause continuation.
        ''' </summary>
        <Keyword(), Token(TokenModifiers.Final, "IntoKeyword", "into")> _
        Friend Class IntoKeyword
            Public Shared __ReturnType As Lang.ParseTokenReference

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As __lit184
            End Class
        End Class

        <Token(TokenModifiers.Final, "OrderByKeyword", "orderby"), Keyword()> _
        Friend Class OrderByKeyword
            Public Shared __ReturnType As Lang.ParseTokenReference

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As __lit185
            End Class
        End Class

        <Token(TokenModifiers.Final, "AscendingKeyword", "ascending"), Keyword()> _
        Friend Class AscendingKeyword
            Public Shared __ReturnType As Lang.ParseTokenReference

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As __lit186
            End Class
        End Class

        <Token(TokenModifiers.Final, "DescendingKeyword", "descending"), Keyword()> _
        Friend Class DescendingKeyword
            Public Shared __ReturnType As Lang.ParseTokenReference

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As __lit187
            End Class
        End Class

        <Token(TokenModifiers.Final, "SelectKeyword", "select"), Keyword()> _
        Friend Class SelectKeyword
            Public Shared __ReturnType As Lang.ParseTokenReference

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As __lit188
            End Class
        End Class

        <Keyword(), Token(TokenModifiers.Final, "GroupKeyword", "group")> _
        Friend Class GroupKeyword
            Public Shared __ReturnType As Lang.ParseTokenReference

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As __lit189
            End Class
        End Class

        <Keyword(), Token(TokenModifiers.Final, "ByKeyword", "by")> _
        Friend Class ByKeyword
            Public Shared __ReturnType As Lang.ParseTokenReference

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As __lit190
            End Class
        End Class

        ''' <summary>
        ''' TypeInferenceType uses this token only as an unnamed term; its action builds the type
        ''' expression from the text "var" rather than from the token's value.
        ''' </summary>
        <Keyword(), Token(TokenModifiers.Final, "VarKeyword", "var")> _
        Friend Class VarKeyword
            Public Shared __ReturnType As Lang.ParseTokenReference

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As __lit191
            End Class
        End Class

        ''' <summary>
        ''' Unlike the keywords, the arrow carries the Operator attribute and TokenModifiers.None
        ''' instead of Final; both LambdaExpression alternatives place it between the parameters and
        ''' the body.
        ''' </summary>
        <[Operator](), Token(TokenModifiers.None, "LambdaArrow", "=>")> _
        Friend Class LambdaArrow
            Public Shared __ReturnType As Lang.ParseTokenReference

            Public Class __Production0
                <Term(0)> _
                Friend Shared __Term0 As __lit192
            End Class
        End Class
    End Class
End Namespace
