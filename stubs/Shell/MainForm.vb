' Stand-in for the host shell's main window: the MainWorkspace that shows the module's view, the
' family header and alerts line, the error list, the printout menu, the menu commands that
' publish the shell's topics, and a status line that shows what the module published.
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.CompositeUI.SmartParts
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports TALMEBEX.ForwardFacingIDController.Interface.Services

Public Class MainForm
    Inherits Form
    Implements IErrorMessageService

#Region "Fields"
    Private ReadOnly _rootWorkItem As WorkItem
    Private ReadOnly _services As BackEndServices
    Public ReadOnly MainWorkspace As New DeckWorkspace
    Public ReadOnly Header As New Label
    Public ReadOnly Alerts As New Label
    Public ReadOnly Errors As New ListBox
    Public ReadOnly Status As New Label
    Public ReadOnly Printouts As New ToolStripMenuItem("&Printouts")
    Private ReadOnly _menu As New MenuStrip
    Private ReadOnly _open As New ToolStripMenuItem("&Open")
    Private _hidden As Boolean
    Private _foster As Boolean
#End Region

#Region "Topics the shell publishes"
    <EventPublication("Get Family Search ID", PublicationScope.Global)> _
    Public Event FamilySearch As EventHandler(Of EventArgs(Of Guid, Integer))

    <EventPublication("nodeClinicServicesFamilyIntakeFamily", PublicationScope.Global)> _
    Public Event FamilyIntake As EventHandler(Of System.EventArgs)

    <EventPublication("ShowOverAgeAndDeceased", PublicationScope.Global)> _
    Public Event OverAgeAndDeceased As EventHandler(Of System.EventArgs)

    <EventPublication("Save", PublicationScope.Global)> _
    Public Event SaveRequested As EventHandler(Of System.EventArgs)

    <EventPublication("Refresh Family", PublicationScope.Global)> _
    Public Event RefreshRequested As EventHandler(Of System.EventArgs)

    <EventPublication("CloseYourView", PublicationScope.Global)> _
    Public Event CloseRequested As EventHandler(Of EventArgs(Of Boolean))

    <EventPublication("Changing CS UI Area", PublicationScope.Global)> _
    Public Event AreaChanging As EventHandler(Of EventArgs(Of String, Boolean))
#End Region

    Public Sub New(ByVal rootWorkItem As WorkItem, ByVal services As BackEndServices)
        _rootWorkItem = rootWorkItem
        _services = services
        Text = "Clinic Services"
        ClientSize = New Size(820, 700)
        Dim family As New ToolStripMenuItem("&Family")
        FillOpenMenu()
        family.DropDownItems.Add(_open)
        family.DropDownItems.Add("&New family", Nothing, Sub() StartNewFamily())
        family.DropDownItems.Add("Family &intake", Nothing, Sub() ShowFamilyIntake())
        family.DropDownItems.Add("Show over-age and &deceased", Nothing, Sub() ToggleOverAgeAndDeceased())
        family.DropDownItems.Add("&Save", Nothing, Sub() SaveFamily())
        family.DropDownItems.Add("&Refresh", Nothing, Sub() RefreshFamily())
        family.DropDownItems.Add("&Close", Nothing, Sub() CloseFamily())
        family.DropDownItems.Add("Change &area", Nothing, Sub() ChangeArea())
        _menu.Items.Add(family)
        _menu.Items.Add(Printouts)
        Header.Dock = DockStyle.Top
        Alerts.Dock = DockStyle.Top
        Errors.Dock = DockStyle.Bottom
        Errors.Height = 80
        Status.Dock = DockStyle.Bottom
        MainWorkspace.Dock = DockStyle.Fill
        Controls.Add(MainWorkspace)
        Controls.Add(Alerts)
        Controls.Add(Header)
        Controls.Add(Errors)
        Controls.Add(Status)
        Controls.Add(_menu)
        MainMenuStrip = _menu
    End Sub

