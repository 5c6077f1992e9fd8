' Overridden hooks give the parser base a new disambiguator on every call, the lexer held in a
' field, and a parser that the factory builds from this instance.
Imports Microsoft.Modeling
Imports Microsoft.Modeling.Languages
Imports Microsoft.Modeling.Linq


Namespace Modeling.Languages

Partial Public Class CCSharp30Parser
  Inherits ParserBase

  Protected Overrides Function GetDisambiguator() As IDisambiguate
    Return New LanguageDisambiguator()
  End Function

  Protected Overrides Function GetLexer() As ILexer
    Return __lexer
  End Function

#Region "Parser Actions"
  Protected Overrides Function GetParser() As Parser
    Return __parserFactory.CreateParser(Me)
  End Function

#End Region

End Class

End Namespace
