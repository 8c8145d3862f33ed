' Hosts the family intake screen as a WinForms smart part that is not top-level, driven by a
' NewFamilyPresenter injected through the Presenter property. CreateNew, SetSearchResultGuid and
' LoadFamilyInMemory each point bsBenefitFamily at the presenter's family data. Then BindData
' reads the read-only flag and rebuilds the stack of member panels in pnlMembers, and
' ApplyUserSecurity locks or unlocks the controls. The fields _loading and _binding are shared
' guards: the handlers that write back to the presenter's family do nothing until the form has
' been shown and binding has finished. LoadMembers rebuilds the member panels from scratch
' whenever members, interpreter needs or issuance codes change, and PrepareToClose detaches and
' disposes them before the view goes away.
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.WICExtensions
Imports TALMEBEX.CSViewModule
Imports Microsoft.Practices.ObjectBuilder

<Microsoft.Practices.CompositeUI.SmartParts.SmartPart()> _
Public Class NewFamily
    Inherits TALMEBEX.Infrastructure.Layout.BaseClass_Form
    Implements TALMEBEX.NewFamily.INewFamily

#Region "Fields"
    ''' <summary>
    ''' Set once by the Presenter property setter; nearly every method dereferences it without a
    ''' null check, so injection must happen before OnLoad or any interface call.
    ''' </summary>
    Private _presenter As NewFamilyPresenter = Nothing
    Private _newCreated As Boolean = False
    Private _returned As Boolean = False
    ''' <summary>
    ''' Turned on only when an existing family is loaded (SetSearchResultGuid, LoadFamilyInMemory);
    ''' CreateNew leaves it as it was, and Editing exposes it to the presenter.
    ''' </summary>
    Private _editing As Boolean = False
    ''' <summary>
    ''' Stays True until the Shown event fires, so the investigator, organization and referral
    ''' handlers ignore selection changes made while the form is being populated.
    ''' </summary>
    Private _loading As Boolean = True
    ''' <summary>
    ''' True from construction and during BindData; chkInterpreter_CheckedChanged, FillOrganization
    ''' and onReferredToWICChanged skip their writes while it is set, so programmatic binding is not
    ''' taken for user edits.
    ''' </summary>
    Private _binding As Boolean = True

    ''' <summary>
    ''' Handshake between chkInterpreter_CheckedChanged and bsBenefitFamily_ListChanged: it names
    ''' the control whose change should trigger a panel reload on the next list change, and is
    ''' cleared after every list change.
    ''' </summary>
    Private _lastControlName As String

    Private _previousClinicID As Guid
    Public _promptForClinicChange As Boolean = True

    ''' <summary>
    ''' When False, members flagged IsHiddenCategory get no panel in any of the Load... methods that
    ''' check the flag.
    ''' </summary>
    Private _showOverAgeAndDeceased As Boolean

    ''' <summary>
    ''' Copied from the presenter in BindData, so it is only current after BindData has run;
    ''' ApplyUserSecurity, the panel builders and the combo lock rules all read this copy.
    ''' </summary>
    Private _readOnlySecurity As Boolean = False

#End Region


#Region "Properties"
#Region "Interface Properties"
    Public ReadOnly Property Editing() As Boolean Implements INewFamily.Editing
        Get
            Return _editing
        End Get
    End Property


    Public WriteOnly Property ShowOverAgeAndDeceased() As Boolean Implements INewFamily.ShowOverAgeAndDeceased
        Set(ByVal value As Boolean)
            _showOverAgeAndDeceased = value
        End Set
    End Property

    Public Property PromptForClinicChange() As Boolean Implements INewFamily.PromptForClinicChange
        Get
            Return _promptForClinicChange
        End Get
        Set(ByVal value As Boolean)
            _promptForClinicChange = value
        End Set
    End Property

    ''' <summary>
    ''' Rebinds the screen to the presenter's existing data when a benefit family is loaded;
    ''' otherwise it empties the binding source so no stale family stays on screen.
    ''' </summary>
    Public Sub ResetDatasource() Implements INewFamily.ResetDatasource

        If Not _presenter.BenefitFamily Is Nothing Then
            bsBenefitFamily.DataSource = _presenter.ExistingData
        Else
            bsBenefitFamily.Clear()
        End If
    End Sub


#End Region

#Region "MemberProperty"

    ''' <summary>
    ''' TopLevel is turned off after InitializeComponent because WinForms only lets a form that is
    ''' not top-level be added to another control's Controls collection, which is how this form is
    ''' embedded.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        TopLevel = False
    End Sub

    ''' <summary>
    ''' The ObjectBuilder CreateNew attribute makes the builder create a fresh presenter and pass it
    ''' to this setter; the setter links the presenter back to this view, so the view must not be
    ''' used before this assignment.
    ''' </summary>
    <CreateNew()> _
    Public WriteOnly Property Presenter() As NewFamilyPresenter
        Set(ByVal value As NewFamilyPresenter)
            _presenter = value
            _presenter.View = Me
        End Set

    End Property

#End Region

#End Region

#Region "Events"

    ''' <summary>
    ''' Lets the presenter prepare its data before the base form loads and before the combos below
    ''' read code lists from it.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

#Region "Presenter Ready"
        _presenter.OnViewReady()

#End Region
        MyBase.OnLoad(e)

        lblFamilyGoal.Visible = False
        ' The label's visibility then follows IsFamilyGoalExist on the current care-plan item; the
        ' True argument turns on formatting so the value is converted to Boolean.
        lblFamilyGoal.DataBindings.Add("Visible", Me.CFamilyCarePlanListBindingSource, "IsFamilyGoalExist", True)

        ' Each loader gives a combo its value and display members plus a full list and an active
        ' list from the presenter; this must finish before any family is bound so selected codes
        ' can be matched.
        LoadInvestigator()
        MotherEDULevel()
        Languages()
        OutputLanguages()
        LoadReferredToWICCodes()
        LoadOrganizationTypes()
        LoadEducators()

        MakeEBTDataElementsAvailable()
        ' Starts in editable mode; ApplyUserSecurity later switches to read-only if the user's
        ' security requires it.
        MakeReadOnly(False)
        lblEducator.Visible = _presenter.DisplayEducator
        cboEducator.Visible = _presenter.DisplayEducator
    End Sub
    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        lblNewMember.Focus()
    End Sub


    ''' <summary>
    ''' Starts a brand-new family: the binding source is emptied and pointed at data the presenter
    ''' creates for familyId, then panels, security and counselor lock are set up; the issuance-day
    ''' label is always hidden here.
    ''' </summary>
    Public Sub CreateNew(ByVal familyId As Integer) Implements INewFamily.CreateNew

#Region "Screen Clear"
        '*************Screen Clear***********************
        bsBenefitFamily.Clear()
        _newCreated = True
        Me.HeaderText = "New Family"
#Region "MakeEditable"
        ' ListChanged events are muted while the data source is swapped and hidden members are
        ' flagged, so bsBenefitFamily_ListChanged does not validate or rebuild panels against
        ' half-set data.
        bsBenefitFamily.RaiseListChangedEvents = False
        bsBenefitFamily.DataSource = _presenter.CreateFamilyData(familyId)
        _presenter.ShowHidden()
        bsBenefitFamily.RaiseListChangedEvents = True


#End Region
        LoadBFPCs()
        ' BindData must run before ApplyUserSecurity, because it is BindData that copies
        ' ReadOnlySecurity into _readOnlySecurity.
        BindData()

        If _presenter.Data.cFamilyMemberList.Count <= 0 Then
            lblNewMember.Enabled = True
        End If

        SetInvestigatorVisible()

#End Region

#Region "Screen Clear"
        ApplyUserSecurity()

#End Region

        SetBFPCEnabled()
        lblIssuanceDay.Visible = False
    End Sub

    ''' <summary>
    ''' Loads an existing family by its Guid: same binding sequence as CreateNew, plus the
    ''' organization combo is filled without marking a change, the whole family is validated and the
    ''' issuance-day label is set up.
    ''' </summary>
    Public Sub SetSearchResultGuid(ByVal id As System.Guid) Implements INewFamily.SetSearchResultGuid
