Namespace Modeling

''' <summary>
''' List helpers of the grammar actions. Each returns a new list and never changes the one it is
''' given, since another parse branch may still hold that list.
''' </summary>
Public NotInheritable Class RuntimeUtilities

    Private Sub New()
    End Sub

    Public Shared Function MakeList(Of T)(ByVal ParamArray items As T()) As List(Of T)
        Return New List(Of T)(items)
    End Function

    ''' <summary>The same as MakeList; the actions of the optional-list rules call it.</summary>
    Public Shared Function MakeListOp(Of T)(ByVal ParamArray items As T()) As List(Of T)
        Return New List(Of T)(items)
    End Function

    Public Shared Function ListAppend(Of T)(ByVal list As List(Of T), ByVal item As T) As List(Of T)
        Dim result As New List(Of T)
        If list IsNot Nothing Then result.AddRange(list)
        result.Add(item)
        Return result
    End Function

    ''' <summary>The same as ListAppend; the actions of the optional-list rules call it.</summary>
    Public Shared Function ListAppendOp(Of T)(ByVal list As List(Of T), ByVal item As T) As List(Of T)
        Return ListAppend(list, item)
    End Function

    Public Shared Function ListConcatenate(Of T)(ByVal first As List(Of T), ByVal second As List(Of T)) As List(Of T)
        Dim result As New List(Of T)
        If first IsNot Nothing Then result.AddRange(first)
        If second IsNot Nothing Then result.AddRange(second)
        Return result
    End Function
End Class

End Namespace
