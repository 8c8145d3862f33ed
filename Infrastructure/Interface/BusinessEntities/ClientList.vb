Imports System.ComponentModel
Imports TALMEBEX.Infrastructure.Interface

Namespace TALMEBEX.Infrastructure.Interface.BusinessEntities

    ''' <summary>
    ''' A list of entities that combos and binding sources bind to, sorted and searched by
    ''' property names. Names are matched ignoring case.
    ''' </summary>
    Public Class ClientList(Of T)
        Inherits List(Of T)

        ''' <summary>
        ''' Sorts the list in place by the named property; items with equal values keep their order.
        ''' </summary>
        Public Sub SortList(ByVal propertyName As String, ByVal direction As ListSortDirection)
            Dim sorted As List(Of T)
            If direction = ListSortDirection.Descending Then
                sorted = Me.OrderByDescending(Function(item) WICExtensions.PropertyValue(item, propertyName)).ToList()
            Else
                sorted = Me.OrderBy(Function(item) WICExtensions.PropertyValue(item, propertyName)).ToList()
            End If
            Clear()
            AddRange(sorted)
        End Sub

        ''' <summary>
        ''' The items whose named properties equal every value of criteria.
        ''' </summary>
        Public Function FindIntheList(ByVal criteria As Hashtable) As ClientList(Of T)
            Dim results As New ClientList(Of T)
            FindIntheList(criteria, results)
            Return results
        End Function

        ''' <summary>
        ''' Replaces the contents of results with the items whose named properties equal every
        ''' value of criteria.
        ''' </summary>
        Public Sub FindIntheList(ByVal criteria As Hashtable, ByVal results As ClientList(Of T))
            Dim found As List(Of T) = Me.Where(Function(item) Matches(item, criteria)).ToList()
            results.Clear()
            results.AddRange(found)
        End Sub

        ''' <summary>
        ''' The first item whose named properties equal every value of criteria, or Nothing.
        ''' </summary>
        Public Function FindFirstInTheList(ByVal criteria As Hashtable) As T
            Return Me.FirstOrDefault(Function(item) Matches(item, criteria))
        End Function

        Private Shared Function Matches(ByVal item As T, ByVal criteria As Hashtable) As Boolean
            For Each entry As DictionaryEntry In criteria
                If Not Object.Equals(WICExtensions.PropertyValue(item, CStr(entry.Key)), entry.Value) Then Return False
            Next
            Return True
        End Function

    End Class

End Namespace
