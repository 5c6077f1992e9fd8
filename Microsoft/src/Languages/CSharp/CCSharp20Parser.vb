Imports System

Imports Microsoft.Modeling
Imports Microsoft.Modeling.Languages

Namespace Languages.CSharp

    Partial Public Class CCSharp20Parser
        Inherits ParserBase

        ' The factory instance is shared by all parsers. 
        Private Shared __parserFactory As ParserFactory

        ' The lexer instance is shared by all parsers. 
        Private Shared __lexer As ILexer

        ' Each parser holds its own action handler table.
        Private actionTable As ActionExecHandler()

        ' All parsers share the same set of production bindings.

        ''' <summary>
        ''' A new disambiguator is made on every call, so parsers never share one.
        ''' </summary>
        Protected Overrides Function GetDisambiguator() As IDisambiguate
            Return New LanguageDisambiguator
        End Function

        ''' <summary>
        ''' Every parser receives the same shared lexer instance.
        ''' </summary>
        Protected Overrides Function GetLexer() As ILexer
            Return __lexer
        End Function

        ''' <summary>
        ''' Each call asks the shared factory for a new parser bound to this instance.
        ''' </summary>
        Protected Overrides Function GetParser() As Parser
            Return __parserFactory.CreateParser(Me)
        End Function


    End Class

End Namespace
