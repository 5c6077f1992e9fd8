Namespace Modeling

''' <summary>Two values carried together, as a lambda's parameter list and whether it is implicitly typed.</summary>
Public Class Pair(Of T1, T2)
    Private _first As T1
    Private _second As T2

    Public Sub New(ByVal first As T1, ByVal second As T2)
        _first = first
        _second = second
    End Sub

    Public ReadOnly Property First() As T1
        Get
            Return _first
        End Get
    End Property

    Public ReadOnly Property Second() As T2
        Get
            Return _second
        End Get
    End Property
End Class

End Namespace
