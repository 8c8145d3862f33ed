Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports TALMEBEX.LoginController.Interface.Services

Namespace TALMEBEX.CSViewModule

    ''' <summary>
    ''' Base presenter of the clinic-services screens. It answers the shell's Save, refresh, close
    ''' and area-change commands, feeds the shell's family header, alerts, error list and
    ''' printout menu, and tells what the signed-in user may do.
    ''' </summary>
    Public Class ClinicServicePresenter(Of TView)

#Region "Fields"
        Private _view As TView
        Private _workItem As WorkItem
#End Region

#Region "Events"
        <EventPublication("Update Family Header", PublicationScope.Global)> _
        Public Event FamilyHeaderUpdate As EventHandler(Of EventArgs(Of cBenefitFamily))

        ''' <summary>
        ''' First: hidden members exist; Second: foster participants exist.
        ''' </summary>
        <EventPublication("Update Family Header Flags", PublicationScope.Global)> _
        Public Event FamilyHeaderFlagsUpdate As EventHandler(Of EventArgs(Of Boolean, Boolean))

        <EventPublication("Update Family Alerts", PublicationScope.Global)> _
        Public Event FamilyAlertsUpdate As EventHandler(Of EventArgs(Of Enumerations.FamilyAlertUpdateData))

        ''' <summary>
        ''' Asks the shell to offer the family's printouts, in its output language when printed.
        ''' </summary>
        <EventPublication("Add Printout Menu Items", PublicationScope.Global)> _
        Public Event PrintoutMenuItemsAdd As EventHandler(Of System.EventArgs)

        <EventPublication("Remove Printout Menu Items", PublicationScope.Global)> _
        Public Event PrintoutMenuItemsRemove As EventHandler(Of System.EventArgs)
#End Region

#Region "Properties"
        ''' <summary>
        ''' The screen; the view assigns itself.
        ''' </summary>
        Public Property View() As TView
            Get
                Return _view
            End Get
            Set(ByVal value As TView)
                _view = value
            End Set
        End Property

        <ServiceDependency()> _
        Public Property WorkItem() As WorkItem
            Get
                Return _workItem
            End Get
            Set(ByVal value As WorkItem)
                _workItem = value
            End Set
        End Property

        Private ReadOnly Property DataModule() As IClinicServicesDataModuleService
            Get
                Return WorkItem.Services.Get(Of IClinicServicesDataModuleService)(True)
            End Get
        End Property

        Private ReadOnly Property LoginService() As ILoginService
            Get
                Return WorkItem.Services.Get(Of ILoginService)(True)
            End Get
        End Property
#End Region

#Region "Overridables"
        ''' <summary>
        ''' Called by the view once it is loading; a screen with nothing to prepare leaves it.
        ''' </summary>
        Public Overridable Sub OnViewReady()
        End Sub

        ''' <summary>
        ''' The shell moved to another area; Second tells whether the clinic-change prompt ends.
        ''' </summary>
        <EventSubscription("Changing CS UI Area", Thread:=ThreadOption.UserInterface)> _
        Public Overridable Sub OnChangingCSUIArea(ByVal sender As Object, ByVal e As EventArgs(Of String, Boolean))
        End Sub

        Protected Overridable Sub OnRefreshFamily()
        End Sub

        Protected Overridable Function Save() As Boolean
            Return False
        End Function

        Protected Overridable Sub PrepareToClose()
        End Sub

        ''' <summary>
        ''' Closes the view in its workspace and stops this presenter answering topics; the printout
        ''' menu items go when asked.
        ''' </summary>
        Public Overridable Sub OnCloseView(ByVal removeMenuItems As Boolean)
            If removeMenuItems Then RaiseEvent PrintoutMenuItemsRemove(Me, System.EventArgs.Empty)
            WorkItem.Workspaces("MainWorkspace").Close(View)
            WorkItem.Items.Remove(Me)
        End Sub
#End Region

