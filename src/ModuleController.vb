' Opens the NewFamily view in the main workspace for two broker events, both handled on the user
' interface thread. The family search event may store a family ID in the root WorkItem under
' "FFFamilyID" before starting a new family or loading a search result; the other reloads the
' family held in memory.
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports Microsoft.Practices.CompositeUI.Services
Imports Microsoft.Practices.CompositeUI.Commands
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services

Public Class ModuleController
    Inherits WorkItemController


#Region " Family Screen "
    ''' <summary>
    ''' Example: (Guid.Empty, 42) stores 42 and calls CreateNew(42); (a found Guid, 0) keeps any
    ''' stored ID and calls SetSearchResultGuid.
    ''' </summary>
    <EventSubscription("Get Family Search ID", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowFamily(ByVal sender As Object, ByVal e As EventArgs(Of Guid, Integer))
        Dim pView As INewFamily = ShowViewInWorkspace(Of TALMEBEX.NewFamily.NewFamily)("NewFamilyScreen", "MainWorkspace")
        Me.WorkItem.SmartParts.Remove(pView)

        'Get the child / parent workitem.
        'Once we've gotten it, clear out the previously stored ffFamilyKey.
        'And pass in a new one. 
        If e.Second <> 0 Then
            ' Removing the old entry first leaves a single value under that key.
            If Me.WorkItem.RootWorkItem.Items.Contains("FFFamilyID") Then
                Me.WorkItem.RootWorkItem.Items.Remove(Me.WorkItem.RootWorkItem.Items("FFFamilyID"))
            End If
            Me.WorkItem.RootWorkItem.Items.Add(e.Second, "FFFamilyID")
        End If
        If e.First = Guid.Empty Then
            pView.CreateNew(e.Second)
        Else
            pView.SetSearchResultGuid(e.First)
        End If
    End Sub
   
    <EventSubscription("nodeClinicServicesFamilyIntakeFamily", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowRisk(ByVal sender As Object, ByVal e As EventArgs)
        Dim pView As INewFamily = ShowViewInWorkspace(Of TALMEBEX.NewFamily.NewFamily)("NewFamilyScreen", "MainWorkspace")
        Me.WorkItem.SmartParts.Remove(pView)

        pView.LoadFamilyInMemory()
    End Sub
#End Region
End Class
