Namespace Modeling.Languages

''' <summary>
''' The statement error recovery builds in place of a statement that did not parse ("error ;");
''' its IsError is set.
''' </summary>
Public Class Statement
    Inherits Ast
    Implements IStatement
End Class

End Namespace
