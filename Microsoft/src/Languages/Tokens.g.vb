Imports Microsoft.Modeling.Authoring
Imports Microsoft.Modeling.Authoring.Classifications
Imports Microsoft.Modeling.Grammars
Imports Microsoft.Modeling.Languages

Namespace Languages
Partial Public Class CSharpModule
  <Token(TokenModifiers.None, "LeftShiftEquals", "<<=")> <OperatorAttribute()>
  Friend Class LeftShiftEquals
    Public Shared __ReturnType As ParseTokenReference

    Public Class __Production0
      <Term(0)>
      Friend Shared __Term0 As __lit166
    End Class
  End Class

  <Token(TokenModifiers.None, "Coalesce", "??")> <OperatorAttribute()>
  Friend Class Coalesce
    Public Shared __ReturnType As ParseTokenReference

    Public Class __Production0
      <Term(0)>
      Friend Shared __Term0 As __lit167
    End Class
  End Class

  <Token(TokenModifiers.None, "Semicolon", ";")> <Delimiter()> <Margins(0, 1)>
  Friend Class Semicolon
    Public Shared __ReturnType As ParseTokenReference

    Public Class __Production0
      <Term(0)>
      Friend Shared __Term0 As __lit168
    End Class
  End Class

  <Token(TokenModifiers.Final, "IsolatedKeyword", "isolated")> <Keyword()>
  Friend Class IsolatedKeyword
    Public Shared __ReturnType As ParseTokenReference

    Public Class __Production0
      <Term(0)>
      Friend Shared __Term0 As __lit169
    End Class
  End Class

  <Token(TokenModifiers.Final, "WriteSuffix", "write")> <Keyword()>
  Friend Class WriteSuffix
    Public Shared __ReturnType As ParseTokenReference

    Public Class __Production0
      <Term(0)>
      Friend Shared __Term0 As __lit170
    End Class
  End Class

  <Token(TokenModifiers.Final, "ReadSuffix", "read")> <Keyword()>
  Friend Class ReadSuffix
    Public Shared __ReturnType As ParseTokenReference

    Public Class __Production0
      <Term(0)>
      Friend Shared __Term0 As __lit171
    End Class
  End Class

  <Token(TokenModifiers.Final, "ImmutableSuffix", "const")> <Keyword()>
  Friend Class ImmutableSuffix
    Public Shared __ReturnType As ParseTokenReference

    Public Class __Production0
      <Term(0)>
      Friend Shared __Term0 As __lit62
    End Class
  End Class

  <Token(TokenModifiers.Final, "PureKeyword", "pure")> <Keyword()>
  Friend Class PureKeyword
    Public Shared __ReturnType As ParseTokenReference

    Public Class __Production0
      <Term(0)>
      Friend Shared __Term0 As __lit172
    End Class
  End Class

  <Token(TokenModifiers.Final, "MutableKeyword", "mutable")> <Keyword()>
  Friend Class MutableKeyword
    Public Shared __ReturnType As ParseTokenReference

    Public Class __Production0
      <Term(0)>
      Friend Shared __Term0 As __lit173
    End Class
  End Class

  <Token(TokenModifiers.Final, "ImmutableKeyword", "immutable")> <Keyword()>
  Friend Class ImmutableKeyword
    Public Shared __ReturnType As ParseTokenReference

    Public Class __Production0
      <Term(0)>
      Friend Shared __Term0 As __lit174
    End Class
  End Class

  <Token(TokenModifiers.Final, "SharedKeyword", "shared")> <Keyword()>
  Friend Class SharedKeyword
    Public Shared __ReturnType As ParseTokenReference

    Public Class __Production0
      <Term(0)>
      Friend Shared __Term0 As __lit175
    End Class
  End Class

  <Token(TokenModifiers.Final, "AsyncKeyword", "async")> <Keyword()>
  Friend Class AsyncKeyword
    Public Shared __ReturnType As ParseTokenReference

    Public Class __Production0
      <Term(0)>
      Friend Shared __Term0 As __lit176
    End Class
  End Class

  <Token(TokenModifiers.Final, "Namespace", "namespace")> <Keyword()>
  Friend Class [Namespace]
    Public Shared __ReturnType As ParseTokenReference

    Public Class __Production0
      <Term(0)>
      Friend Shared __Term0 As __lit177
    End Class
  End Class

  <Token(TokenModifiers.Final, "Using", "using")> <Keyword()>
  Friend Class [Using]
    Public Shared __ReturnType As ParseTokenReference

    Public Class __Production0
      <Term(0)>
      Friend Shared __Term0 As __lit88
    End Class
  End Class

  <Token(TokenModifiers.Final, "Interleave", "interleave")> <Keyword()>
  Friend Class Interleave
    Public Shared __ReturnType As ParseTokenReference

    Public Class __Production0
      <Term(0)>
      Friend Shared __Term0 As __lit178
    End Class
  End Class

End Class
End Namespace
