Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
Partial Public Class CSharpModule

    <Syntax>
    Public Class AccessConstraint
        Public Shared __ReturnType As TypeAccessConstraint

        #Region "class AccessConstraint.Production<0> : AccessConstraint -> AccessModifier"
        Public Class __Production0
            <Term(0, "am")>
            Friend Shared __Term0 As CSharpModule.AccessModifier

            Public Shared Function __Action(ByVal am As Microsoft.Modeling.Languages.Types.AccessModifier) As TypeAccessConstraint
                Return New TypeAccessConstraint(am)
            End Function

        End Class
        #End Region

        #Region "class AccessConstraint.Production<1> : AccessConstraint -> AccessConstraint Stick AccessModifier"
        Public Class __Production1
            <Term(0, "ac")>
            Friend Shared __Term0 As CSharpModule.AccessConstraint
            <Term(1)>
            Friend Shared __Term1 As CSharpModule.Stick
            <Term(2, "am")>
            Friend Shared __Term2 As CSharpModule.AccessModifier

            Public Shared Function __Action(ByVal ac As TypeAccessConstraint, ByVal am As Microsoft.Modeling.Languages.Types.AccessModifier) As TypeAccessConstraint
                Return ac.Or(am)
            End Function

        End Class
        #End Region

    End Class

    <Syntax>
    Public Class NewConstraint
        Public Shared __ReturnType As TypeConstraint

        #Region "class NewConstraint.Production<0> : NewConstraint -> New OParen CParen"
        Public Class __Production0
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.NewKeyword
            <Term(1)>
            Friend Shared __Term1 As CSharpModule.OParen
            <Term(2)>
            Friend Shared __Term2 As CSharpModule.CParen

            Public Shared Function __Action() As TypeConstraint
                Return New TypeConstraint(True, False, False)
            End Function

        End Class
        #End Region

    End Class

    <Syntax>
    Public Class ClassConstraint
        Public Shared __ReturnType As IScopeExpression

        #Region "class ClassConstraint.Production<0> : ClassConstraint -> ClassType"
        Public Class __Production0
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.ClassType

        End Class
        #End Region

        #Region "class ClassConstraint.Production<1> : ClassConstraint -> ClassKeyword"
        Public Class __Production1
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.ClassKeyword

            Public Shared Function __Action() As IScopeExpression
                Return New TypeConstraint(False, True, False)
            End Function

        End Class
        #End Region

        #Region "class ClassConstraint.Production<2> : ClassConstraint -> StructKeyword"
        Public Class __Production2
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.StructKeyword

            Public Shared Function __Action() As IScopeExpression
                Return New TypeConstraint(False, False, True)
            End Function

        End Class
        #End Region

    End Class

    <Syntax>
    Public Class InterfaceConstraints
        Public Shared __ReturnType As List(Of IScopeExpression)

        #Region "class InterfaceConstraints.Production<0> : InterfaceConstraints -> InterfaceConstraint"
        Public Class __Production0
            <Term(0, "item")>
            Friend Shared __Term0 As CSharpModule.InterfaceConstraint

            Public Shared Function __Action(ByVal item As IScopeExpression) As List(Of IScopeExpression)
                Return RuntimeUtilities.MakeList(Of IScopeExpression)(item)
            End Function

        End Class
        #End Region

        #Region "class InterfaceConstraints.Production<1> : InterfaceConstraints -> InterfaceConstraints Comma InterfaceConstraint"
        Public Class __Production1
            <Term(0, "list")>
            Friend Shared __Term0 As CSharpModule.InterfaceConstraints
            <Term(1)>
            Friend Shared __Term1 As CSharpModule.Comma
            <Term(2, "item")>
            Friend Shared __Term2 As CSharpModule.InterfaceConstraint

            Public Shared Function __Action(ByVal list As List(Of IScopeExpression), ByVal item As IScopeExpression) As List(Of IScopeExpression)
                Return RuntimeUtilities.ListAppend(Of IScopeExpression)(list, item)
            End Function

        End Class
        #End Region

    End Class

    <Syntax>
    Public Class InterfaceConstraint
        Public Shared __ReturnType As IScopeExpression

        #Region "class InterfaceConstraint.Production<0> : InterfaceConstraint -> InterfaceType"
        Public Class __Production0
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.InterfaceType

        End Class
        #End Region

    End Class

    <Syntax>
    Public Class MemberModifier
        Public Shared __ReturnType As MemberModifierCode

        #Region "class MemberModifier.Production<0> : MemberModifier -> AbstractKeyword"
        Public Class __Production0
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.AbstractKeyword

            Public Shared Function __Action() As MemberModifierCode
                Return MemberModifierCode.Abstract
            End Function

        End Class
        #End Region

        #Region "class MemberModifier.Production<1> : MemberModifier -> ExternKeyword"
        Public Class __Production1
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.ExternKeyword

            Public Shared Function __Action() As MemberModifierCode
                Return MemberModifierCode.Extern
            End Function

        End Class
        #End Region

        #Region "class MemberModifier.Production<2> : MemberModifier -> InternalKeyword"
        Public Class __Production2
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.InternalKeyword

            Public Shared Function __Action() As MemberModifierCode
                Return MemberModifierCode.Internal
            End Function

        End Class
        #End Region

        #Region "class MemberModifier.Production<3> : MemberModifier -> IsolatedKeyword"
        Public Class __Production3
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.IsolatedKeyword

            Public Shared Function __Action() As MemberModifierCode
                Return MemberModifierCode.Isolated
            End Function

        End Class
        #End Region

        #Region "class MemberModifier.Production<4> : MemberModifier -> NewKeyword"
        Public Class __Production4
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.NewKeyword

            Public Shared Function __Action() As MemberModifierCode
                Return MemberModifierCode.[New]
            End Function

        End Class
        #End Region

        #Region "class MemberModifier.Production<5> : MemberModifier -> OverrideKeyword"
        Public Class __Production5
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.OverrideKeyword

            Public Shared Function __Action() As MemberModifierCode
                Return MemberModifierCode.Override
            End Function

        End Class
        #End Region

        #Region "class MemberModifier.Production<6> : MemberModifier -> PrivateKeyword"
        Public Class __Production6
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.PrivateKeyword

            Public Shared Function __Action() As MemberModifierCode
                Return MemberModifierCode.[Private]
            End Function

        End Class
        #End Region

        #Region "class MemberModifier.Production<7> : MemberModifier -> ProtectedKeyword"
        Public Class __Production7
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.ProtectedKeyword

            Public Shared Function __Action() As MemberModifierCode
                Return MemberModifierCode.[Protected]
            End Function

        End Class
        #End Region

        #Region "class MemberModifier.Production<8> : MemberModifier -> PublicKeyword"
        Public Class __Production8
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.PublicKeyword

            Public Shared Function __Action() As MemberModifierCode
                Return MemberModifierCode.[Public]
            End Function

        End Class
        #End Region

        #Region "class MemberModifier.Production<9> : MemberModifier -> PureKeyword"
        Public Class __Production9
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.PureKeyword

            Public Shared Function __Action() As MemberModifierCode
                Return MemberModifierCode.Pure
            End Function

        End Class
        #End Region

        #Region "class MemberModifier.Production<10> : MemberModifier -> ReadonlyKeyword"
        Public Class __Production10
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.ReadonlyKeyword

            Public Shared Function __Action() As MemberModifierCode
                Return MemberModifierCode.[ReadOnly]
            End Function

        End Class
        #End Region

        #Region "class MemberModifier.Production<11> : MemberModifier -> SealedKeyword"
        Public Class __Production11
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.SealedKeyword

            Public Shared Function __Action() As MemberModifierCode
                Return MemberModifierCode.Sealed
            End Function

        End Class
        #End Region

        #Region "class MemberModifier.Production<12> : MemberModifier -> StaticKeyword"
        Public Class __Production12
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.StaticKeyword

            Public Shared Function __Action() As MemberModifierCode
                Return MemberModifierCode.[Static]
            End Function

        End Class
        #End Region

        #Region "class MemberModifier.Production<13> : MemberModifier -> UnsafeKeyword"
        Public Class __Production13
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.UnsafeKeyword

            Public Shared Function __Action() As MemberModifierCode
                Return MemberModifierCode.Unsafe
            End Function

        End Class
        #End Region

        #Region "class MemberModifier.Production<14> : MemberModifier -> VirtualKeyword"
        Public Class __Production14
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.VirtualKeyword

            Public Shared Function __Action() As MemberModifierCode
                Return MemberModifierCode.Virtual
            End Function

        End Class
        #End Region

        #Region "class MemberModifier.Production<15> : MemberModifier -> VolatileKeyword"
        Public Class __Production15
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.VolatileKeyword

            Public Shared Function __Action() As MemberModifierCode
                Return MemberModifierCode.Volatile
            End Function

        End Class
        #End Region

        #Region "class MemberModifier.Production<16> : MemberModifier -> AsyncKeyword"
        Public Class __Production16
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.AsyncKeyword

            Public Shared Function __Action() As MemberModifierCode
                Return MemberModifierCode.Async
            End Function

        End Class
        #End Region

    End Class

    <Syntax>
    Public Class ClassBase
        Public Shared __ReturnType As List(Of IScopeExpression)

        #Region "class ClassBase.Production<0> : ClassBase -> Colon ClassTypeList"
        Public Class __Production0
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.Colon
            <Term(1, "list")>
            Friend Shared __Term1 As CSharpModule.ClassTypeList

            Public Shared Function __Action(ByVal list As List(Of IScopeExpression)) As List(Of IScopeExpression)
                Return list
            End Function

        End Class
        #End Region

    End Class

    <Syntax>
    Public Class ClassTypeList
        Public Shared __ReturnType As List(Of IScopeExpression)

        #Region "class ClassTypeList.Production<0> : ClassTypeList -> ClassType"
        Public Class __Production0
            <Term(0, "item")>
            Friend Shared __Term0 As CSharpModule.ClassType

            Public Shared Function __Action(ByVal item As IScopeExpression) As List(Of IScopeExpression)
                Return RuntimeUtilities.MakeList(Of IScopeExpression)(item)
            End Function

        End Class
        #End Region

        #Region "class ClassTypeList.Production<1> : ClassTypeList -> ClassTypeList Comma ClassType"
        Public Class __Production1
            <Term(0, "list")>
            Friend Shared __Term0 As CSharpModule.ClassTypeList
            <Term(1)>
            Friend Shared __Term1 As CSharpModule.Comma
            <Term(2, "item")>
            Friend Shared __Term2 As CSharpModule.ClassType

            Public Shared Function __Action(ByVal list As List(Of IScopeExpression), ByVal item As IScopeExpression) As List(Of IScopeExpression)
                Return RuntimeUtilities.ListAppend(Of IScopeExpression)(list, item)
            End Function

        End Class
        #End Region

    End Class

    <Syntax>
    Public Class InterfaceTypeList
        Public Shared __ReturnType As List(Of IScopeExpression)

        #Region "class InterfaceTypeList.Production<0> : InterfaceTypeList -> ScopeType"
        Public Class __Production0
            <Term(0, "item")>
            Friend Shared __Term0 As CSharpModule.ScopeType

            Public Shared Function __Action(ByVal item As IScopeExpression) As List(Of IScopeExpression)
                Return RuntimeUtilities.MakeListOp(Of IScopeExpression)(New IScopeExpression() {item})
            End Function

        End Class
        #End Region

        #Region "class InterfaceTypeList.Production<1> : InterfaceTypeList -> InterfaceTypeList Comma ScopeType"
        Public Class __Production1
            <Term(0, "list")>
            Friend Shared __Term0 As CSharpModule.InterfaceTypeList
            <Term(1)>
            Friend Shared __Term1 As CSharpModule.Comma
            <Term(2, "item")>
            Friend Shared __Term2 As CSharpModule.ScopeType

            Public Shared Function __Action(ByVal list As List(Of IScopeExpression), ByVal item As IScopeExpression) As List(Of IScopeExpression)
                Return RuntimeUtilities.ListAppendOp(Of IScopeExpression)(list, item)
            End Function

        End Class
        #End Region

    End Class

    <Syntax(CType(16, SyntaxModifiers))>
    Public Class ClassMemberDeclaration
        Public Shared __ReturnType As IMemberDeclaration

        #Region "class ClassMemberDeclaration.Production<0> : ClassMemberDeclaration -> ConstantDeclaration"
        Public Class __Production0
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.ConstantDeclaration

        End Class
        #End Region

        #Region "class ClassMemberDeclaration.Production<1> : ClassMemberDeclaration -> FieldDeclaration"
        Public Class __Production1
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.FieldDeclaration

        End Class
        #End Region

        #Region "class ClassMemberDeclaration.Production<2> : ClassMemberDeclaration -> MethodDeclaration"
        Public Class __Production2
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.MethodDeclaration

        End Class
        #End Region

        #Region "class ClassMemberDeclaration.Production<3> : ClassMemberDeclaration -> PropertyDeclaration"
        Public Class __Production3
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.PropertyDeclaration

        End Class
        #End Region

        #Region "class ClassMemberDeclaration.Production<4> : ClassMemberDeclaration -> EventDeclaration"
        Public Class __Production4
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.EventDeclaration

        End Class
        #End Region

        #Region "class ClassMemberDeclaration.Production<5> : ClassMemberDeclaration -> IndexerDeclaration"
        Public Class __Production5
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.IndexerDeclaration

        End Class
        #End Region

        #Region "class ClassMemberDeclaration.Production<6> : ClassMemberDeclaration -> OperatorDeclaration"
        Public Class __Production6
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.OperatorDeclaration

        End Class
        #End Region

        #Region "class ClassMemberDeclaration.Production<7> : ClassMemberDeclaration -> TypeDeclaration"
        Public Class __Production7
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.TypeDeclaration

        End Class
        #End Region

        #Region "class ClassMemberDeclaration.Production<8> : ClassMemberDeclaration -> DestructorDeclaration"
        Public Class __Production8
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.DestructorDeclaration

        End Class
        #End Region

        #Region "class ClassMemberDeclaration.Production<9> : ClassMemberDeclaration -> ConstructorDeclaration"
        Public Class __Production9
            <Term(0)>
            Friend Shared __Term0 As CSharpModule.ConstructorDeclaration

        End Class
        #End Region

    End Class

    <Syntax>
    Public Class ConstantDeclaration
        Public Shared __ReturnType As TypeMembers.ConstantDeclaration

        #Region "class ConstantDeclaration.Production<0> : ConstantDeclaration -> Attributes{0..1} MemberModifier{0..*} ConstKeyword Type ConstantDeclarators Semicolon"
        Public Class __Production0
            <Term(0, "attr")>
            Friend Shared __Term0 As ICollection(Of lit0, lit1, CSharpModule.Attributes)
            <Term(1, "mods")>
            Friend Shared __Term1 As ICollection(Of lit0, Unbounded, CSharpModule.MemberModifier)
            <Term(2)>
            Friend Shared __Term2 As CSharpModule.ConstKeyword
            <Term(3, "ctype")>
            Friend Shared __Term3 As CSharpModule.Type
            <Term(4, "decls")>
            Friend Shared __Term4 As CSharpModule.ConstantDeclarators
            <Term(5)>
            Friend Shared __Term5 As CSharpModule.Semicolon

            Public Shared Function __Action(ByVal attr As List(Of Microsoft.Modeling.Languages.AttributeSection), ByVal mods As List(Of MemberModifierCode), ByVal [ctype] As IScopeExpression, ByVal decls As List(Of TypeMembers.ConstantDeclarator)) As TypeMembers.ConstantDeclaration
                Return TypeMembers.CreateConstantDeclaration(attr, mods, [ctype], decls)
            End Function

        End Class
        #End Region

    End Class

    <Syntax>
    Public Class ConstantDeclarator
        Public Shared __ReturnType As TypeMembers.ConstantDeclarator

        #Region "class ConstantDeclarator.Production<0> : ConstantDeclarator -> Identifier EqualsToken ConstantExpression"
        Public Class __Production0
            <Term(0, "id")>
            Friend Shared __Term0 As Identifier
            <Term(1)>
            Friend Shared __Term1 As CSharpModule.EqualsToken
            <Term(2, "expr")>
            Friend Shared __Term2 As CSharpModule.ConstantExpression

            Public Shared Function __Action(ByVal id As ParseTokenReference, ByVal expr As IExpression) As TypeMembers.ConstantDeclarator
                Return TypeMembers.CreateConstantDeclarator(id, expr)
            End Function

        End Class
        #End Region

    End Class

    <Syntax>
    Public Class FieldDeclaration
        Public Shared __ReturnType As TypeMembers.FieldDeclaration

        #Region "class FieldDeclaration.Production<0> : FieldDeclaration -> Attributes{0..1} MemberModifier{0..*} Type VariableDeclarators Semicolon"
        Public Class __Production0
            <Term(0, "attr")>
            Friend Shared __Term0 As ICollection(Of lit0, lit1, CSharpModule.Attributes)
            <Term(1, "mods")>
            Friend Shared __Term1 As ICollection(Of lit0, Unbounded, CSharpModule.MemberModifier)
            <Term(2, "ftype")>
            Friend Shared __Term2 As CSharpModule.Type
            <Term(3, "decls")>
            Friend Shared __Term3 As CSharpModule.VariableDeclarators
            <Term(4)>
            Friend Shared __Term4 As CSharpModule.Semicolon

            Public Shared Function __Action(ByVal attr As List(Of Microsoft.Modeling.Languages.AttributeSection), ByVal mods As List(Of MemberModifierCode), ByVal ftype As IScopeExpression, ByVal decls As List(Of TypeMembers.VariableDeclarator)) As TypeMembers.FieldDeclaration
                Return TypeMembers.CreateFieldDeclaration(attr, mods, ftype, decls)
            End Function

        End Class
        #End Region

        #Region "class FieldDeclaration.Production<1> : FieldDeclaration -> Error Semicolon"
        Public Class __Production1
            <Term(0)>
            Friend Shared __Term0 As ErrorToken
            <Term(1)>
            Friend Shared __Term1 As CSharpModule.Semicolon

            Public Shared Function __Action() As TypeMembers.FieldDeclaration
                Dim result As TypeMembers.FieldDeclaration
                result = TypeMembers.CreateFieldDeclaration(Nothing, Nothing, Nothing, Nothing)
                result.isError = True
                Return result
            End Function

        End Class
        #End Region

    End Class

    <Syntax>
    Public Class VariableDeclarators
        Public Shared __ReturnType As List(Of TypeMembers.VariableDeclarator)

        #Region "class VariableDeclarators.Production<0> : VariableDeclarators -> VariableDeclarator"
        Public Class __Production0
            <Term(0, "item")>
            Friend Shared __Term0 As CSharpModule.VariableDeclarator

            Public Shared Function __Action(ByVal item As TypeMembers.VariableDeclarator) As List(Of TypeMembers.VariableDeclarator)
                Return RuntimeUtilities.MakeList(Of TypeMembers.VariableDeclarator)(item)
            End Function

        End Class
        #End Region

        #Region "class VariableDeclarators.Production<1> : VariableDeclarators -> VariableDeclarators Comma VariableDeclarator"
        Public Class __Production1
            <Term(0, "list")>
            Friend Shared __Term0 As CSharpModule.VariableDeclarators
            <Term(1)>
            Friend Shared __Term1 As CSharpModule.Comma
            <Term(2, "item")>
            Friend Shared __Term2 As CSharpModule.VariableDeclarator

            Public Shared Function __Action(ByVal list As List(Of TypeMembers.VariableDeclarator), ByVal item As TypeMembers.VariableDeclarator) As List(Of TypeMembers.VariableDeclarator)
                Return RuntimeUtilities.ListAppend(Of TypeMembers.VariableDeclarator)(list, item)
            End Function

        End Class
        #End Region

    End Class

    <Syntax>
    Public Class VariableDeclarator
        Public Shared __ReturnType As TypeMembers.VariableDeclarator

        #Region "class VariableDeclarator.Production<0> : VariableDeclarator -> Identifier"
        Public Class __Production0
            <Term(0, "id")>
            Friend Shared __Term0 As Identifier

            Public Shared Function __Action(ByVal id As ParseTokenReference) As TypeMembers.VariableDeclarator
                Return New TypeMembers.VariableDeclarator(id)
            End Function

        End Class
        #End Region

        #Region "class VariableDeclarator.Production<1> : VariableDeclarator -> Identifier EqualsToken VariableInitializer"
        Public Class __Production1
            <Term(0, "id")>
            Friend Shared __Term0 As Identifier
            <Term(1)>
            Friend Shared __Term1 As CSharpModule.EqualsToken
            <Term(2, "init")>
            Friend Shared __Term2 As CSharpModule.VariableInitializer

            Public Shared Function __Action(ByVal id As ParseTokenReference, ByVal init As IExpression) As TypeMembers.VariableDeclarator
                Return New TypeMembers.VariableDeclarator(id, init)
            End Function

        End Class
        #End Region

    End Class

    <Syntax>
    Public Class MethodDeclaration
        Public Shared __ReturnType As TypeMembers.MethodDeclaration

        #Region "class MethodDeclaration.Production<0> : MethodDeclaration -> MethodHeader MethodBody"
        Public Class __Production0
            <Term(0, "header")>
            Friend Shared __Term0 As CSharpModule.MethodHeader
            <Term(1, "body")>
            Friend Shared __Term1 As CSharpModule.MethodBody

            Public Shared Function __Action(ByVal header As TypeMembers.MethodHeader, ByVal body As Microsoft.Modeling.Languages.Statements.Block) As TypeMembers.MethodDeclaration
                Return TypeMembers.CreateMethodDeclaration(header, body)
            End Function

        End Class
        #End Region

        #Region "class MethodDeclaration.Production<1> : MethodDeclaration -> MethodHeader Error"
        Public Class __Production1
            <Term(0, "header")>
            Friend Shared __Term0 As CSharpModule.MethodHeader
            <Term(1)>
            Friend Shared __Term1 As ErrorToken

            Public Shared Function __Action(ByVal header As TypeMembers.MethodHeader) As TypeMembers.MethodDeclaration
                Dim result As TypeMembers.MethodDeclaration
                result = TypeMembers.CreateMethodDeclaration(header, Nothing)
                result.isError = True
                Return result
            End Function

        End Class
        #End Region

    End Class

    <Syntax>
    Partial Public Class DestructorDeclaration
        Public Shared __ReturnType As TypeMembers.MethodDeclaration

    End Class

End Class
End Namespace