#Region "Shell commands"
        <EventSubscription("Save", Thread:=ThreadOption.UserInterface)> _
        Public Sub OnSave(ByVal sender As Object, ByVal e As System.EventArgs)
            Save()
        End Sub

        <EventSubscription("Refresh Family", Thread:=ThreadOption.UserInterface)> _
        Public Sub OnRefresh(ByVal sender As Object, ByVal e As System.EventArgs)
            OnRefreshFamily()
        End Sub

        ''' <summary>
        ''' Data is True when the printout menu items must go too.
        ''' </summary>
        Public Sub CloseMyView(ByVal sender As Object, ByVal e As EventArgs(Of Boolean))
            PrepareToClose()
            OnCloseView(e.Data)
        End Sub
#End Region

#Region "Shell feeds"
        Public Sub UpdateFamilyHeader()
            RaiseEvent FamilyHeaderUpdate(Me, New EventArgs(Of cBenefitFamily)(DataModule.BenefitFamily))
        End Sub

        Public Sub UpdateFamilyHeader(ByVal hidden As Boolean, ByVal foster As Boolean)
            RaiseEvent FamilyHeaderFlagsUpdate(Me, New EventArgs(Of Boolean, Boolean)(hidden, foster))
            UpdateFamilyHeader()
        End Sub

        Public Sub UpdateFamilyAlerts(ByVal what As Enumerations.FamilyAlertUpdateData)
            RaiseEvent FamilyAlertsUpdate(Me, New EventArgs(Of Enumerations.FamilyAlertUpdateData)(what))
        End Sub

        ''' <summary>
        ''' Shows the results' messages in the shell's error list; valid results clear it.
        ''' </summary>
        Public Sub DisplayErrorMessages(ByVal results As ValidationResults)
            Dim messages As New List(Of String)
            For Each result As ValidationResult In results
                messages.Add(result.Message)
            Next
            WorkItem.Services.Get(Of IErrorMessageService)(True).DisplayErrorMessages(messages)
        End Sub

        Public Sub AddPrintoutMenuItems()
            RaiseEvent PrintoutMenuItemsAdd(Me, System.EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Stores the current family when its rules pass; otherwise shows why and stores nothing.
        ''' </summary>
        Public Function SaveBenefitFamily() As Boolean
            Dim results As ValidationResults = Validation.Validate(Of cBenefitFamily)(DataModule.BenefitFamily)
            DisplayErrorMessages(results)
            If Not results.IsValid Then Return False
            DataModule.SaveBenefitFamily()
            Return True
        End Function
#End Region

#Region "Security"
        Public Function GetSecurityLevel(ByVal unit As String) As Level
            Return LoginService.GetSecurityLevel(unit)
        End Function

        Public Function GetUpdatePermissionLevel(ByVal unit As String) As Level
            Return LoginService.GetUpdatePermissionLevel(unit)
        End Function

        ''' <summary>
        ''' The user may view the unit unless its level is None, and edit it where the update level
        ''' reaches the agency and clinic.
        ''' </summary>
        Public Function GetAccess(ByVal unit As String, ByVal localAgencyId As Guid, ByVal clinicId As Guid) As IUnitAccess
            Dim settings As cUserApplicationSettings = LoginService.GetUserApplicationSetting()
            Dim canEdit As Boolean
            Select Case GetUpdatePermissionLevel(unit)
                Case Level.Full, Level.Cap
                    canEdit = True
                Case Level.Supervisor
                    canEdit = localAgencyId = settings.LAID
                Case Level.Self
                    canEdit = clinicId = settings.ClinicID
            End Select
            Return New UnitAccess(GetSecurityLevel(unit) <> Level.None, canEdit)
        End Function

        Private Class UnitAccess
            Implements IUnitAccess

            Private ReadOnly _canView As Boolean
            Private ReadOnly _canEdit As Boolean

            Public Sub New(ByVal canView As Boolean, ByVal canEdit As Boolean)
                _canView = canView
                _canEdit = canEdit
            End Sub

            Public ReadOnly Property CanView() As Boolean Implements IUnitAccess.CanView
                Get
                    Return _canView
                End Get
            End Property

            Public ReadOnly Property CanEdit() As Boolean Implements IUnitAccess.CanEdit
                Get
                    Return _canEdit AndAlso _canView
                End Get
            End Property
        End Class
#End Region

    End Class

End Namespace
