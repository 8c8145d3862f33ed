Imports System.ComponentModel
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities

''' <summary>
''' The shared lists, sorts and text rules the screen's lists rest on.
''' </summary>
Public Class InfrastructureTests

    ''' <summary>
    ''' Two of the three clinics built by Clinics share this id and the third uses Guid.Empty, so a
    ''' criterion on North can only ever match B or A.
    ''' </summary>
    Private Shared ReadOnly North As New Guid("a0000000-0000-0000-0000-000000000001")

    ''' <summary>
    ''' Builds a fresh list on every call, unsorted as B, A, C, so sorting or filtering in one step
    ''' never leaks into the next; only A has SeparateSnapshotIn set to True.
    ''' </summary>
    Private Shared Function Clinics() As ClientList(Of cClinicList)
        Return {New cClinicList With {.Name = "B", .LA_ID = North},
                New cClinicList With {.Name = "A", .LA_ID = North, .SeparateSnapshotIn = True},
                New cClinicList With {.Name = "C", .LA_ID = Guid.Empty}}.ToClientList()
    End Function

    <Fact>
    Public Sub FindIntheListMatchesEveryCriterionWithNamesInAnyCase()
        ' The keys are spelled in cases unlike the property names, so this passes only if names
        ' match without regard to case; B is the one North clinic whose SeparateSnapshotIn is not
        ' True.
        Dim criteria As New Hashtable From {{"la_id", North}, {"SEPARATESNAPSHOTIN", False}}
        Assert.Equal({"B"}, Clinics().FindIntheList(criteria).Select(Function(c) c.Name))
        ' The list to fill starts with all three clinics and must end empty, so this overload
        ' replaces its contents rather than appending.
        Dim results = Clinics()
        Clinics().FindIntheList(New Hashtable From {{"Name", "none"}}, results)
        Assert.Empty(results)
        ' No match gives Nothing, not an exception.
        Assert.Null(Clinics().FindFirstInTheList(New Hashtable From {{"Name", "none"}}))
        Assert.Equal("A", Clinics().FindFirstInTheList(New Hashtable From {{"La_ID", North}, {"SeparateSnapshotIn", True}}).Name)
    End Sub

    <Fact>
    Public Sub SortsOrderByTheNamedProperty()
        Dim list = Clinics()
        ' The property is named in lower case here as well.
        list.SortList("name", ListSortDirection.Descending)
        Assert.Equal({"C", "B", "A"}, list.Select(Function(c) c.Name))
        Dim items As New Collection
        For Each clinic In Clinics()
            items.Add(clinic)
        Next
        ' False gives ascending order A, B, C.
        Dim sorted = New Comparer().SortItemCollection(items, "Name", False)
        Assert.Equal({"A", "B", "C"}, sorted.Cast(Of cClinicList)().Select(Function(c) c.Name))
        sorted = New Comparer().SortItemCollection(items, "Name", True)
        ' True gives descending C, B, A, and item 1 is expected to be C, so the result is indexed
        ' from 1 like a VB Collection.
        Assert.Equal("C", sorted(1).Name)
    End Sub

    <Fact>
    Public Sub IsEqualIgnoresCaseAndSurroundingSpaces()
        Assert.True(" yes ".IsEqual("YES"))
        Assert.False("YES".IsEqual("NO"))
        ' A Nothing string on the left compares as unequal instead of failing.
        Assert.False(CStr(Nothing).IsEqual("YES"))
    End Sub

End Class

Friend Module Lists
    ''' <summary>
    ''' Copies the items into a new ClientList in their enumeration order.
    ''' </summary>
    <Runtime.CompilerServices.Extension()>
    Public Function ToClientList(Of T)(ByVal items As IEnumerable(Of T)) As ClientList(Of T)
        Dim list As New ClientList(Of T)
        list.AddRange(items)
        Return list
    End Function
End Module
