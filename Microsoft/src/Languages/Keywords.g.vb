Imports Microsoft.Modeling
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
  <Syntax()>
  Public Class ListDef(Of TTerm)
    Public Shared __ReturnType As List(Of TTerm)

    Public Class __Production0
      <Term(0, "term")>
      Friend Shared __Term0 As TTerm

      Public Shared Function __Action(Of T0)(ByVal term As T0) As List(Of T0)
        Dim l = RuntimeUtilities.MakeList(Of T0)(term)
        Return l
      End Function
    End Class

    Public Class __Production1
      <Term(0, "termList")>
      Friend Shared __Term0 As ListDef(Of TTerm)
      <Term(1)>
      Friend Shared __Term1 As __AnonymousToken2
      <Term(2, "term")>
      Friend Shared __Term2 As TTerm

      Public Shared Function __Action(Of T0)(ByVal termList As List(Of T0), ByVal term As T0) As List(Of T0)
        Dim l = RuntimeUtilities.ListAppend(Of T0)(termList, term)
        Return l
      End Function
    End Class

  End Class
End Namespace

<Token(TokenModifiers.None, "__AnonymousToken1", "::")>
Friend Class __AnonymousToken1
  Public Shared __ReturnType As ParseTokenReference

  Public Class __Production0
    <Term(0)>
    Friend Shared __Term0 As __lit37
  End Class
End Class

<Literal("::")>
Friend Class __lit37
End Class

<Literal("bool")>
Friend Class __lit38
End Class

<Literal("void")>
Friend Class __lit39
End Class

<Literal("decimal")>
Friend Class __lit40
End Class

<Literal("sbyte")>
Friend Class __lit41
End Class

<Literal("byte")>
Friend Class __lit42
End Class

<Literal("short")>
Friend Class __lit43
End Class

<Literal("ushort")>
Friend Class __lit44
End Class

<Literal("int")>
Friend Class __lit45
End Class

<Literal("uint")>
Friend Class __lit46
End Class

<Literal("long")>
Friend Class __lit47
End Class

<Literal("ulong")>
Friend Class __lit48
End Class

<Literal("char")>
Friend Class __lit49
End Class

<Literal("float")>
Friend Class __lit50
End Class

<Literal("double")>
Friend Class __lit51
End Class

<Literal("object")>
Friend Class __lit52
End Class

<Literal("string")>
Friend Class __lit53
End Class

<Literal("ref")>
Friend Class __lit54
End Class

<Literal("out")>
Friend Class __lit55
End Class

<Literal("this")>
Friend Class __lit56
End Class

<Literal("base")>
Friend Class __lit57
End Class

<Literal("new")>
Friend Class __lit58
End Class

<Literal("typeof")>
Friend Class __lit59
End Class

<Literal("is")>
Friend Class __lit60
End Class

<Literal("as")>
Friend Class __lit61
End Class

<Literal("const")>
Friend Class __lit62
End Class

<Literal("lock")>
Friend Class __lit63
End Class

<Literal("if")>
Friend Class __lit64
End Class
