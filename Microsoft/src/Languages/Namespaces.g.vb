Imports Microsoft.Modeling.Authoring
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
Partial Public Class CSharpModule

    <Syntax()>
    Public Class NamespacesCompilationUnit
      Public Shared __ReturnType As Namespaces.CompilationUnit

      Public Class __Production0
        <Term(0, "usings")>
        Friend Shared __Term0 As ICollection(Of lit0, Unbounded, CSharpModule.UsingDirective)
        <Term(1, "decls")>
        Friend Shared __Term1 As ICollection(Of lit0, Unbounded, CSharpModule.NamespaceMemberDeclaration)

        Public Shared Function __Action(ByVal usings As List(Of Namespaces.UsingDirective), ByVal decls As List(Of IDeclaration)) As Namespaces.CompilationUnit
          Return New Namespaces.CompilationUnit(usings, decls)
        End Function
      End Class

      Public Class __Production1
        <Term(0, "usings")>
        Friend Shared __Term0 As ICollection(Of lit0, Unbounded, CSharpModule.UsingDirective)
        <Term(1, "decls")>
        Friend Shared __Term1 As ICollection(Of lit0, Unbounded, CSharpModule.NamespaceMemberDeclaration)
        <Term(2)>
        Friend Shared __Term2 As ErrorToken

        Public Shared Function __Action(ByVal usings As List(Of Namespaces.UsingDirective), ByVal decls As List(Of IDeclaration)) As Namespaces.CompilationUnit
          Return New Namespaces.CompilationUnit(usings, decls)
        End Function
      End Class

    End Class

    <Syntax()>
    Public Class NamespaceMemberDeclaration
      Public Shared __ReturnType As IDeclaration

      Public Class __Production0
        <Term(0, "decl")>
        Friend Shared __Term0 As CSharpModule.NamespaceDeclaration

        Public Shared Function __Action(ByVal decl As Namespaces.NamespaceDeclaration) As IDeclaration
          Return decl
        End Function
      End Class

      Public Class __Production1
        <Term(0, "decl")>
        Friend Shared __Term0 As CSharpModule.QNamespaceDeclaration

        Public Shared Function __Action(ByVal decl As IDeclaration) As IDeclaration
          Return decl
        End Function
      End Class

    End Class

    <Syntax()>
    Public Class NamespaceDeclaration
      Public Shared __ReturnType As Namespaces.NamespaceDeclaration

      Public Class __Production0
        <Term(0)>
        Friend Shared __Term0 As CSharpModule.[Namespace]
        <Term(1, "name")>
        Friend Shared __Term1 As CSharpModule.NamespaceName
        <Term(2, "body")>
        Friend Shared __Term2 As CSharpModule.NamespaceBody
        <Term(3)>
        Friend Shared __Term3 As ICollection(Of lit0, lit1, CSharpModule.Semicolon)

        Public Shared Function __Action(ByVal name As IScopeExpression, ByVal body As Namespaces.NamespaceBody) As Namespaces.NamespaceDeclaration
          Return New Namespaces.NamespaceDeclaration(name, body)
        End Function
      End Class

    End Class

    <Syntax()> <Nest()>
    Public Class NamespaceBody
      Public Shared __ReturnType As Namespaces.NamespaceBody

      Public Class __Production0
        <Term(0)>
        Friend Shared __Term0 As CSharpModule.OBrace
        <Term(1, "usings")>
        Friend Shared __Term1 As ICollection(Of lit0, Unbounded, CSharpModule.UsingDirective)
        <Term(2, "decls")>
        Friend Shared __Term2 As ICollection(Of lit0, Unbounded, CSharpModule.NamespaceMemberDeclaration)
        <Term(3)>
        Friend Shared __Term3 As CSharpModule.CBrace

        Public Shared Function __Action(ByVal usings As List(Of Namespaces.UsingDirective), ByVal decls As List(Of IDeclaration)) As Namespaces.NamespaceBody
          Return New Namespaces.NamespaceBody(usings, decls)
        End Function
      End Class

      Public Class __Production1
        <Term(0, "ob")>
        Friend Shared __Term0 As CSharpModule.OBrace
        <Term(1, "usings")>
        Friend Shared __Term1 As ICollection(Of lit0, Unbounded, CSharpModule.UsingDirective)
        <Term(2, "decls")>
        Friend Shared __Term2 As ICollection(Of lit0, Unbounded, CSharpModule.NamespaceMemberDeclaration)
        <Term(3)>
        Friend Shared __Term3 As ErrorToken
        <Term(4, "cb")>
        Friend Shared __Term4 As CSharpModule.CBrace

        Public Shared Function __Action(ByVal ob As ParseTokenReference, ByVal usings As List(Of Namespaces.UsingDirective), ByVal decls As List(Of IDeclaration), ByVal cb As ParseTokenReference) As Namespaces.NamespaceBody
          Dim body = New Namespaces.NamespaceBody(usings, decls)
          body.IsError = True
          Return body
        End Function
      End Class

      Public Class __Production2
        <Term(0, "ob")>
        Friend Shared __Term0 As CSharpModule.OBrace
        <Term(1, "usings")>
        Friend Shared __Term1 As ICollection(Of lit0, Unbounded, CSharpModule.UsingDirective)
        <Term(2, "decls")>
        Friend Shared __Term2 As ICollection(Of lit0, Unbounded, CSharpModule.NamespaceMemberDeclaration)
        <Term(3)>
        Friend Shared __Term3 As ErrorToken

        Public Shared Function __Action(ByVal ob As ParseTokenReference, ByVal usings As List(Of Namespaces.UsingDirective), ByVal decls As List(Of IDeclaration)) As Namespaces.NamespaceBody
          Dim body = New Namespaces.NamespaceBody(usings, decls)
          body.IsError = True
          Return body
        End Function
      End Class

    End Class

    <Syntax()>
    Public Class UsingDirective
      Public Shared __ReturnType As Namespaces.UsingDirective

      Public Class __Production0
        <Term(0, "dir")>
        Friend Shared __Term0 As CSharpModule.UsingNamespaceDirective

        Public Shared Function __Action(ByVal dir As Namespaces.UsingDirective) As Namespaces.UsingDirective
          Return dir
        End Function
      End Class

      Public Class __Production1
        <Term(0, "dir")>
        Friend Shared __Term0 As CSharpModule.UsingAliasDirective

        Public Shared Function __Action(ByVal dir As Namespaces.UsingDirective) As Namespaces.UsingDirective
          Return dir
        End Function
      End Class

    End Class

    <Syntax()>
    Public Class UsingNamespaceDirective
      Public Shared __ReturnType As Namespaces.UsingDirective

      Public Class __Production0
        <Term(0)>
        Friend Shared __Term0 As CSharpModule.UsingKeyword
        <Term(1, "name")>
        Friend Shared __Term1 As CSharpModule.NamespaceName
        <Term(2)>
        Friend Shared __Term2 As CSharpModule.Semicolon

        Public Shared Function __Action(ByVal name As IScopeExpression) As Namespaces.UsingDirective
          Return New Namespaces.UsingDirective(name)
        End Function
      End Class

    End Class

    <Syntax()>
    Public Class UsingAliasDirective
      Public Shared __ReturnType As Namespaces.UsingDirective

      Public Class __Production0
        <Term(0)>
        Friend Shared __Term0 As CSharpModule.UsingKeyword
        <Term(1, "id")>
        Friend Shared __Term1 As Identifier
        <Term(2)>
        Friend Shared __Term2 As CSharpModule.EqualsToken
        <Term(3, "typeRef")>
        Friend Shared __Term3 As CSharpModule.NamespacesTypeReference
        <Term(4)>
        Friend Shared __Term4 As CSharpModule.Semicolon

        Public Shared Function __Action(ByVal id As ParseTokenReference, ByVal typeRef As IScopeExpression) As Namespaces.UsingDirective
          Return New Namespaces.UsingDirective(id, typeRef)
        End Function
      End Class

    End Class

    <Syntax()>
    Public Class NamespacesTypeReference
      Public Shared __ReturnType As IScopeExpression

      Public Class __Production0
        <Term(0, "typeRef")>
        Friend Shared __Term0 As CSharpModule.ScopeType

        Public Shared Function __Action(ByVal typeRef As IScopeExpression) As IScopeExpression
          Return typeRef
        End Function
      End Class

      Public Class __Production1
        <Term(0, "typeRef")>
        Friend Shared __Term0 As CSharpModule.NamespacesStringLiteral

        Public Shared Function __Action(ByVal typeRef As ParseTokenReference) As IScopeExpression
          Return Scopes.CreateSimpleScopeExpression(typeRef)
        End Function
      End Class

    End Class

    <Syntax()>
    Public Class NamespaceName
      Public Shared __ReturnType As IScopeExpression

      Public Class __Production0
        <Term(0, "name")>
        Friend Shared __Term0 As CSharpModule.QualifiedName

        Public Shared Function __Action(ByVal name As IScopeExpression) As IScopeExpression
          Return name
        End Function
      End Class

      Public Class __Production1
        <Term(0, "name")>
        Friend Shared __Term0 As CSharpModule.NamespacesStringLiteral

        Public Shared Function __Action(ByVal name As ParseTokenReference) As IScopeExpression
          Return Scopes.CreateSimpleScopeExpression(name)
        End Function
      End Class

    End Class

    <Syntax()>
    Public Class QualifiedName
      Public Shared __ReturnType As IScopeExpression

      Public Class __Production0
        <Term(0, "name")>
        <TypeCompletionNotification()>
        Friend Shared __Term0 As Identifier

        Public Shared Function __Action(ByVal name As ParseTokenReference) As IScopeExpression
          Return Scopes.CreateSimpleScopeExpression(name)
        End Function
      End Class

      Public Class __Production1
        <Term(0, "prefix")>
        Friend Shared __Term0 As CSharpModule.QualifiedName
        <Term(1)>
        <TypeMemberNotification()>
        Friend Shared __Term1 As CSharpModule.Dot
        <Term(2, "name")>
        Friend Shared __Term2 As Identifier

        Public Shared Function __Action(ByVal prefix As IScopeExpression, ByVal name As ParseTokenReference) As IScopeExpression
          Return Scopes.CreateScopeExpression(prefix, name.GetTextString())
        End Function
      End Class

    End Class

    <Syntax()>
    Public Class NamespacesStringLiteral
      Public Shared __ReturnType As ParseTokenReference

      Public Class __Production0
        <Term(0, "lit")>
        Friend Shared __Term0 As RegularStringLiteral

        Public Shared Function __Action(ByVal lit As ParseTokenReference) As ParseTokenReference
          Return lit
        End Function
      End Class

      Public Class __Production1
        <Term(0, "lit")>
        Friend Shared __Term0 As VerbatimStringLiteral

        Public Shared Function __Action(ByVal lit As ParseTokenReference) As ParseTokenReference
          Return lit
        End Function
      End Class
    End Class

End Class
End Namespace