#Region "Screen load"
        '*************Screen Load***********************
        _editing = True

#Region "Screen Clear"
        '*************Screen Clear***********************
        bsBenefitFamily.Clear()
        _newCreated = True
        Me.HeaderText = "Family"
        hpHelp.SetHelpKeyword(Me, "/Clinic_Services_Panels/Family_Intake_Panels/Family_Panel.htm")
#End Region


        bsBenefitFamily.RaiseListChangedEvents = False
        ' Data(id) is read with the Guid here, while the rest of the class reads Data without an
        ' argument for the currently loaded family.
        bsBenefitFamily.DataSource = _presenter.Data(id)
        _presenter.ShowHidden()
        bsBenefitFamily.RaiseListChangedEvents = True

        LoadBFPCs()
        lblNewMember.Enabled = True
        BindData()
        ApplyUserSecurity()

        If _presenter.Data.cFamilyMemberList.Count <= 0 Then
            lblNewMember.Enabled = True
        End If

        ' Passing False fills the organization lists without writing RefOrg_ID from the selection;
        ' with _binding already False, only a missing selection can clear it here.
        FillOrganization(False)
        SetBFPCEnabled()
        SetInvestigatorVisible()
        _presenter.ValidateAll()
#End Region


        ' A "Calendar" issuance cycle hides the issuance-day label; any other cycle shows the
        ' presenter's first issuance day in the data label.
        If _presenter.FoodIssuanceCycle = "Calendar" Then
            lblIssuanceDay.Visible = False
        Else
            lblIssuanceDayData.Text = _presenter.FirstDayOfIssuance

        End If
        ' Read-only users get focus on txtFocus, because the new-member link is hidden for them by
        ' ApplyUserSecurity.
        If _readOnlySecurity Then
            txtFocus.Focus()
        Else
            lblNewMember.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Rebinds to a family the presenter already holds in memory. Unlike SetSearchResultGuid,
    ''' ListChanged events stay on during the swap, and the organization combo is not refilled.
    ''' </summary>
    Public Sub LoadFamilyInMemory() Implements INewFamily.LoadFamilyInMemory
#Region "Screen load"
        '*************Screen Load***********************
        _editing = True

#Region "Screen Clear"
        '*************Screen Clear***********************
        bsBenefitFamily.Clear()
        _newCreated = True
        Me.HeaderText = "Family"
        hpHelp.SetHelpKeyword(Me, "/Clinic_Services_Panels/Family_Intake_Panels/Family_Panel.htm")
#End Region


        bsBenefitFamily.DataSource = _presenter.ExistingData
        _presenter.ShowHidden()
        LoadBFPCs()
        lblNewMember.Enabled = True
        BindData()
        ApplyUserSecurity()

        If _presenter.Data.cFamilyMemberList.Count <= 0 Then
            lblNewMember.Enabled = True
        End If

        SetBFPCEnabled()
        SetInvestigatorVisible()
        _presenter.ValidateAll()