#Region "Commands"
    Public Sub OpenFamily(ByVal id As Guid)
        CloseFamily()
        RaiseEvent FamilySearch(Me, New EventArgs(Of Guid, Integer)(id, 0))
    End Sub

    ''' <summary>
    ''' Reserves a family id and starts a new family with it. Like Open and Family intake, it first
    ''' asks the screen shown to close, so that only the new screen answers the shell.
    ''' </summary>
    Public Sub StartNewFamily()
        Dim id As Integer = _rootWorkItem.Services.Get(Of IForwardFacingIDService)(True).GetFamilyForwardFacingID()
        CloseFamily()
        RaiseEvent FamilySearch(Me, New EventArgs(Of Guid, Integer)(Guid.Empty, id))
    End Sub

    Public Sub ShowFamilyIntake()
        CloseFamily()
        RaiseEvent FamilyIntake(Me, System.EventArgs.Empty)
    End Sub

    Public Sub ToggleOverAgeAndDeceased()
        _services.ShowingOverAgeAndDeceased = Not _services.ShowingOverAgeAndDeceased
        RaiseEvent OverAgeAndDeceased(Me, System.EventArgs.Empty)
    End Sub

    Public Sub SaveFamily()
        RaiseEvent SaveRequested(Me, System.EventArgs.Empty)
        FillOpenMenu()
    End Sub

    ''' <summary>
    ''' Offers every stored family, one saved just now too.
    ''' </summary>
    Private Sub FillOpenMenu()
        _open.DropDownItems.Clear()
        For Each stored As cBenefitFamily In _services.Data.Families
            Dim id As Guid = stored.ID
            _open.DropDownItems.Add("Family " & stored.FamilyID, Nothing, Sub() OpenFamily(id))
        Next
    End Sub

    Public Sub RefreshFamily()
        RaiseEvent RefreshRequested(Me, System.EventArgs.Empty)
    End Sub

    Public Sub CloseFamily()
        RaiseEvent CloseRequested(Me, New EventArgs(Of Boolean)(True))
    End Sub

    Public Sub ChangeArea()
        RaiseEvent AreaChanging(Me, New EventArgs(Of String, Boolean)("Home", True))
    End Sub
#End Region

#Region "Topics the module publishes"
    <EventSubscription("Update Family Header", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnFamilyHeader(ByVal sender As Object, ByVal e As EventArgs(Of cBenefitFamily))
        If e.Data Is Nothing Then
            Header.Text = String.Empty
            Return
        End If
        Dim endorser As cFamilyMember = e.Data.cFamilyMemberList.FirstOrDefault(Function(m) m.IsEndorser)
        Header.Text = "Family " & e.Data.FamilyID & If(endorser Is Nothing, "", " - " & endorser.FullNameFirstNameFirst) &
            If(_hidden, " [hidden members]", "") & If(_foster, " [foster]", "")
    End Sub

    <EventSubscription("Update Family Header Flags", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnFamilyHeaderFlags(ByVal sender As Object, ByVal e As EventArgs(Of Boolean, Boolean))
        _hidden = e.First
        _foster = e.Second
    End Sub

    <EventSubscription("Update Family Alerts", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnFamilyAlerts(ByVal sender As Object, ByVal e As EventArgs(Of Enumerations.FamilyAlertUpdateData))
        Alerts.Text = "Alerts refreshed: " & e.Data.ToString()
    End Sub

    Public Sub DisplayErrorMessages(ByVal messages As IList(Of String)) Implements IErrorMessageService.DisplayErrorMessages
        Errors.Items.Clear()
        For Each message As String In messages
            Errors.Items.Add(message)
        Next
    End Sub

    <EventSubscription("Add Printout Menu Items", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnAddPrintouts(ByVal sender As Object, ByVal e As System.EventArgs)
        Printouts.DropDownItems.Clear()
        Printouts.DropDownItems.Add("Family summary", Nothing, Sub() Status.Text = "Printout asked for: family summary in " & _services.BenefitFamily.OutputLanguageCd)
    End Sub

    <EventSubscription("Remove Printout Menu Items", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnRemovePrintouts(ByVal sender As Object, ByVal e As System.EventArgs)
        Printouts.DropDownItems.Clear()
    End Sub

    <EventSubscription("Build Participant", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnBuildParticipant(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The member id is taken, as the participant screen takes it, so the next member gets its own.
        Dim memberId As Object = _rootWorkItem.Items("FFMemberID")
        _rootWorkItem.Items.Remove(memberId)
        Status.Text = "Build Participant: member id " & CStr(memberId)
    End Sub

    <EventSubscription("ExistingMemberPopUp", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnExistingMember(ByVal sender As Object, ByVal e As EventArgs(Of Boolean))
        Dim member As cFamilyMember = _services.CurrentFamilyMember
        Status.Text = "ExistingMemberPopUp: " & If(member Is Nothing, "", member.FullNameFirstNameFirst) & ", view only " & e.Data
    End Sub

    <EventSubscription("Choose Family ID", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnChooseFamilyID(ByVal sender As Object, ByVal e As System.EventArgs)
        Status.Text = "Choose Family ID: family " & _services.BenefitFamily.FamilyID
    End Sub

    <EventSubscription("BenefitFamilyDatasetEntityRefreshed", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnFamilyRefreshed(ByVal sender As Object, ByVal e As System.EventArgs)
        Status.Text &= " | BenefitFamilyDatasetEntityRefreshed"
    End Sub
#End Region

End Class
