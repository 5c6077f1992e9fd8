Namespace Modeling

''' <summary>
''' What a production's match step yields (ParserBase.ExecuteMatch); the parsers define none.
''' </summary>
Public Interface IEnvironment
End Interface

End Namespace