#End Region


        If _presenter.FoodIssuanceCycle = "Calendar" Then
            lblIssuanceDay.Visible = False
        Else
            lblIssuanceDayData.Text = _presenter.FirstDayOfIssuance
        End If

    End Sub

    ''' <summary>
    ''' Runs after the presenter has loaded a member into the family. Panels are rebuilt only if the
    ''' binding source holds an item, and the screen stays locked (except the new-member link) until
    ''' the family has at least one member.
    ''' </summary>
    Public Sub LoadExistingMember(ByVal member As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember, ByVal viewlevel As Boolean)
#Region "Screen load"
        _presenter.LoadExistingMember(member, viewlevel)
        If bsBenefitFamily.List.Count > 0 Then
            LoadMembers()
        End If

        If _presenter.Data.cFamilyMemberList.Count > 0 Then
            If Not _presenter.ReadOnlySecurity Then
                MakeReadOnly(False)
            Else
                MakeReadOnly(True)
            End If

            ' When the presenter has a default issuance code, any participant still without one
            ' receives it; CboFBValueChanged then rebuilds panels if anything changed.
            If String.IsNullOrEmpty(_presenter.DefaultFBIssuance) = False Then
                CboFBValueChanged()
            End If

        Else
            MakeReadOnly(True)
            lblNewMember.Enabled = True

        End If
        _presenter.BenefitFamilyRefreshed()
#End Region

    End Sub

    ''' <summary>
    ''' Extends the base lock: the education and output-language markers are required only while
    ''' editable. The spoken-language marker follows the interpreter checkbox, not the read-only
    ''' value.
    ''' </summary>
    Protected Overrides Sub MakeReadOnly(ByVal value As Boolean)
        extBase.SetRequired(lblMothersEducationLevel, Not value)
        extBase.SetRequired(lblOutputLanguage, Not value)

        extBase.SetRequired(lblSpokenLanguage, chkInterpreter.Checked)
        MyBase.MakeReadOnly(value)
        ' Runs after the base call so the organization combo's own rule (no type chosen, or
        ' read-only security) wins over whatever the base set.
        MakeReadonlyOrganization()
        If Not value Then
            SetBFPCEnabled()
        End If
    End Sub

    Private Sub SetBFPCEnabled()
        ' Not binds tighter than Or, so the counselor combo is locked when the presenter disallows
        ' changing the counselor on the family, or when the user is read-only.
        cboPeerCounselor.ReadOnly = Not _presenter.ChangeBFPCOnFamily Or _readOnlySecurity
    End Sub
    Private Sub SetInvestigatorVisible()

        ' The investigator combo and its label are shown for any security level except None;
        ' whether "STAT" may be picked is checked separately in
        ' cboInvestigator_SelectedIndexChanged.
        If _presenter.InvestigatorDropdownSecurityLevel = Level.None Then
            Me.cboInvestigator.Visible = False
            Me.lblInvestigator.Visible = False
        Else
            Me.cboInvestigator.Visible = True
            Me.lblInvestigator.Visible = True

        End If

    End Sub

    ''' <summary>
    ''' Clears each panel's member reference before the panels are disposed, then silences and drops
    ''' every binding source, so no list-change event reaches this view while it is being torn down.
    ''' </summary>
    Public Sub PrepareToClose() Implements INewFamily.PrepareToClose

        For Each c As Control In pnlMembers.Controls
            If TypeOf c Is FamilyParticipantPanel Then
                DirectCast(c, FamilyParticipantPanel).member = Nothing
            End If

            If TypeOf c Is MemberPanel Then
                DirectCast(c, MemberPanel).member = Nothing
            End If
        Next

        ClearOutPanelControl()

        If Not CFamilyClinicListBindingSource Is Nothing Then
            CFamilyClinicListBindingSource.RaiseListChangedEvents = False
            ' Setting each field to Nothing after silencing it means any later method that uses
            ' these binding sources will fail, so PrepareToClose must be the last call on this
            ' view.
            CFamilyClinicListBindingSource = Nothing
        End If

        If Not CFamilyCarePlanListBindingSource Is Nothing Then
            CFamilyCarePlanListBindingSource.RaiseListChangedEvents = False
            CFamilyCarePlanListBindingSource = Nothing
        End If

        If Not bsClinics Is Nothing Then
            bsClinics.RaiseListChangedEvents = False
            bsClinics = Nothing
        End If

        If Not bsCarePLan Is Nothing Then
            bsCarePLan.RaiseListChangedEvents = False
            bsCarePLan = Nothing
        End If

        If Not bsBenefitFamily Is Nothing Then
            bsBenefitFamily.RaiseListChangedEvents = False
            bsBenefitFamily = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Marks binding in progress so handlers do not write back, then refreshes the read-only flag,
    ''' member panels, investigator and educator choices. It then pushes the current family values
    ''' to the controls with ResetBindings(False), which rereads values without a schema change.
    ''' </summary>
    Public Sub BindData() Implements INewFamily.BindData
#Region "Bind Data to controls"
        _binding = True
        Me.SuspendLayout()
        Me.ResumeLayout()
        _readOnlySecurity = _presenter.ReadOnlySecurity
        LoadMembers()
        'Security Check

        SetInvestigator()
        LoadEducators()
        bsBenefitFamily.ResetBindings(False)



        cboEconomicUnit.DisplayMember = "Description"
        cboEconomicUnit.DataSource = bsEconomicUnit
        ' Runs while _binding is still True so the referral cue reflects the freshly bound code
        ' before handlers become active again.
        ChangeReferralDpenedentsCue()
        _binding = False
#End Region
    End Sub

    ''' <summary>
    ''' A family with no investigator code selects the empty string, so the combo shows no
    ''' investigator instead of keeping an earlier family's value; with no family loaded, the combo
    ''' is left as it is.
    ''' </summary>
    Private Sub SetInvestigator()
        If Not _presenter.BenefitFamily Is Nothing Then
            If _presenter.BenefitFamily.InvestigatorCd Is Nothing Then
                cboInvestigator.SelectedValue = String.Empty
            Else
                cboInvestigator.SelectedValue = _presenter.BenefitFamily.InvestigatorCd
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebinds to the presenter's current data, for instance after the family's identifier has been
    ''' replaced.
    ''' </summary>
    Public Sub SetFFID() Implements INewFamily.SetFFID
        bsBenefitFamily.DataSource = _presenter.Data
    End Sub

    Public Sub SetFocus() Implements INewFamily.SetFocus
        txtFocus.Focus()
    End Sub

    ''' <summary>
    ''' All eight EBT controls share one visibility flag, so the economic-unit, PAN and status
    ''' fields appear or disappear together.
    ''' </summary>
    Private Sub MakeEBTDataElementsAvailable()
        Dim mEB As Boolean = _presenter.IsItEBTDeleivery
        lblEconomicUnit.Visible = mEB
        lblEconomicUnitNo.Visible = mEB
        lblPan.Visible = mEB
        lblStatus.Visible = mEB
        cboEconomicUnit.Visible = mEB
        lblEconomicUnitNoData.Visible = mEB
        lblPanData.Visible = mEB
        lblStatusData.Visible = mEB

    End Sub

    Private Sub LoadInvestigator()
        cboInvestigator.ValueMember = "AssignedCd"
        cboInvestigator.DisplayMember = "LongDc"
        cboInvestigator.MyList = _presenter.InvestigatorFamilyCodes.cCodeList
        cboInvestigator.MyActiveList = _presenter.ActiveInvestigatorFamilyCodes.cCodeList
    End Sub

    Private Sub MotherEDULevel()
        cboEducationLevel.ValueMember = "AssignedCd"
        cboEducationLevel.DisplayMember = "LongDc"
        cboEducationLevel.MyList = _presenter.MotherEDUCodes.cCodeList
        cboEducationLevel.MyActiveList = _presenter.ActiveMotherEDUCodes.cCodeList
    End Sub


    ''' <summary>
    ''' Unlike the code-list loaders, educators use ID/Name members and are reloaded on every
    ''' BindData, not only in OnLoad.
    ''' </summary>
    Private Sub LoadEducators()
        cboEducator.ValueMember = "ID"
        cboEducator.DisplayMember = "Name"
        cboEducator.MyList = _presenter.LoadAllEducators
        cboEducator.MyActiveList = _presenter.Educators
    End Sub
    Private Sub LoadBFPCs()
        cboPeerCounselor.DisplayMember = "FirstLastName"
        cboPeerCounselor.ValueMember = "ID"
        cboPeerCounselor.MyList = _presenter.BFPCs
        cboPeerCounselor.MyActiveList = _presenter.ActiveBFPCs
    End Sub

    Private Sub Languages()
        cboSpokenLanguage.ValueMember = "AssignedCd"
        cboSpokenLanguage.DisplayMember = "LongDc"
        cboSpokenLanguage.MyList = _presenter.PreferredLanguagesCodes.cCodeList
        cboSpokenLanguage.MyActiveList = _presenter.ActivePreferredLanguagesCodes.cCodeList
    End Sub

    Private Sub OutputLanguages()
        cboOutputLanguage.ValueMember = "AssignedCd"
        cboOutputLanguage.DisplayMember = "LongDc"
        cboOutputLanguage.MyList = _presenter.OutputLanguagesCodes.cCodeList
        cboOutputLanguage.MyActiveList = _presenter.ActiveOutputLanguagesCodes.cCodeList
    End Sub
    Public Sub LoadOrganizationTypes()
        cboOrganizationType.ValueMember = "AssignedCd"
        cboOrganizationType.DisplayMember = "LongDc"
        cboOrganizationType.MyList = _presenter.OrganizationCodeTypes.cCodeList
        cboOrganizationType.MyActiveList = _presenter.ActiveOrganizationCodeTypes.cCodeList
    End Sub
    Private Sub LoadReferredToWICCodes()
        cboReferredToWIC.ValueMember = "AssignedCd"
        cboReferredToWIC.DisplayMember = "LongDc"
        cboReferredToWIC.MyList = _presenter.ReferredToWICCodes.cCodeList
        cboReferredToWIC.MyActiveList = _presenter.ActiveReferredToWICCodes.cCodeList
    End Sub
    Public Sub ShowHidden(ByVal value As Boolean) Implements INewFamily.ShowHidden
        lblHiddenMember.Visible = value
    End Sub


    ''' <summary>
    ''' Returns Nothing when the binding source has no current item; any other item type makes
    ''' DirectCast throw.
    ''' </summary>
    Public ReadOnly Property CurrentBoundItemBenefit() As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cBenefitFamily
        Get
            Return DirectCast(bsBenefitFamily.Current, TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cBenefitFamily)
        End Get

    End Property
    ''' <summary>
    ''' Each time the current family changes, it gets the presenter's head-of-household label, and a
    ''' newly created family is validated at once so required-field cues show on an empty form.
    ''' </summary>
    Private Sub bsBenefitFamily_CurrentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles bsBenefitFamily.CurrentChanged
        If Not _presenter Is Nothing AndAlso Not CurrentBoundItemBenefit Is Nothing Then
            CurrentBoundItemBenefit.HeadOfHouseholdLabel = _presenter.HeadOfHouseholdLabel
            If CurrentBoundItemBenefit.isNew Then
                _presenter.ValidateAll()
            End If
        End If

    End Sub


    ''' <summary>
    ''' Only ItemChanged triggers validation; the panel reload fires only for the change that
    ''' follows an interpreter checkbox click, and the marker is cleared on every event so it never
    ''' carries over.
    ''' </summary>
    Private Sub bsBenefitFamily_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles bsBenefitFamily.ListChanged
        If Not _presenter Is Nothing AndAlso e.ListChangedType = System.ComponentModel.ListChangedType.ItemChanged Then
            _presenter.ValidateAll()
        End If
        If _lastControlName = chkInterpreter.Name Then
            LoadMembers()
        End If
        _lastControlName = Nothing

    End Sub


    ''' <summary>
    ''' Fills the small indicator labels of a participant panel. Every label is blanked first, so
    ''' only the flags that apply on this call keep text.
    ''' </summary>
    Private Sub PopulateMemberIndicators(ByVal control As FamilyParticipantPanel, ByVal participant As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cParticipant)

        control.lblFM.Text = ""
        control.lblFoster.Text = ""
        control.lblHighRisk.Text = ""
        control.lblSpecialNeeds.Text = ""
        control.lblInterpreter.Text = ""
        control.lblBreastPump.Text = ""
        control.lblBloodWork.Text = ""
        control.lblMC.Text = ""
        If participant.FMEligibleIn Then control.lblFM.Text = "FM" : control.ttParticipant.SetToolTip(control.lblFM, "Farmers' Market Eligible") : control.lblFM.BringToFront()
        If participant.FosterChildIn Then control.lblFoster.Text = "Foster" : control.ttParticipant.SetToolTip(control.lblFoster, "Foster Child") : control.lblFoster.BringToFront()
        If participant.IsHighRisk Then control.lblHighRisk.Text = "HR" : control.ttParticipant.SetToolTip(control.lblHighRisk, "High Risk")
        ' Interpreter-needed is never shown for a proxy or inactive proxy, even if the
        ' participant's flag is set.
        If participant.IsInterpreterNeeded AndAlso Not (participant.FamilyMember.IsProxy Or participant.FamilyMember.IsInactiveProxy) Then control.lblInterpreter.Text = "IN" : control.ttParticipant.SetToolTip(control.lblInterpreter, "Interpreter Needed")

        If Not String.IsNullOrEmpty(participant.FamilyMember.SpecialNeeds) Then control.lblSpecialNeeds.Text = "SN" : control.ttParticipant.SetToolTip(control.lblSpecialNeeds, "Special Needs")

        ' A due-back date today or later colours the BP flag black, an earlier one red. Example: a
        ' date two days before today compares Date.Date values, is less than today and turns red;
        ' a date equal to today stays black.
        Dim nextBPCheckDate As Date? = participant.EarliestOutstandingBreastPumpDueBackDate
        If nextBPCheckDate.HasValue Then control.lblBreastPump.Text = "BP"
        If nextBPCheckDate.HasValue AndAlso nextBPCheckDate.Value.Date >= Date.Now.Date Then
            control.lblBreastPump.ForeColor = Color.Black
        ElseIf nextBPCheckDate.HasValue AndAlso nextBPCheckDate.Value.Date < Date.Now.Date Then
            control.lblBreastPump.ForeColor = Color.Red
        End If
        If nextBPCheckDate.HasValue Then control.ttParticipant.SetToolTip(control.lblBreastPump, participant.EarliestOutstandingBreastPumpDueBackDate.Value.ToString("MM/dd/yyyy"))

        If participant.HasBloodWorkDue Then control.lblBloodWork.Text = "BW" : control.ttParticipant.SetToolTip(control.lblBloodWork, participant.BloodWorkDueDateRange)

        If participant.IsMiscarried Then control.lblMC.Text = "MC" : control.ttParticipant.SetToolTip(control.lblMC, "Miscarriage") : control.lblMC.BringToFront()

    End Sub

    ''' <summary>
    ''' Disposing a child control also removes it from pnlMembers.Controls, so Controls(0) moves to
    ''' the next panel and the loop ends when the collection is empty; each panel's resources are
    ''' freed, not just unlinked.
    ''' </summary>
    Public Sub ClearOutPanelControl() Implements INewFamily.ClearOutPanelControl

        Do While pnlMembers.Controls.Count > 0
            pnlMembers.Controls(0).Dispose()
        Loop
    End Sub

    ''' <summary>
    ''' Rebuilds every member panel from scratch. Each panel docks to the top of pnlMembers, so the
    ''' order of these calls fixes the order in which the groups are stacked.
    ''' </summary>
    Private Sub LoadMembers() Implements INewFamily.LoadMembers
        ClearOutPanelControl()
        pnlMembers.Controls.Clear()
        LoadInactiveProxies()
        LoadInactiveEndorsers()
        LoadProxies()
        LoadAdditionalEndorsers()
        LoadDeceasedParticipants()
        LoadNonActiveParticipants()
        LoadActiveParticipants()
        LoadEndorsers()

    End Sub

    ''' <summary>
    ''' Only active endorsers get a panel here; inactive ones come from LoadInactiveEndorsers and
    ''' additional ones from LoadAdditionalEndorsers.
    ''' </summary>
    Private Sub LoadEndorsers()
        If Not _presenter.Data Is Nothing Then
            For Each Memb As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember In _presenter.Data.cFamilyMemberList
                If Memb.IsEndorser AndAlso Memb.IsActive Then
                    LoadPanel(Memb, "endorser")
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Gathers the participants of every member who is not an endorser or proxy of any kind, sorts
    ''' them by AgeInDays and walks the sorted collection from its last item to its first
    ''' (Collection is 1-based), so the docking order follows that sort.
    ''' </summary>
    Private Sub LoadActiveParticipants()
        If Not _presenter.Data Is Nothing Then
            Dim temColl As New Collection
            Dim myComparer As New Comparer
            For Each Memb As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember In _presenter.Data.cFamilyMemberList
                For Each part As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cParticipant In Memb.cParticipantList
                    If Not Memb.IsEndorser AndAlso Not Memb.IsAdditionalEndorser AndAlso _
                    Not Memb.IsProxy AndAlso Not Memb.IsInactiveEndorser AndAlso _
                    Not Memb.IsInactiveProxy Then
                        temColl.Add(part)
                    End If
                Next
            Next
            temColl = myComparer.SortItemCollection(temColl, "AgeInDays", True)
            For i As Integer = temColl.Count To 1 Step -1
                Dim part As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cParticipant = temColl.Item(i)
                ' The hidden-category test reads as (hidden AndAlso show) OrElse not hidden,
                ' because AndAlso binds tighter than OrElse. A hidden member therefore appears
                ' only when _showOverAgeAndDeceased is True, and a member that is not hidden
                ' always appears.
                If part.IsActiveStatus AndAlso Not part.IsDeceased Then
                    If part.FamilyMember.IsHiddenCategory AndAlso _showOverAgeAndDeceased _
                    OrElse Not part.FamilyMember.IsHiddenCategory Then
                        LoadPanel(part.FamilyMember, "activeparticipant")
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same collection and ordering as LoadActiveParticipants, but it keeps participants who are
    ''' not active while excluding anyone deceased or no longer with the family, since those are
    ''' shown by LoadDeceasedParticipants.
    ''' </summary>
    Private Sub LoadNonActiveParticipants()
        If Not _presenter.Data Is Nothing Then
            Dim temColl As New Collection
            Dim myComparer As New Comparer
            For Each Memb As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember In _presenter.Data.cFamilyMemberList
                For Each part As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cParticipant In Memb.cParticipantList
                    If Not Memb.IsEndorser AndAlso Not Memb.IsAdditionalEndorser AndAlso _
                    Not Memb.IsProxy AndAlso Not Memb.IsInactiveEndorser AndAlso _
                    Not Memb.IsInactiveProxy Then
                        temColl.Add(part)
                    End If
                Next
            Next
            temColl = myComparer.SortItemCollection(temColl, "AgeInDays", True)
            For i As Integer = temColl.Count To 1 Step -1
                Dim part As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cParticipant = temColl.Item(i)
                If Not part.IsActiveStatus AndAlso Not part.IsDeceased AndAlso Not part.IsNoLongerWithFamily Then
                    If part.FamilyMember.IsHiddenCategory AndAlso _showOverAgeAndDeceased _
                    OrElse Not part.FamilyMember.IsHiddenCategory Then
                        LoadPanel(part.FamilyMember, "nonactiveparticipant")
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Covers deceased participants and those no longer with the family, without sorting. LoadPanel
    ''' is called once for each such participant, always with the member itself.
    ''' </summary>
    Private Sub LoadDeceasedParticipants()
        If Not _presenter.Data Is Nothing Then

            For Each Memb As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember In _presenter.Data.cFamilyMemberList
                If Not Memb.IsEndorser AndAlso Not Memb.IsAdditionalEndorser AndAlso _
                 Not Memb.IsProxy AndAlso Not Memb.IsInactiveEndorser AndAlso _
                  Not Memb.IsInactiveProxy Then
                    For Each part As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cParticipant In Memb.cParticipantList
                        If part.IsDeceased Or part.IsNoLongerWithFamily Then

                            If part.FamilyMember.IsHiddenCategory AndAlso _showOverAgeAndDeceased _
                            OrElse Not part.FamilyMember.IsHiddenCategory Then
                                LoadPanel(Memb, "deceased")
                            End If
                        End If
                    Next
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies the members into a ClientList so they can be sorted by last name in descending order
    ''' without reordering the presenter's own list; with top docking this sets the order of the
    ''' additional endorsers' panels.
    ''' </summary>
    Private Sub LoadAdditionalEndorsers()
        If Not _presenter.Data Is Nothing Then
            Dim l As New TALMEBEX.Infrastructure.Interface.BusinessEntities.ClientList(Of TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember)

            For Each Memb As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember In _presenter.Data.cFamilyMemberList
                l.Add(Memb)
            Next
            l.SortList("LastName", System.ComponentModel.ListSortDirection.Descending)

            For Each Memb As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember In l
                If Memb.IsAdditionalEndorser Then LoadPanel(Memb, "additionalendorser")
            Next
        End If
    End Sub


    ''' <summary>
    ''' Same copy-and-sort as LoadAdditionalEndorsers; proxies are not filtered by the
    ''' hidden-category setting.
    ''' </summary>
    Private Sub LoadProxies()
        If Not _presenter.Data Is Nothing Then
            Dim l As New TALMEBEX.Infrastructure.Interface.BusinessEntities.ClientList(Of TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember)

            For Each Memb As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember In _presenter.Data.cFamilyMemberList
                l.Add(Memb)
            Next
            l.SortList("LastName", System.ComponentModel.ListSortDirection.Descending)

            For Each Memb As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember In l
                If Memb.IsProxy Then LoadPanel(Memb, "proxies")
            Next
        End If
    End Sub

    ''' <summary>
    ''' Inactive endorsers are sorted like the proxies but are also subject to the hidden-category
    ''' filter.
    ''' </summary>
    Private Sub LoadInactiveEndorsers()
        If Not _presenter.Data Is Nothing Then
            Dim l As New TALMEBEX.Infrastructure.Interface.BusinessEntities.ClientList(Of TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember)

            For Each Memb As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember In _presenter.Data.cFamilyMemberList
                l.Add(Memb)
            Next
            l.SortList("LastName", System.ComponentModel.ListSortDirection.Descending)

            For Each Memb As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember In l
                If Memb.IsInactiveEndorser Then
                    If (Memb.IsHiddenCategory AndAlso _showOverAgeAndDeceased) _
                      OrElse Not Memb.IsHiddenCategory Then

                        LoadPanel(Memb, "inactiveendorser")
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Inactive proxies go through the same sort and hidden-category filter as inactive endorsers.
    ''' </summary>
    Private Sub LoadInactiveProxies()
        If Not _presenter.Data Is Nothing Then
            Dim l As New TALMEBEX.Infrastructure.Interface.BusinessEntities.ClientList(Of TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember)

            For Each Memb As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember In _presenter.Data.cFamilyMemberList
                l.Add(Memb)
            Next
            l.SortList("LastName", System.ComponentModel.ListSortDirection.Descending)

            For Each Memb As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember In l
                If Memb.IsInactiveProxy Then
                    If (Memb.IsHiddenCategory AndAlso _showOverAgeAndDeceased) _
                      OrElse Not Memb.IsHiddenCategory Then
                        LoadPanel(Memb, "inactiveproxy")
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Builds one docked panel for a member. memberType chooses the caption; the first participant,
    ''' if any, supplies the category, dates, status, goals and issuance. A member without
    ''' participants gets a short panel with only the name and the special-needs and interpreter
    ''' flags.
    ''' </summary>
    Private Sub LoadPanel(ByVal member As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember, ByVal memberType As String)

        Dim mp As New FamilyParticipantPanel(memberType, _presenter.FIIssuanceCodes)
        ' The FB issuance label carries a required marker only when the user may edit.
        extBase.SetRequired(mp.lblFBIssuance, Not _readOnlySecurity)

        mp.member = member

        mp.lblEndorserData.Text = member.FullNameFirstNameFirst


        If member.cParticipantList.Count <= 0 Then
            mp.lblCategory.Visible = False
            mp.lblDOB.Visible = False
            mp.lblWICStatus.Visible = False
            mp.lblCertEnd.Visible = False
            mp.lblFBIssuance.Visible = False
            mp.lblLastFB.Visible = False
            mp.cboFBIssuance.Visible = False
            If Not String.IsNullOrEmpty(member.SpecialNeeds) Then mp.lblSpecialNeeds.Text = "SN" : mp.ttParticipant.SetToolTip(mp.lblSpecialNeeds, "Special Needs")
            If Not member.IsProxy And Not member.IsInactiveProxy Then
                ' For a member without participants, the interpreter flag comes from the
                ' family-level NeedInterpreterIn rather than from a participant, and it is again
                ' left off for proxies.
                If _presenter.Data.NeedInterpreterIn Then mp.lblInterpreter.Text = "IN" : mp.ttParticipant.SetToolTip(mp.lblInterpreter, "Interpreter Needed")
            End If
            ' The height drops to 33 so the empty participant rows do not take space in the stack.
            mp.Size = New Size(mp.Size.Width, 33)
        Else
            ' Only the first participant of the member drives the header; any further participants
            ' of the same member are not shown on this panel.
            Dim part As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cParticipant = member.cParticipantList.Item(0)
            If Not part.IsDeceased And Not part.IsNoLongerWithFamily Then
                PopulateMemberIndicators(mp, part)
            Else
                mp.lblInterpreter.Text = String.Empty
                mp.lblSpecialNeeds.Text = String.Empty
            End If

            mp.lblLastFBData.Text = part.LastFoodBenefitsDateForParticipantHeader

            If Not part.CurrentParticipantType Is Nothing Then
                If _presenter.SOGIEnabled Then
                    ' With SOGI enabled, a participant type code "N" brings the category text in
                    ' front of the other-category label; the category is shown with the trimmed
                    ' SexCd in parentheses, for example Category "Child" and SexCd "F " become
                    ' "Child (F)".
                    If part.CurrentParticipantType.ParticipantTypeCD.IsEqual("N") Then
                        mp.lblCategoryData.BringToFront()
                        mp.lblCategoryOther.SendToBack()
                    End If
                    mp.lblCategoryData.Text = part.CurrentParticipantType.Category & " (" & part.SexCd.Trim() & ")"
                Else
                    ' Without SOGI, pregnant, breastfeeding and not-breastfeeding categories are
                    ' shown without the sex suffix; every other category gets Sex in parentheses.
                    If part.IsPregnant OrElse part.IsBreastfeeding OrElse part.IsNotBreastfeeding Then
                        mp.lblCategoryData.Text = part.CurrentParticipantType.Category
                    Else
                        mp.lblCategoryData.Text = part.CurrentParticipantType.Category & " (" & part.Sex & ")"
                    End If
                End If

            End If
            If part.BirthDtDate.HasValue Then mp.lblDOBData.Text = part.BirthDtDate.Value.ToString("MM/dd/yyyy") & " " & part.AgeInBraces
            If part.IsPregnant Then
                If part.ExpectedDeliveryDate.HasValue Then
                    mp.lblCategoryOther.Text = part.ExpectedDeliveryDate.Value.ToShortDateString()
                    mp.lblEDD.Visible = True
                    ' Weeks of gestation are shown only for a pregnant participant with an
                    ' expected delivery date and a positive weeks count.
                    If part.WeeksGestation > 0 Then
                        mp.lblGAA.Visible = True
                        mp.lblGAAData.Visible = True
                        mp.lblGAA.Text = "Wks Gest:"
                        mp.lblGAAData.Text = part.WeeksGestationString
                    End If
                End If
            End If

            ' Runs after the pregnancy block, so when both apply the GAAge text replaces the
            ' weeks-of-gestation text in lblGAAData, while the caption set above stays.
            If part.DisplayGAAInHeaders AndAlso Not String.IsNullOrEmpty(part.GAAge) Then
                mp.lblGAA.Visible = True
                mp.lblGAAData.Visible = True
                mp.lblGAAData.Text = part.GAAge
            End If

            mp.lblWICStatusData.Text = part.FormattedWICStatus
            ' For infants and children under 24 months, the breastfeeding description takes the
            ' slot that the expected delivery date uses for pregnant participants.
            If part.IsUnder24MonthsOld AndAlso (part.IsChild OrElse part.IsInfant) Then
                mp.lblCategoryOther.Text = part.BreastfeedingDescription
            End If

            If Not part.CurrentParticipantCarePlan Is Nothing AndAlso Not String.IsNullOrEmpty(part.CurrentParticipantCarePlan.ParticipantGoals) Then
                ' Line feeds are removed so the goals fit in the single-line label.
                mp.lblGoals.Text = part.CurrentParticipantCarePlan.ParticipantGoals.Replace(vbLf, "")
            End If

            If Not String.IsNullOrEmpty(part.CertificationEndDateForHeader) Then
                mp.lblCertEndData.Text = part.CertificationEndDateForHeader
            End If


            '** ---New FI Issuance ----------

            If Not String.IsNullOrEmpty(part.FIIssuanceCd) Then
                ' A deceased participant, or one no longer with the family, keeps a disabled combo
                ' and gets no selection; otherwise the stored code is selected and the combo is
                ' editable unless the user is read-only. With no code, the combo is left
                ' untouched.
                If part.IsDeceased Or part.IsNoLongerWithFamily Then
                    mp.cboFBIssuance.Enabled = False
                Else

                    mp.cboFBIssuance.SelectedValue = part.FIIssuanceCd
                    mp.cboFBIssuance.Enabled = Not _readOnlySecurity
                End If
            End If
        End If

        ' Longer captions such as "Inactive Proxy: " need more room: the caption label grows by 34
        ' pixels and the name label moves right and shrinks by 34. Example: a 100-pixel caption
        ' becomes 134, and a name label at X 110 with width 200 moves to X 144 with width 166, so
        ' its right edge stays at 310.
        Dim addExtraWidth As Boolean = False
        Select Case memberType.ToLower
            Case "proxies"
                mp.lblEndorser.Text = "Proxy: "

            Case "inactiveproxy"
                mp.lblEndorser.Text = "Inactive Proxy: "
                addExtraWidth = True
            Case "activeparticipant", "nonactiveparticipant", "deceased"
                mp.lblEndorser.Text = "Participant: "
            Case "endorser"
                mp.lblEndorser.Text = _presenter.EndorserLabel
            Case "additionalendorser"
                mp.lblEndorser.Text = "Additional " & _presenter.EndorserLabel
                addExtraWidth = True
            Case "inactiveendorser"
                mp.lblEndorser.Text = "Inactive " & _presenter.EndorserLabel
                addExtraWidth = True
        End Select
        If addExtraWidth Then
            mp.lblEndorser.Size = New System.Drawing.Size(mp.lblEndorser.Size.Width + 34, mp.lblEndorser.Size.Height)
            mp.lblEndorserData.Location = New Point(mp.lblEndorserData.Location.X + 34, mp.lblEndorserData.Location.Y)
            mp.lblEndorserData.Size = New Size(mp.lblEndorserData.Size.Width - 34, mp.lblEndorserData.Size.Height)
        End If

        mp.Dock = DockStyle.Top

        pnlMembers.Controls.Add(mp)

    End Sub
    ''' <summary>
    ''' User clicks only (not binding) update the spoken-language required marker and copy the new
    ''' interpreter flag to every participant. The panel indicators are rebuilt later, when
    ''' bsBenefitFamily reports the next list change and finds this control's name.
    ''' </summary>
    Private Sub chkInterpreter_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkInterpreter.CheckedChanged
        If Not _binding Then
            If chkInterpreter.Checked = False Then
                extBase.SetRequired(lblSpokenLanguage, False)
            Else
                extBase.SetRequired(lblSpokenLanguage, True)
            End If
            For Each part As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cParticipant In _presenter.Data.AllParticipants
                part.IsInterpreterNeeded = chkInterpreter.Checked
            Next
            _lastControlName = chkInterpreter.Name
        End If
    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted fires only for user selections, so only those reach
    ''' FillOrganization with changed = True and can store the chosen organization.
    ''' </summary>
    Private Sub cboOrganizationType_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOrganizationType.SelectionChangeCommitted
        FillOrganization(True)
    End Sub
    ''' <summary>
    ''' Rebuilds the organization combo for the chosen type. The active list keeps only
    ''' organizations of that type with status "A" and a WIC use of "BOTH" or "OUTR", while the full
    ''' list is the presenter's AllOrgList, and the stored RefOrg_ID is updated only outside loading
    ''' and binding.
    ''' </summary>
    Private Sub FillOrganization(ByVal changed As Boolean)

        ' Index 0 counts as no type selected, so the organization combo stays locked until a real
        ' type is chosen.
        cboOrganization.ReadOnly = cboOrganizationType.SelectedIndex <= 0 OrElse _readOnlySecurity

        'in this instance OrgList would hold all organizations but only outreach organizations should be loaded into the cboOrgs
        If cboOrganizationType.SelectedIndex > -1 Then
            cboOrganization.DataSource = Nothing
            Dim SearchParams As New Hashtable
            Dim ActiveList As New TALMEBEX.Infrastructure.Interface.BusinessEntities.ClientList(Of TALMEBEX.OrganizationController.Interface.BusinessEntities.cOrganizationReadOnly)
            SearchParams.Add("OrganizationTypeCd", cboOrganizationType.SelectedValue)
            SearchParams.Add("Status", "A")

            ' FindIntheList fills the presenter's FilteredOrgList from the search parameters, and
            ' that list is read right after, so the two calls must stay in this order.
            _presenter.OrgList.FindIntheList(SearchParams, _presenter.FilteredOrgList)


            For Each org As TALMEBEX.OrganizationController.Interface.BusinessEntities.cOrganizationReadOnly In _presenter.FilteredOrgList
                If org.WICUseCd.Equals("BOTH") OrElse org.WICUseCd.Equals("OUTR") Then
                    ActiveList.Add(org)
                End If
            Next
            cboOrganization.ValueMember = "ID"
            cboOrganization.DisplayMember = "Name"

            cboOrganization.MyList = _presenter.AllOrgList
            cboOrganization.MyActiveList = ActiveList

            If _loading = False AndAlso _binding = False AndAlso Not _presenter.BenefitFamily Is Nothing Then
                If cboOrganization.SelectedItem Is Nothing Then
                    ' An empty selection always clears the stored organization; a selection is
                    ' saved only when the type change came from the user.
                    _presenter.BenefitFamily.RefOrg_ID = Nothing
                ElseIf changed Then
                    _presenter.BenefitFamily.RefOrg_ID = DirectCast(cboOrganization.SelectedItem, TALMEBEX.OrganizationController.Interface.BusinessEntities.cOrganizationReadOnly).ID
                End If


            End If

            ' Rereads the bound value into the combo after its lists were replaced, so the
            ' family's stored organization is selected again; this needs the combo to have at
            ' least one data binding.
            cboOrganization.DataBindings(0).ReadValue()
        End If
    End Sub

    ''' <summary>
    ''' Gives every participant without an issuance code the presenter's default, validating after
    ''' each change, and rebuilds the panels once at the end only if at least one code was filled
    ''' in.
    ''' </summary>
    Private Sub CboFBValueChanged()
        Dim forceBind As Boolean
        Dim defaultIssuance As String = _presenter.DefaultFBIssuance
        For Each part As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cParticipant In _presenter.BenefitFamily.AllParticipants
            If part.FIIssuanceCd Is Nothing OrElse String.IsNullOrEmpty(part.FIIssuanceCd) Then
                part.FIIssuanceCd = defaultIssuance
                forceBind = True
                _presenter.ValidateAll()
            End If
        Next

        If forceBind Then LoadMembers()
    End Sub

    ''' <summary>
    ''' The organization type becomes required when the referral code trimmed equals "OUTR" and the
    ''' other description when it equals "OTHR", both ignoring case; for example " outr " trims to
    ''' "outr" and makes the type required, while an empty or blank code makes neither required.
    ''' </summary>
    Private Sub ChangeReferralDpenedentsCue()
        If Not _presenter.Data Is Nothing Then
            Dim mBenefitFamily As TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cBenefitFamily = _presenter.Data

            extBase.SetRequired(lblOrganizationType, (Not String.IsNullOrWhiteSpace(mBenefitFamily.ReferredToWICCd) AndAlso String.Equals(mBenefitFamily.ReferredToWICCd.Trim, "OUTR", StringComparison.CurrentCultureIgnoreCase)))
            extBase.SetRequired(lblOtherDesc, (Not String.IsNullOrWhiteSpace(mBenefitFamily.ReferredToWICCd) AndAlso String.Equals(mBenefitFamily.ReferredToWICCd.Trim, "OTHR", StringComparison.CurrentCultureIgnoreCase)))

        End If

    End Sub
    ''' <summary>
    ''' Shared by MakeReadOnly: the organization lock follows the same rule as FillOrganization, and
    ''' the referral field is marked required only for users who may edit.
    ''' </summary>
    Private Sub MakeReadonlyOrganization()
        cboOrganization.ReadOnly = cboOrganizationType.SelectedIndex <= 0 OrElse _readOnlySecurity
        extBase.SetRequired(lblReferredToWIC, Not _readOnlySecurity)
    End Sub

    ''' <summary>
    ''' Ignored during loading. A user whose investigator security level is below Full cannot pick
    ''' "STAT": a message is shown and the combo goes back to the family's stored code before
    ''' anything is saved; any other pick is written to the family at once.
    ''' </summary>
    Private Sub cboInvestigator_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboInvestigator.SelectedIndexChanged
        If Not (_presenter.BenefitFamily Is Nothing) AndAlso Not _loading Then
            Dim mSec As Level = _presenter.InvestigatorDropdownSecurityLevel
            If cboInvestigator.SelectedValue = "STAT" AndAlso mSec <> Level.Full Then
                MessageBox.Show("You do not have the security permissions to select State.")
                cboInvestigator.SelectedValue = _presenter.BenefitFamily.InvestigatorCd
                Return
            End If

            _presenter.BenefitFamily.InvestigatorCd = cboInvestigator.SelectedValue
        End If
    End Sub

    ''' <summary>
    ''' Clearing _loading here, not in OnLoad, keeps the handlers guarded through all the binding
    ''' done before the form first appears.
    ''' </summary>
    Private Sub NewFamily_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        _loading = False
    End Sub
    ''' <summary>
    ''' Read-only users get the base lock applied directly (without this class's MakeReadOnly
    ''' extras), have every required marker removed and the new-member link hidden, and _viewLevel
    ''' becomes -1 instead of 0. Editable users go through the full MakeReadOnly(False).
    ''' </summary>
    Private Sub ApplyUserSecurity()

        _viewLevel = 0
        If _readOnlySecurity Then
            extBase.SetRequired(lblMothersEducationLevel, Not _readOnlySecurity)
            extBase.SetRequired(lblOutputLanguage, Not _readOnlySecurity)
            extBase.SetRequired(lblSpokenLanguage, Not _readOnlySecurity)
            MyBase.MakeReadOnly(_readOnlySecurity)
            lblFamilyID.Enabled = Not _readOnlySecurity
            lblFamilyID.Visible = _presenter.UseSystemPreparedness
            lblNewMember.Visible = False

            _viewLevel = -1
        Else
            lblFamilyID.Visible = _presenter.UseSystemPreparedness
            MakeReadOnly(False)

        End If


    End Sub
    ''' <summary>
    ''' Returns True when the user only has read-only rights.
    ''' </summary>
    Public Function ViewLevelPermission() As Boolean
        Return _readOnlySecurity
    End Function

    ''' <summary>
    ''' Runs only when the presenter's new-member popup reports success; panels and the family
    ''' header are refreshed, the screen is unlocked once the family has members, missing issuance
    ''' codes get the default, and validation and the counselor lock are rerun.
    ''' </summary>
    Private Sub lblNewMember_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblNewMember.LinkClicked
        If _presenter.NewMemberPopup() Then
            If bsBenefitFamily.List.Count > 0 Then
                LoadMembers()
                _presenter.UpdateFamilyHeader()

            End If
            If _presenter.Data.cFamilyMemberList.Count > 0 Then
                MakeReadOnly(False)
                If String.IsNullOrEmpty(_presenter.DefaultFBIssuance) = False Then
                    CboFBValueChanged()
                End If
            Else
                lblNewMember.Enabled = True
            End If
            _presenter.ValidateAll()
            SetBFPCEnabled()
        End If

    End Sub

    ''' <summary>
    ''' Binding is suspended while the family-choice popup may replace the presenter's data, then
    ''' the binding source is pointed at the current data, reset, resumed and its currency manager
    ''' refreshed so every control shows the chosen family.
    ''' </summary>
    Private Sub llbFamilyID_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblFamilyID.LinkClicked
        bsBenefitFamily.SuspendBinding()
        _presenter.ChooseFamilyPopup()
        bsBenefitFamily.DataSource = _presenter.Data
        bsBenefitFamily.ResetBindings(False)
        bsBenefitFamily.ResumeBinding()
        bsBenefitFamily.CurrencyManager.Refresh()
        _presenter.UpdateFamilyHeader()
    End Sub

    Public Sub UpdateFoodFamilyAlerts()
        _presenter.UpdateFamilyAlerts(Enumerations.FamilyAlertUpdateData.FoodBenefitDenied)

    End Sub

    Public Sub ValidateFbIssuance()
        _presenter.ValidateAll()
    End Sub

    ''' <summary>
    ''' A negative index means no output language is selected, so the print-out menu is only added
    ''' once a language is chosen.
    ''' </summary>
    Private Sub cboOutputLanguage_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboOutputLanguage.SelectedIndexChanged
        If cboOutputLanguage.SelectedIndex >= 0 Then
            _presenter.AddPrintOutMenu()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The required-field cues are updated for every change, including during loading; the stored
    ''' organization data is only touched after loading and binding have finished and a family is
    ''' present.
    ''' </summary>
    Private Sub onReferredToWICChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboReferredToWIC.SelectedIndexChanged
        ChangeReferralDpenedentsCue()
        If _loading = False AndAlso _binding = False AndAlso Not _presenter.BenefitFamily Is Nothing Then
            Dim mReferredToWIC As Object = cboReferredToWIC.SelectedValue

            ' These two codes clear any stored organization and organization type.
            If mReferredToWIC = "NONE" OrElse mReferredToWIC = "FAMF" Then
                _presenter.BenefitFamily.RefOrg_ID = Nothing
                _presenter.BenefitFamily.OrganizationTypeCd = Nothing

            End If
        End If
    End Sub

End Class
