' Holds every parsed compilation unit in one node. The list passed to the constructor is kept and
' CompUnits returns that same object, so changes made through either reach the other.
Namespace Modeling.Languages

''' <summary>The whole program: every compilation unit that was parsed.</summary>
Public Class CompilationForest
    Inherits Ast

    Private _compUnits As List(Of Namespaces.CompilationUnit)

    Public Sub New(ByVal units As List(Of Namespaces.CompilationUnit))
        _compUnits = units
    End Sub

    Public ReadOnly Property CompUnits() As List(Of Namespaces.CompilationUnit)
        Get
            Return _compUnits
        End Get
    End Property
End Class

End Namespace
