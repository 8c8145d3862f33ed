' Presenter for the family entry screen. It gives an INewFamily view the benefit family held by
' the shared clinic services data module, along with lookup lists (code lists, clinics,
' organizations, BFPCs, educators) and settings drawn from system parameters. Loading, creating,
' validating and saving all act on the module's single BenefitFamily, so every property and method
' here reads or changes that shared object. After a change, the family header and alerts are
' refreshed, and popups and refreshes are started by raising global event broker publications. The
' constructor injects two services and the setter properties inject the rest, so the rest can only
' be used after construction has finished.
Imports TALMEBEX
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports System.Text
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.Services
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities
Imports TALMEBEX.LAClinicCountiesController.Interface.Services
Imports TALMEBEX.CSViewModule
Imports TALMEBEX.OrganizationController.Interface.BusinessEntities
Imports TALMEBEX.OrganizationController.Interface.Services
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.BFPCController.Interface.BusinessEntities
Imports TALMEBEX.BFPCController.Interface.Services
Imports System.ComponentModel
Imports System.Windows.Forms
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.Infrastructure.Interface.WICExtensions
Imports TALMEBEX.ClinicEducatorController.Interface.Services
Imports TALMEBEX.ClinicEducatorController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.EventBroker
Imports Microsoft.Practices.EnterpriseLibrary.Validation
Imports TALMEBEX.ForwardFacingIDController.Interface.Services
''' <summary>
''' The inherited base supplies View, WorkItem, the permission and access helpers, and the family
''' header and alert updaters that this class calls.
''' </summary>
Public Class NewFamilyPresenter
    Inherits ClinicServicePresenter(Of INewFamily)

    Private _errorService As IErrorMessageService
    Private _datamodule As IClinicServicesDataModuleService
    ''' <summary>
    ''' Holds error text, separate from the validation results that DisplayErrorMessages shows.
    ''' </summary>
    Private _strErrorMsg As New StringBuilder
    Private _laservice As ILocalAgencyService
    Private _codeService As ICodeService
    Private _myGuid As String = String.Empty
    Private _orgService As IOrganizationService
    Private _bfpcService As IBFPCService
    ''' <summary>
    ''' Each read of OrgList or AllOrgList replaces this list, so it holds whichever organization
    ''' list was fetched last.
    ''' </summary>
    Private _orgList As New ClientList(Of cOrganizationReadOnly)
    ''' <summary>
    ''' Set and read from outside through FilteredOrgList; this presenter never fills it itself.
    ''' </summary>
    Private _filteredOrgList As New ClientList(Of cOrganizationReadOnly)
    Public _userLoginService As ILoginService
    Private _educatorService As IClinicEducatorService
    Private _systemParmService As ISystemParameterService
    ''' <summary>
    ''' Clinic used to look up educators when the module has no current family clinic (ClinicID is
    ''' Guid.Empty).
    ''' </summary>
    Private _educatorClinicId As Guid
    ''' <summary>
    ''' Cache for FoodIssuanceCycle; a blank value means not loaded yet, so a blank parameter is
    ''' queried again on every read.
    ''' </summary>
    Private _foodissuanceCycle As String = String.Empty
    ''' <summary>
    ''' Cache for HeadOfHouseholdLabel; once filled it never goes blank again, so the parameter is
    ''' read at most once per presenter.
    ''' </summary>
    Private _headOfHouseholdLabel As String = String.Empty
    ''' <summary>
    ''' Tri-state cache: no value means the SOGI parameter has not been read yet.
    ''' </summary>
    Private _sogiEnabled As Nullable(Of Boolean)

    ''' <summary>
    ''' Only the data module and code service come through the constructor; the other services
    ''' arrive later through the ServiceDependency setter properties and are Nothing until then.
    ''' </summary>
    Public Sub New(<ServiceDependency()> ByVal dataModule As IClinicServicesDataModuleService, _
                   <ServiceDependency()> ByVal codeService As ICodeService)
        _datamodule = dataModule
        _codeService = codeService
    End Sub
    ''' <summary>
    ''' When e.Second is True, the base handling runs first and then the view's clinic change prompt
    ''' flag is cleared.
    ''' </summary>
    Public Overloads Overrides Sub OnChangingCSUIArea(ByVal sender As Object, ByVal e As EventArgs(Of String, Boolean))
        MyBase.OnChangingCSUIArea(sender, e)

        'Remove the clinic change flag when ever we go to another area of the application.
        If e.Second Then
            Me.View.PromptForClinicChange = False
        End If
    End Sub
    ''' <summary>
    ''' Raised by BuildParticipant right after the module's current member is cleared, so the
    ''' handlers start from no selected member.
    ''' </summary>
    <EventPublication("Build Participant", PublicationScope.Global)> _
    Public Event MakeParticipant As EventHandler(Of EventArgs)

    <EventPublication("Dual Particpant Search", PublicationScope.Global)> _
    Public Event LoadParticpantPopUp As EventHandler(Of EventArgs)

    ''' <summary>
    ''' Raised only by ChooseFamilyPopup.
    ''' </summary>
    <EventPublication("Choose Family ID", PublicationScope.Global)> _
    Public Event LoadChooseFamilyPopUp As EventHandler(Of EventArgs)

    ''' <summary>
    ''' The Boolean argument is the viewonly flag from LoadExistingMember, which sets
    ''' CurrentFamilyMember before raising this event.
    ''' </summary>
    <EventPublication("ExistingMemberPopUp", PublicationScope.Global)> _
    Public Event LoadMemberPopUp As EventHandler(Of EventArgs(Of Boolean))

    ''' <summary>
    ''' Raised by BenefitFamilyRefreshed, for example at the end of NewMemberPopup.
    ''' </summary>
    <EventPublication("BenefitFamilyDatasetEntityRefreshed", PublicationScope.Global)> _
    Public Event BenefitFamilyDatasetEntityRefreshed As EventHandler(Of EventArgs)

    ''' <summary>
    ''' Handled on the UI thread. The view flag is copied from the module first, then the hidden
    ''' state and header are recomputed, and last the member list is reloaded, so the list matches
    ''' the new flag.
    ''' </summary>
    <EventSubscription("ShowOverAgeAndDeceased", Thread:=ThreadOption.UserInterface)> _
    Public Sub OnShowFamilyDeceased(sender As Object, e As EventArgs)
        Me.View.ShowOverAgeAndDeceased = _datamodule.ShowingOverAgeAndDeceased
        ShowHidden()
        Me.View.LoadMembers()
    End Sub
    ''' <summary>
    ''' The header and the view's "Hidden Members" label show whether over-age or deceased members
    ''' exist and are being hidden.
    ''' </summary>
    Public Sub ShowHidden()
        ' Hidden is True only when the family has over-age or deceased members and the module is
        ' not showing them. For example, exist=True and showing=False gives True, while
        ' showing=True gives False. BenefitFamily must already be loaded.
        Dim hidden As Boolean = _datamodule.BenefitFamily.OverAgeDeceasedExist AndAlso (Not _datamodule.ShowingOverAgeAndDeceased)
        UpdateFamilyHeader(hidden, _datamodule.BenefitFamily.FosterParticipants)
        Me.View.ShowHidden(hidden)
    End Sub
#Region "View Accessors"
    ''' <summary>
    ''' Setter injection for the services that the constructor does not take.
    ''' </summary>
    <ServiceDependency()> _
    Public WriteOnly Property LAService() As ILocalAgencyService
        Set(ByVal value As ILocalAgencyService)
            _laservice = value
        End Set
    End Property
    <ServiceDependency()> _
    Public WriteOnly Property UserLoginService() As ILoginService
        Set(ByVal value As ILoginService)
            _userLoginService = value
        End Set
    End Property

    <ServiceDependency()> _
    Public WriteOnly Property SystemParmService() As ISystemParameterService
        Set(ByVal value As ISystemParameterService)
            _systemParmService = value
        End Set
    End Property
    <ServiceDependency()> _
    Public WriteOnly Property OrgService() As IOrganizationService
        Set(ByVal value As IOrganizationService)
            _orgService = value
        End Set
    End Property
    <ServiceDependency()> _
    Public WriteOnly Property BFPCService() As IBFPCService
        Set(ByVal value As IBFPCService)
            _bfpcService = value
        End Set
    End Property
    <ServiceDependency()> _
    Public WriteOnly Property EducatorService() As IClinicEducatorService
        Set(ByVal value As IClinicEducatorService)
            _educatorService = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the same module object as Data and ExistingData; nothing is copied.
    ''' </summary>
    Public ReadOnly Property BenefitFamily() As cBenefitFamily
        Get
            Return _datamodule.BenefitFamily
        End Get
    End Property
    Public Property EducatorClinicId As Guid
        Get
            Return _educatorClinicId
        End Get
        Set(ByVal value As Guid)
            _educatorClinicId = value
        End Set
    End Property
    ''' <summary>
    ''' Looked up fresh on each read. Get with True makes the WorkItem require that the login
    ''' service exists instead of returning Nothing.
    ''' </summary>
    Public ReadOnly Property userAppSettings() As cUserApplicationSettings
        Get
            Return WorkItem.Services.Get(Of ILoginService)(True).GetUserApplicationSetting
        End Get
    End Property

    ''' <summary>
    ''' Queries the organization service on every read for the current ClinicID and stores the
    ''' result in _orgList.
    ''' </summary>
    Public ReadOnly Property OrgList As ClientList(Of cOrganizationReadOnly)
        Get
            _orgList = New ClientList(Of cOrganizationReadOnly)
            _orgList = _orgService.GetOrganizations(ClinicID, True)
            Return _orgList
        End Get
    End Property

    ''' <summary>
    ''' Same as OrgList but not limited to a clinic; it also overwrites _orgList.
    ''' </summary>
    Public ReadOnly Property AllOrgList As ClientList(Of cOrganizationReadOnly)
        Get
            _orgList = _orgService.GetOrganizations(True)
            Return _orgList
        End Get
    End Property

    Public Property FilteredOrgList As ClientList(Of cOrganizationReadOnly)
        Get
            Return _filteredOrgList
        End Get
        Set(ByVal value As ClientList(Of cOrganizationReadOnly))
            _filteredOrgList = value
        End Set
    End Property
    ''' <summary>
    ''' Each code list property calls the code service on every read with a fixed code type number.
    ''' Its Active twin passes a third True argument for the same type.
    ''' </summary>
    Public ReadOnly Property InvestigatorFamilyCodes() As cCodeType
        Get
            Return _codeService.GetCodeList(81, True)
        End Get
    End Property
    Public ReadOnly Property ActiveInvestigatorFamilyCodes() As cCodeType
        Get
            Return _codeService.GetCodeList(81, True, True)
        End Get
    End Property

    Public ReadOnly Property MotherEDUCodes() As cCodeType
        Get
            Return _codeService.GetCodeList(53, True)
        End Get
    End Property
    Public ReadOnly Property ActiveMotherEDUCodes() As cCodeType
        Get
            Return _codeService.GetCodeList(53, True, True)
        End Get
    End Property
    Public ReadOnly Property ReferredToWICCodes() As cCodeType
        Get
            Return _codeService.GetCodeList(185, True)

        End Get
    End Property
    Public ReadOnly Property ActiveReferredToWICCodes() As cCodeType
        Get
            Return _codeService.GetCodeList(185, True, True)

        End Get
    End Property
    Public ReadOnly Property PreferredLanguagesCodes() As cCodeType
        Get
            Return _codeService.GetCodeList(9, True)
        End Get
    End Property
    Public ReadOnly Property ActivePreferredLanguagesCodes() As cCodeType
        Get
            Return _codeService.GetCodeList(9, True, True)
        End Get
    End Property

    Public ReadOnly Property OutputLanguagesCodes() As cCodeType
        Get
            Return _codeService.GetCodeList(94, True)
        End Get
    End Property
    Public ReadOnly Property ActiveOutputLanguagesCodes() As cCodeType
        Get
            Return _codeService.GetCodeList(94, True, True)
        End Get
    End Property

    Public ReadOnly Property FIIssuanceCodes() As cCodeType
        Get
            Return _codeService.GetCodeList(57, True)
        End Get
    End Property
    Public ReadOnly Property ActiveFIIssuanceCodes() As cCodeType
        Get
            Return _codeService.GetCodeList(57, True, True)
        End Get
    End Property

    Public ReadOnly Property OrganizationCodeTypes() As cCodeType
        Get
            Return _codeService.GetCodeList(3, True)
        End Get

    End Property
    Public ReadOnly Property ActiveOrganizationCodeTypes() As cCodeType
        Get
            Return _codeService.GetCodeList(3, True, True)
        End Get

    End Property

    ''' <summary>
    ''' Read once, then cached. The parameter counts as enabled when its CharacterValue matches
    ''' "YES" through the IsEqual extension. The parameter must exist, because sp is used without a
    ''' Nothing check.
    ''' </summary>
    Public ReadOnly Property SOGIEnabled As Boolean
        Get
            If Not _sogiEnabled.HasValue Then
                Dim sp As cSystemParameter = _systemParmService.GetSystemParameter("ClinicServices.SOGI")
                _sogiEnabled = sp.CharacterValue.IsEqual("YES")
            End If
            Return _sogiEnabled.Value
        End Get
    End Property

    ''' <summary>
    ''' Only a non-blank parameter value is cached. If the value is blank, the empty string is
    ''' returned and the lookup repeats on the next read.
    ''' </summary>
    Public ReadOnly Property FoodIssuanceCycle As String
        Get
            If String.IsNullOrWhiteSpace(_foodissuanceCycle) Then
                Dim sysparm As cSystemParameter = _systemParmService.GetSystemParameter("FI.FoodIssuanceCycle")
                If (Not String.IsNullOrWhiteSpace(sysparm.CharacterValue)) Then
                    _foodissuanceCycle = sysparm.CharacterValue
                End If
            End If
            Return _foodissuanceCycle
        End Get
    End Property

    Public ReadOnly Property HeadOfHouseholdLabel As String
        Get
            If String.IsNullOrWhiteSpace(_headOfHouseholdLabel) Then
                ' The default is written first, so it remains when the parameter is missing or
                ' blank.
                _headOfHouseholdLabel = "Head of Houshold Label" 'default value
                Dim sysparm As cSystemParameter = _systemParmService.GetSystemParameter("ClinicServices.HeadofHouseholdLabelToUse")
                If Not sysparm Is Nothing Then
                    If (Not String.IsNullOrWhiteSpace(sysparm.CharacterValue)) Then
                        _headOfHouseholdLabel = sysparm.CharacterValue
                    End If
                End If
            End If
            Return _headOfHouseholdLabel
        End Get
    End Property

    ''' <summary>
    ''' Gives the day of the month on which issuance starts. "Calendar" gives "1". "Rolling" gives
    ''' the day derived from the family's newest application. Any other cycle value, or a missing
    ''' family, gives an empty string. The cycle names are compared with exact case.
    ''' </summary>
    Public ReadOnly Property FirstDayOfIssuance As String
        Get
            Dim firstIssueDt As String = String.Empty
            If Not String.IsNullOrWhiteSpace(Me.FoodIssuanceCycle) Then
                ' For Calendar the result is set to "1"; for Rolling the checks that follow can
                ' replace it.
                If FoodIssuanceCycle = "Calendar" Then
                    firstIssueDt = "1"
                End If
                If FoodIssuanceCycle = "Rolling" AndAlso Not _datamodule.BenefitFamily Is Nothing Then
                    Dim appList As New ClientList(Of cApplication)
                    ' Collects the current application of each current participant; participants
                    ' without one are skipped.
                    For Each participant As cParticipant In _datamodule.BenefitFamily.CurrentParticipants
                        If Not participant.CurrentApplication Is Nothing Then
                            appList.Add(participant.CurrentApplication)
                        End If
                    Next
                    If appList.Count > 0 Then
                        Dim app As cApplication = Nothing
                        ' Sorting by ApplicationDt descending puts the most recent application at
                        ' index 0.
                        appList.SortList("ApplicationDt", ListSortDirection.Descending)

                        'newest one...index 0...greatest application date first
                        app = appList(0)
                        Dim ht As New Hashtable
                        ' Looks up the participant whose ID equals the chosen application's
                        ' Part_ID; that participant's FIs decide the day.
                        ht.Add("ID", app.Part_ID)
                        Dim applicant As cParticipant = _datamodule.BenefitFamily.CurrentParticipants.FindFirstInTheList(ht)
                        Dim fiIssued As New ClientList(Of cFI)
                        fiIssued.AddRange(applicant.cFIList)
                        ' Sorting ascending by FirstUseDt means that each later qualifying FI in
                        ' the loop replaces the one chosen before it.
                        fiIssued.SortList("FirstUseDt", ListSortDirection.Ascending)

                        Dim decFirstUseDt As cFI = Nothing
                        Dim firstuseDate As Nullable(Of System.DateTime)

                        ' Skips FIs that have no first use date. Among FIs first used on or after
                        ' the application date, the loop ends holding the one with the latest
                        ' FirstUseDt. For example, with an application on 10 March and FIs first
                        ' used on 12 March and 29 April, it ends with 29 April.
                        For Each fi As cFI In fiIssued
                            If fi.FirstUseDt Is Nothing Then
                                Continue For
                            End If
                            'Issued after the application
                            If fi.FirstUseDt.Value >= app.ApplicationDt Then
                                ' The first qualifying FI seeds firstuseDate, so the comparison
                                ' that follows succeeds for it.
                                If Not firstuseDate.HasValue Then
                                    firstuseDate = fi.FirstUseDt.GetDateTime
                                End If
                                If fi.FirstUseDt.Value >= firstuseDate.Value Then
                                    decFirstUseDt = fi
                                    firstuseDate = fi.FirstUseDt.GetDateTime
                                End If
                            End If
                        Next

                        If Not decFirstUseDt Is Nothing Then
                            If Not decFirstUseDt.FirstUseDt Is Nothing Then
                                Dim day As Integer = decFirstUseDt.FirstUseDt.Value.Day
                                ' Caps the day at 28, which exists in every month. Continuing the
                                ' example, 29 April gives day 29 and the result "28"; a day of 15
                                ' gives "15".
                                If day <= 28 Then
                                    firstIssueDt = day.ToString
                                Else
                                    firstIssueDt = "28"
                                End If
                            End If
                        End If

                    End If
                End If
            End If
            Return firstIssueDt
        End Get
    End Property
    ''' <summary>
    ''' Builds the clinics offered for the family. While editing, all active clinics are listed.
    ''' Otherwise the list depends on the user's update level for "IN Family": Self keeps only the
    ''' user's own clinic from their local agencies, Supervisor and Cap use the GetMyClinics
    ''' overloads, and any other level leaves the list empty. For disconnected or connected-NDT
    ''' logins, the list is then narrowed around the user's own clinic.
    ''' </summary>
    Public ReadOnly Property GetClinics As ClientList(Of cClinicList)
        Get
            Dim grant As Level
            Dim listByMyLocalAgencies As New ClientList(Of cClinicList)
            Dim ClinicList As ClientList(Of cClinicList)
            Dim returnClinicList As New ClientList(Of cClinicList)
            Dim showSplitSnapshotInClinics As Boolean = True

            If View.Editing Then
                'Get Clinic List of all active clinics
                listByMyLocalAgencies = _laservice.GetClinics(True)

            Else
                'New Family Clinic List secured by Elevation Policy
                grant = GetUpdatePermissionLevel("IN Family")
                If grant = Level.Self Then
                    'Get all clinics by LA
                    ClinicList = _laservice.GetClinicsInMyLocalAgencies(True)
                    Dim ht As New Hashtable
                    ht.Add("ID", userAppSettings.ClinicID)
                    ' Self level keeps only the entries whose ID equals the user's clinic ID.
                    listByMyLocalAgencies = ClinicList.FindIntheList(ht)

                Else
                    If grant = Level.Supervisor Then
                        'Get clinics that are active and not snapShotIn clinic.
                        listByMyLocalAgencies = _laservice.GetMyClinics(True, True, userAppSettings.LAID)
                    Else
                        If grant = Level.Cap Then
                            'Get all active clinics that the cap can edit
                            listByMyLocalAgencies = _laservice.GetMyClinics(True)
                        End If
                    End If
                End If

            End If
            'NDT allows to add new family to the NDT clinic or it's child.
            If userAppSettings.IsDisconnectedLogin OrElse (Not userAppSettings.IsDisconnectedLogin And userAppSettings.ConnecetdNDT) Then
                'Get my clinic and my NDT child List
                Dim mySeparateSnapshotInClinic As cClinicList = _laservice.GetClinic(userAppSettings.ClinicID)
                ' showSplitSnapshotInClinics is always True, so the first Case runs when the
                ' user's clinic is a SeparateSnapshotIn clinic and the second runs when it is not.
                Select Case mySeparateSnapshotInClinic.SeparateSnapshotIn
                    Case showSplitSnapshotInClinics
                        'I am a child Node.  I only get to see my splitSnapshotInClinics. 
                        Dim ht As New Hashtable
                        ht.Add("La_ID", mySeparateSnapshotInClinic.LA_ID)
                        ht.Add("Id", mySeparateSnapshotInClinic.ID)
                        ' Keeps the entries with the same local agency and the same ID as the
                        ' user's clinic; returnClinicList is passed in to receive the matches.
                        listByMyLocalAgencies.FindIntheList(ht, returnClinicList)
                    Case False
                        'I am a NonSnapshot clinic.  I need to see My Self and any Split snapshot in children
                        Dim ht As New Hashtable
                        ht.Add("La_ID", mySeparateSnapshotInClinic.LA_ID)
                        ht.Add("SeparateSnapshotIn", False)
                        ' Keeps the entries in the user's local agency that are not
                        ' SeparateSnapshotIn clinics.
                        listByMyLocalAgencies.FindIntheList(ht, returnClinicList)
                End Select
            Else
                ' For other logins the unfiltered list is returned as it is.
                returnClinicList = listByMyLocalAgencies
            End If
            Return returnClinicList
        End Get
    End Property

    ''' <summary>
    ''' Gives an empty list when no family is loaded; otherwise it lists the family local agency's
    ''' BFPCs, fetched with an extra True argument compared with BFPCs. Both results are sorted by
    ''' FirstName ascending.
    ''' </summary>
    Public ReadOnly Property ActiveBFPCs As ClientList(Of cBFPCReadOnly)
        Get
            Dim Bfpcs As New ClientList(Of cBFPCReadOnly)
            If Not Data Is Nothing Then
                Bfpcs = _bfpcService.GetAgencyBFPCs(Data.LocalAgencyId, True, True)
            End If
            Bfpcs.SortList("FirstName", ListSortDirection.Ascending)
            Return Bfpcs
        End Get
    End Property

    ''' <summary>
    ''' Subscribes to both the Close and CloseYourView topics. Focus is moved to the view before the
    ''' base closes it, as Save does before saving.
    ''' </summary>
    <EventSubscription("Close", Thread:=ThreadOption.UserInterface)> _
    <EventSubscription("CloseYourView", Thread:=ThreadOption.UserInterface)> _
    Public Overloads Sub CloseMyView(sender As Object, e As EventArgs(Of Boolean))
        Me.View.SetFocus()
        MyBase.CloseMyView(sender, e)
    End Sub
    ''' <summary>
    ''' Like ActiveBFPCs but without the third argument; the list is empty with no family and is
    ''' sorted by FirstName.
    ''' </summary>
    Public ReadOnly Property BFPCs As ClientList(Of cBFPCReadOnly)
        Get
            Dim bfpcList As New ClientList(Of cBFPCReadOnly)
            If Not Data Is Nothing Then
                bfpcList = _bfpcService.GetAgencyBFPCs(Data.LocalAgencyId, True)
            End If
            bfpcList.SortList("FirstName", ListSortDirection.Ascending)
            Return bfpcList
        End Get
    End Property

    Public ReadOnly Property Educators() As ClientList(Of cClinicEducatorReadOnly)
        Get
            Dim ed As ClientList(Of cClinicEducatorReadOnly) = _
                   New ClientList(Of cClinicEducatorReadOnly)
            ' Uses the family clinic from the module. When that is Guid.Empty, it falls back to
            ' EducatorClinicId, which the caller must set beforehand.
            If Not Me.ClinicID.Equals(Guid.Empty) Then
                ed = _educatorService.GetClinicEducators(ClinicID, True, True)
            Else
                ed = _educatorService.GetClinicEducators(EducatorClinicId, True, True)
            End If
            Return ed
        End Get
    End Property
    Public ReadOnly Property LoadAllEducators() As ClientList(Of cClinicEducatorReadOnly)
        Get
            Dim ed As ClientList(Of cClinicEducatorReadOnly) = _
                   New ClientList(Of cClinicEducatorReadOnly)
            ' Not limited to a clinic; fetched on every read.
            ed = _educatorService.GetClinicEducators(True)
            Return ed
        End Get
    End Property
    Public ReadOnly Property InvestigatorDropdownSecurityLevel() As Level
        Get
            ' Security level for the family investigator dropdown, looked up by its function name
            ' on each read.
            Return Me.GetSecurityLevel("IN - Family Investigator")
        End Get
    End Property
    Public ReadOnly Property Data() As cBenefitFamily
        Get
            Return _datamodule.BenefitFamily
        End Get
    End Property
    ''' <summary>
    ''' Reads the same parameter as HeadOfHouseholdLabel but is not cached, and it appends a colon:
    ''' a value of "X" gives "X:", and a blank value gives "Endorser:". The parameter must exist.
    ''' </summary>
    Public ReadOnly Property EndorserLabel() As String
        Get
            Dim lbl As String = String.Empty
            lbl = _systemParmService.GetSystemParameter("ClinicServices.HeadofHouseholdLabelToUse").CharacterValue
            If String.IsNullOrWhiteSpace(lbl) Then
                lbl = "Endorser:"
            Else
                lbl = lbl & ":"
            End If

            Return lbl
        End Get
    End Property
    ''' <summary>
    ''' True only when the parameter exists and its trimmed value is "YES" in any case; a missing or
    ''' blank parameter gives False.
    ''' </summary>
    Public ReadOnly Property DisplayEducator() As Boolean
        Get
            Dim rtn As Boolean
            Dim sp As cSystemParameter
            sp = _systemParmService.GetSystemParameter("ClinicServices.Family.DisplayEducator")
            If Not sp Is Nothing Then
                If Not String.IsNullOrWhiteSpace(sp.CharacterValue) Then
                    If sp.CharacterValue.Trim.ToUpper = "YES" Then
                        rtn = True
                    End If
                End If
            End If
            Return rtn
        End Get
    End Property

    ''' <summary>
    ''' Returns the trimmed, upper-cased parameter value. The one-character values 3, B, M and N are
    ''' right-padded to four characters, so " b" becomes "B   ". Other values keep their trimmed
    ''' length, and a missing or blank parameter gives an empty string.
    ''' </summary>
    Public ReadOnly Property DefaultFBIssuance() As String
        Get
            Dim vlu As String = String.Empty
            Dim sp As cSystemParameter
            sp = _systemParmService.GetSystemParameter("ClinicServices.StateDefaultFBIssuance")
            If Not sp Is Nothing Then
                If Not String.IsNullOrWhiteSpace(sp.CharacterValue) Then
                    vlu = sp.CharacterValue.Trim.ToUpper
                    Select Case vlu
                        Case "3"
                            vlu = "3   "
                        Case "B"
                            vlu = "B   "
                        Case "M"
                            vlu = "M   "
                        Case "N"
                            vlu = "N   "
                    End Select
                End If
            End If

            Return vlu
        End Get
    End Property
    ''' <summary>
    ''' True when the trimmed parameter value is "YES" in any case. The parameter must exist,
    ''' because there is no Nothing check.
    ''' </summary>
    Public ReadOnly Property UseSystemPreparedness() As Boolean
        Get
            Dim rtn As Boolean
            Dim sp As cSystemParameter
            sp = _systemParmService.GetSystemParameter("System.UseEmergencyPreparedness")
            If Not String.IsNullOrWhiteSpace(sp.CharacterValue) Then
                If sp.CharacterValue.Trim.ToUpper = "YES" Then
                    rtn = True
                End If
            End If
            Return rtn
        End Get
    End Property


    ''' <summary>
    ''' String.Compare with ignoreCase True, so "ebt" or " EBT " also count; the parameter must
    ''' exist.
    ''' </summary>
    Public ReadOnly Property IsItEBTDeleivery() As Boolean
        Get
            Dim rtn As Boolean = False
            Dim sp As cSystemParameter
            sp = _systemParmService.GetSystemParameter("System.FoodBenefitDeliveryMethod")
            If Not String.IsNullOrWhiteSpace(sp.CharacterValue) Then
                If String.Compare(sp.CharacterValue.Trim, "EBT", True) = 0 Then
                    rtn = True
                End If
            End If
            Return rtn
        End Get
    End Property
    ''' <summary>
    ''' True only when a family with a participant list is loaded, the parameter is "YES", and at
    ''' least one current participant is breastfeeding or pregnant. The loop stops at the first such
    ''' participant.
    ''' </summary>
    Public ReadOnly Property ChangeBFPCOnFamily() As Boolean
        Get
            Dim rtn As Boolean = False
            If Not Me.Data Is Nothing Then
                If Not Me.Data.CurrentParticipants Is Nothing Then
                    Dim sp As cSystemParameter
                    sp = _systemParmService.GetSystemParameter("ClinicServices.Family.ChangeBFPCOnFamily")
                    If Not String.IsNullOrWhiteSpace(sp.CharacterValue) Then
                        If sp.CharacterValue.Trim.ToUpper = "YES" Then
                            For Each participant As cParticipant In Me.Data.CurrentParticipants
                                If participant.IsBreastfeeding OrElse participant.IsPregnant Then
                                    rtn = True
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
            End If
            Return rtn
        End Get
    End Property

    ''' <summary>
    ''' Loads the family with this id into the module, copies its current clinic into ClinicID when
    ''' it has one, and refreshes the header with the same hidden-member rule as ShowHidden.
    ''' </summary>
    Public ReadOnly Property Data(id As Guid) As cBenefitFamily
        Get
            _datamodule.GetBenefitFamily(id)
            If Me.BenefitFamily.CurrentFamilyClinic IsNot Nothing Then
                Me.ClinicID = Me.BenefitFamily.CurrentFamilyClinic.Cln_ID
            End If
            UpdateFamilyHeader(_datamodule.BenefitFamily.OverAgeDeceasedExist AndAlso (Not _datamodule.ShowingOverAgeAndDeceased), _
                           _datamodule.BenefitFamily.FosterParticipants)
            Return _datamodule.BenefitFamily
        End Get
    End Property
    ''' <summary>
    ''' Refreshes the header for the family already in the module and returns it without reloading.
    ''' </summary>
    Public ReadOnly Property ExistingData() As cBenefitFamily
        Get
            UpdateFamilyHeader(_datamodule.BenefitFamily.OverAgeDeceasedExist AndAlso (Not _datamodule.ShowingOverAgeAndDeceased), _
                           _datamodule.BenefitFamily.FosterParticipants)
            Return _datamodule.BenefitFamily
        End Get
    End Property

    ''' <summary>
    ''' The clinic is stored on the data module, not in this presenter. The setter ignores the value
    ''' unless a family with a current clinic is loaded, and it needs Data to be non-Nothing. The
    ''' header is refreshed before the new ID is stored.
    ''' </summary>
    Public Property ClinicID() As Guid
        Get
            Return _datamodule.CurrentFamilyClinicID
        End Get
        Set(ByVal value As Guid)
            If Data.CurrentFamilyClinic IsNot Nothing Then
                Me.UpdateFamilyHeader()
                _datamodule.CurrentFamilyClinicID = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The member is set first, so the popup handlers find it in the module. Validation and a
    ''' header refresh follow the popup event.
    ''' </summary>
    Public Sub LoadExistingMember(ByVal member As cFamilyMember, ByVal viewonly As Boolean)
        _datamodule.CurrentFamilyMember = member
        RaiseEvent LoadMemberPopUp(Me, New EventArgs(Of Boolean)(viewonly))
        ValidateAll()
        UpdateFamilyHeader()
    End Sub
#End Region
    ''' <summary>
    ''' The view's show flag is synced from the module before the base marks the view ready.
    ''' </summary>
    Public Overrides Sub OnViewReady()
        Me.View.ShowOverAgeAndDeceased = _datamodule.ShowingOverAgeAndDeceased
        MyBase.OnViewReady()
    End Sub
    ''' <summary>
    ''' Creates the new family in the user's local agency and login clinic, then sets ClinicID. The
    ''' setter only stores the ID if the new family already has a current clinic.
    ''' </summary>
    Public Function CreateFamilyData(ByVal familyId As Int32) As cBenefitFamily
        Dim userAppSettings As cUserApplicationSettings = _userLoginService.GetUserApplicationSetting
        Dim userClinicId As Guid = userAppSettings.ClinicID
        Dim LaId As Guid = userAppSettings.LAID

        _datamodule.CreateNewBenefitFamily(familyId, LaId, userClinicId)
        Me.ClinicID = userClinicId
        Return Me.Data

    End Function
    ''' <summary>
    ''' Clears the module's family dataset; no event is raised despite the name.
    ''' </summary>
    Public Sub RaiseClearEvent()
        _datamodule.ClearBenefitFamilyDataset()
    End Sub
    ''' <summary>
    ''' Runs the validation rules defined for cBenefitFamily, shows the results, and refreshes the
    ''' Dates and Endorser alerts, combined as flags with Or. When no family is loaded, nothing runs
    ''' and the function returns False, the default for Boolean.
    ''' </summary>
    Public Function ValidateAll() As Boolean
        If Not Data Is Nothing Then
            Dim results As ValidationResults = Validation.Validate(Of cBenefitFamily)(Data)

            DisplayErrorMessages(results)
            UpdateFamilyAlerts(Enumerations.FamilyAlertUpdateData.Dates _
                                Or Enumerations.FamilyAlertUpdateData.Endorser)
            Return results.IsValid
        End If
    End Function

    Protected Overrides Sub OnRefreshFamily()
        ' The data source is reset before either branch, so the view never stays bound to the old
        ' family.
        Me.View.ResetDatasource()
        If Me.BenefitFamily Is Nothing Then
            'Get a family id
            Dim iFFId As Integer = WorkItem.Services.Get(Of IForwardFacingIDService)(True).GetFamilyForwardFacingID()
            If iFFId > 0 Then
                Me.View.CreateNew(iFFId)
            Else
                MessageBox.Show("No Family IDs are available.", "New Family")
            End If

        Else
            ' With a family already loaded, the view is rebound and revalidated.
            Me.View.BindData()
            ValidateAll()
        End If
    End Sub
    ''' <summary>
    ''' Reserves a member ID and, if it is positive, stores it in the root WorkItem's Items under
    ''' "FFMemberID", starts participant building, then refreshes the header, each alert group one
    ''' by one, and the refreshed event. Returns True only when an ID was obtained; otherwise a
    ''' message is shown and False is returned.
    ''' </summary>
    Public Function NewMemberPopup() As Boolean
        Dim iFFId As Integer = WorkItem.Services.Get(Of IForwardFacingIDService)(True).GetMemberForwardFacingID()
        Dim bSuccess As Boolean
        bSuccess = iFFId > 0
        If iFFId > 0 Then

            WorkItem.RootWorkItem.Items.Add(iFFId, "FFMemberID")
            _datamodule.CurrentFamilyMember = Nothing
            BuildParticipant()
            UpdateFamilyHeader()
            UpdateFamilyAlerts(Enumerations.FamilyAlertUpdateData.Members)
            UpdateFamilyAlerts(Enumerations.FamilyAlertUpdateData.SSI)
            UpdateFamilyAlerts(Enumerations.FamilyAlertUpdateData.FAM)
            UpdateFamilyAlerts(Enumerations.FamilyAlertUpdateData.FDI)
            UpdateFamilyAlerts(Enumerations.FamilyAlertUpdateData.FI)
            BenefitFamilyRefreshed()
            Return bSuccess
        Else
            MessageBox.Show("No Family Member IDs are available.", "New Member")
            Return bSuccess
        End If
    End Function
    Private Sub BuildParticipant()
        _datamodule.CurrentFamilyMember = Nothing
        RaiseEvent MakeParticipant(Me, New EventArgs())
    End Sub
    Public Sub BenefitFamilyRefreshed()
        RaiseEvent BenefitFamilyDatasetEntityRefreshed(Me, New EventArgs())
    End Sub

    Public Sub ChooseFamilyPopup()
        RaiseEvent LoadChooseFamilyPopUp(Me, New EventArgs())
    End Sub

    ''' <summary>
    ''' True only for a loaded family with a current clinic whose access check for "IN Family" in
    ''' its agency and clinic allows viewing but not editing. Every other case, including a missing
    ''' access object, gives False.
    ''' </summary>
    Public Function ReadOnlySecurity() As Boolean

        If Not _datamodule.BenefitFamily Is Nothing Then
            If Not _datamodule.BenefitFamily.CurrentFamilyClinic Is Nothing Then

                Dim UA As IUnitAccess = GetAccess("IN Family", _
                                                  _datamodule.BenefitFamily.LocalAgencyId, _
                                                  _datamodule.BenefitFamily.ClinicId)
                If UA IsNot Nothing Then
                    If Not UA.CanEdit AndAlso UA.CanView Then
                        Return True
                    End If
                End If
            End If

        End If
        Return False
    End Function

    ''' <summary>
    ''' Moves focus to the view first, then saves through the base. The view is reset and rebound
    ''' only when the save succeeded. With no family loaded it returns False, the Boolean default.
    ''' </summary>
    Protected Overrides Function Save() As Boolean
        If Not Data Is Nothing Then
            Me.View.SetFocus()
            Dim bDatasetSaved As Boolean = SaveBenefitFamily()
            If bDatasetSaved Then
                Me.View.ResetDatasource()
                Me.View.BindData()
            End If
            Return bDatasetSaved

        End If
    End Function
    ''' <summary>
    ''' The base preparation runs before the view's own close preparation.
    ''' </summary>
    Protected Overrides Sub PrepareToClose()
        MyBase.PrepareToClose()
        Me.View.PrepareToClose()
    End Sub
    ''' <summary>
    ''' Public entry point to the inherited AddPrintoutMenuItems.
    ''' </summary>
    Public Sub AddPrintOutMenu()
        AddPrintoutMenuItems()
    End Sub
    ''' <summary>
    ''' The view's panel controls are cleared before the base closes the view.
    ''' </summary>
    Public Overrides Sub OnCloseView(removeMenuItems As Boolean)
        Me.View.ClearOutPanelControl()
        MyBase.OnCloseView(removeMenuItems)
    End Sub

End Class
