Namespace TALMEBEX.Infrastructure.Interface

    ''' <summary>
    ''' Sorts a VB Collection of entities by one of their properties.
    ''' </summary>
    Public Class Comparer

        ''' <summary>
        ''' Returns a new Collection holding the items ordered by the named property, largest first
        ''' when descending is True.
        ''' </summary>
        Public Function SortItemCollection(ByVal items As Collection, ByVal propertyName As String, ByVal descending As Boolean) As Collection
            Dim list As New List(Of Object)
            For Each item As Object In items
                list.Add(item)
            Next
            Dim ordered As IEnumerable(Of Object)
            If descending Then
                ordered = list.OrderByDescending(Function(o) WICExtensions.PropertyValue(o, propertyName))
            Else
                ordered = list.OrderBy(Function(o) WICExtensions.PropertyValue(o, propertyName))
            End If
            Dim sorted As New Collection
            For Each item As Object In ordered
                sorted.Add(item)
            Next
            Return sorted
        End Function

    End Class

End Namespace
