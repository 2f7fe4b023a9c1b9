Namespace Interop
Partial Friend Class DataOperations

#Region "Call-site helpers"

    ''' <summary>
    ''' Casts to IDictionary, so an argument that is not a dictionary throws InvalidCastException.
    ''' </summary>
    Friend Shared Sub ClearSortedList(ByVal list As Object)
        DirectCast(list, IDictionary).Clear()
    End Sub

    Friend Shared Function GetSortedListCount(ByVal list As Object) As Integer
        Return DirectCast(list, ICollection).Count
    End Function

    Friend Shared Function GetNestedListCount(ByVal list As Object) As Integer
        Return DirectCast(list, ICollection).Count
    End Function

    ''' <summary>
    ''' Removes by position, so index 0 drops the group whose key sorts first.
    ''' </summary>
    Friend Shared Sub RemoveNestedAt(ByVal list As Object, ByVal index As Integer)
        DirectCast(list, SortedList(Of String, SortedList(Of String, Domain.Card))).RemoveAt(index)
    End Sub

    Friend Shared Sub CollectGarbage()
        GC.Collect()
    End Sub

    Friend Shared Sub WaitForFinalizers()
        GC.WaitForPendingFinalizers()
    End Sub

    ''' <summary>
    ''' Lets shared call sites run the instance's private total count, which writes into the current
    ''' stats record.
    ''' </summary>
    Friend Shared Sub InvokeApiCheck(ByVal operations As Object)
        DirectCast(operations, DataOperations).ComputeTotalCount()
    End Sub

    Friend Shared Sub RunCleanupOnObject(ByVal operations As Object)
        GC.Collect()
    End Sub

#End Region

End Class
End Namespace
