<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewFamily
    Inherits Infrastructure.Layout.BaseClass_Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Friend WithEvents extBase As New Infrastructure.Control.WICExtender
    Friend WithEvents ComboBox2 As Infrastructure.Control.WICComboBox
    Friend WithEvents ComboBox1 As Infrastructure.Control.WICComboBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.CFamilyClinicListBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsBenefitFamily = New System.Windows.Forms.BindingSource(Me.components)
        Me.CFamilyCarePlanListBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsCarePLan = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsClinics = New System.Windows.Forms.BindingSource(Me.components)
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.pnlMembers = New System.Windows.Forms.Panel
        Me.pnlLeft = New System.Windows.Forms.Panel
        Me.splMember = New System.Windows.Forms.Splitter
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.lblOtherDesc = New System.Windows.Forms.Label
        Me.lblOrganization = New System.Windows.Forms.Label
        Me.cboReferredToWIC = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.txtReferOther = New System.Windows.Forms.TextBox
        Me.lblReferredToWIC = New System.Windows.Forms.Label
        Me.lblOrganizationType = New System.Windows.Forms.Label
        Me.grpFamilyData = New System.Windows.Forms.GroupBox
        Me.lblStatusData = New System.Windows.Forms.Label
        Me.bsEconomicUnit = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblStatus = New System.Windows.Forms.Label
        Me.lblPanData = New System.Windows.Forms.Label
        Me.lblPan = New System.Windows.Forms.Label
        Me.lblEconomicUnitNoData = New System.Windows.Forms.Label
        Me.lblEconomicUnitNo = New System.Windows.Forms.Label
        Me.cboEconomicUnit = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.lblEconomicUnit = New System.Windows.Forms.Label
        Me.lblFamilyGoal = New System.Windows.Forms.Label
        Me.lblHiddenMember = New System.Windows.Forms.Label
        Me.lblFamilyID = New System.Windows.Forms.LinkLabel
        Me.lblNewMember = New System.Windows.Forms.LinkLabel
        Me.lblIssuanceDayData = New System.Windows.Forms.Label
        Me.lblIssuanceDay = New System.Windows.Forms.Label
        Me.lblFamilyGoals = New System.Windows.Forms.Label
        Me.cboEducator = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.chkInterpreter = New System.Windows.Forms.CheckBox
        Me.cboSpokenLanguage = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.cboPeerCounselor = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.lblPeerCounselor = New System.Windows.Forms.Label
        Me.lblInvestigator = New System.Windows.Forms.Label
        Me.cboEducationLevel = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.lblMothersEducationLevel = New System.Windows.Forms.Label
        Me.cboInvestigator = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.cboOutputLanguage = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.lblOutputLanguage = New System.Windows.Forms.Label
        Me.lblEducator = New System.Windows.Forms.Label
        Me.lblSpokenLanguage = New System.Windows.Forms.Label
        Me.lblInterpreter = New System.Windows.Forms.Label
        Me.cboOrganizationType = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.cboOrganization = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.hpHelp = New System.Windows.Forms.HelpProvider
        CType(Me.CFamilyClinicListBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsBenefitFamily, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CFamilyCarePlanListBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsCarePLan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsClinics, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.grpFamilyData.SuspendLayout()
        CType(Me.bsEconomicUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblmodifiedDate
        '
        Me.lblmodifiedDate.UseMnemonic = False
        '
        'lblModifiedUser
        '
        Me.lblModifiedUser.UseMnemonic = False
        '
        'CFamilyClinicListBindingSource
        '
        Me.CFamilyClinicListBindingSource.DataMember = "cFamilyClinicList"
        Me.CFamilyClinicListBindingSource.DataSource = Me.bsBenefitFamily
        '
        'bsBenefitFamily
        '
        Me.bsBenefitFamily.DataSource = GetType(TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities.cBenefitFamily)
        '
        'CFamilyCarePlanListBindingSource
        '
        Me.CFamilyCarePlanListBindingSource.DataMember = "cFamilyCarePlanList"
        Me.CFamilyCarePlanListBindingSource.DataSource = Me.bsBenefitFamily
        '
        'bsCarePLan
        '
        Me.bsCarePLan.DataSource = Me.CFamilyCarePlanListBindingSource
        '
        'bsClinics
        '
        Me.bsClinics.AllowNew = True
        Me.bsClinics.DataSource = Me.CFamilyClinicListBindingSource
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.pnlTop)
        Me.pnlMain.Controls.Add(Me.splMember)
        Me.pnlMain.Controls.Add(Me.pnlBottom)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 25)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(800, 475)
        Me.pnlMain.TabIndex = 409
        '
        'pnlTop
        '
        Me.pnlTop.AutoScroll = True
        Me.pnlTop.Controls.Add(Me.pnlMembers)
        Me.pnlTop.Controls.Add(Me.pnlLeft)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(800, 283)
        Me.pnlTop.TabIndex = 409
        '
        'pnlMembers
        '
        Me.pnlMembers.AutoScroll = True
        Me.pnlMembers.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMembers.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlMembers.Location = New System.Drawing.Point(16, 0)
        Me.pnlMembers.Name = "pnlMembers"
        Me.pnlMembers.Size = New System.Drawing.Size(772, 283)
        Me.pnlMembers.TabIndex = 13
        '
        'pnlLeft
        '
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(16, 283)
        Me.pnlLeft.TabIndex = 9
        '
        'splMember
        '
        Me.splMember.BackColor = System.Drawing.Color.LightGray
        Me.splMember.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.splMember.Location = New System.Drawing.Point(0, 283)
        Me.splMember.Name = "splMember"
        Me.splMember.Size = New System.Drawing.Size(800, 10)
        Me.splMember.TabIndex = 408
        Me.splMember.TabStop = False
        '
        'pnlBottom
        '
        Me.pnlBottom.AutoScroll = True
        Me.pnlBottom.Controls.Add(Me.lblOtherDesc)
        Me.pnlBottom.Controls.Add(Me.lblOrganization)
        Me.pnlBottom.Controls.Add(Me.cboReferredToWIC)
        Me.pnlBottom.Controls.Add(Me.txtReferOther)
        Me.pnlBottom.Controls.Add(Me.lblReferredToWIC)
        Me.pnlBottom.Controls.Add(Me.lblOrganizationType)
        Me.pnlBottom.Controls.Add(Me.grpFamilyData)
        Me.pnlBottom.Controls.Add(Me.cboOrganizationType)
        Me.pnlBottom.Controls.Add(Me.cboOrganization)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 293)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(800, 182)
        Me.pnlBottom.TabIndex = 406
        '
        'lblOtherDesc
        '
        Me.lblOtherDesc.DataBindings.Add(New System.Windows.Forms.Binding("Visible", Me.bsBenefitFamily, "IsReferralOther", True))
        Me.lblOtherDesc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOtherDesc.Location = New System.Drawing.Point(275, 157)
        Me.lblOtherDesc.Name = "lblOtherDesc"
        Me.lblOtherDesc.Size = New System.Drawing.Size(70, 13)
        Me.lblOtherDesc.TabIndex = 32
        Me.lblOtherDesc.Text = "Description"
        Me.lblOtherDesc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblOtherDesc.UseMnemonic = False
        '
        'lblOrganization
        '
        Me.lblOrganization.AutoSize = True
        Me.lblOrganization.DataBindings.Add(New System.Windows.Forms.Binding("Visible", Me.bsBenefitFamily, "IsOutreachOrganization", True))
        Me.lblOrganization.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOrganization.Location = New System.Drawing.Point(541, 156)
        Me.lblOrganization.Name = "lblOrganization"
        Me.lblOrganization.Size = New System.Drawing.Size(34, 13)
        Me.lblOrganization.TabIndex = 5
        Me.lblOrganization.Text = "Name"
        Me.lblOrganization.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblOrganization.UseMnemonic = False
        '
        'cboReferredToWIC
        '
        Me.cboReferredToWIC.AllowNull = False
        Me.cboReferredToWIC.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.bsBenefitFamily, "ReferredToWICCd", True))
        Me.cboReferredToWIC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReferredToWIC.FormattingEnabled = True
        Me.cboReferredToWIC.Location = New System.Drawing.Point(127, 153)
        Me.cboReferredToWIC.MyActiveList = Nothing
        Me.cboReferredToWIC.MyList = Nothing
        Me.cboReferredToWIC.Name = "cboReferredToWIC"
        Me.cboReferredToWIC.ReadOnly = False
        Me.cboReferredToWIC.Size = New System.Drawing.Size(142, 21)
        Me.cboReferredToWIC.TabIndex = 10
        Me.cboReferredToWIC.Type = TALMEBEX.Infrastructure.Control.AcceptedType.Codes
        '
        'txtReferOther
        '
        Me.txtReferOther.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsBenefitFamily, "ReferralOther", True))
        Me.txtReferOther.DataBindings.Add(New System.Windows.Forms.Binding("Visible", Me.bsBenefitFamily, "IsReferralOther", True))
        Me.txtReferOther.DataBindings.Add(New System.Windows.Forms.Binding("TabStop", Me.bsBenefitFamily, "IsReferralOther", True))
        Me.txtReferOther.Location = New System.Drawing.Point(350, 154)
        Me.txtReferOther.MaxLength = 65
        Me.txtReferOther.Name = "txtReferOther"
        Me.txtReferOther.Size = New System.Drawing.Size(399, 20)
        Me.txtReferOther.TabIndex = 11
        '
        'lblReferredToWIC
        '
        Me.lblReferredToWIC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReferredToWIC.Location = New System.Drawing.Point(6, 156)
        Me.lblReferredToWIC.Name = "lblReferredToWIC"
        Me.lblReferredToWIC.Size = New System.Drawing.Size(119, 13)
        Me.lblReferredToWIC.TabIndex = 4
        Me.lblReferredToWIC.Text = "Referred To WIC By"
        Me.lblReferredToWIC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblReferredToWIC.UseMnemonic = False
        '
        'lblOrganizationType
        '
        Me.lblOrganizationType.DataBindings.Add(New System.Windows.Forms.Binding("Visible", Me.bsBenefitFamily, "IsOutreachOrganization", True))
        Me.lblOrganizationType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOrganizationType.Location = New System.Drawing.Point(272, 156)
        Me.lblOrganizationType.Name = "lblOrganizationType"
        Me.lblOrganizationType.Size = New System.Drawing.Size(46, 13)
        Me.lblOrganizationType.TabIndex = 3
        Me.lblOrganizationType.Text = "Type"
        Me.lblOrganizationType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblOrganizationType.UseMnemonic = False
        '
        'grpFamilyData
        '
        Me.grpFamilyData.Controls.Add(Me.lblStatusData)
        Me.grpFamilyData.Controls.Add(Me.lblStatus)
        Me.grpFamilyData.Controls.Add(Me.lblPanData)
        Me.grpFamilyData.Controls.Add(Me.lblPan)
        Me.grpFamilyData.Controls.Add(Me.lblEconomicUnitNoData)
        Me.grpFamilyData.Controls.Add(Me.lblEconomicUnitNo)
        Me.grpFamilyData.Controls.Add(Me.cboEconomicUnit)
        Me.grpFamilyData.Controls.Add(Me.lblEconomicUnit)
        Me.grpFamilyData.Controls.Add(Me.lblFamilyGoal)
        Me.grpFamilyData.Controls.Add(Me.lblHiddenMember)
        Me.grpFamilyData.Controls.Add(Me.lblFamilyID)
        Me.grpFamilyData.Controls.Add(Me.lblNewMember)
        Me.grpFamilyData.Controls.Add(Me.lblIssuanceDayData)
        Me.grpFamilyData.Controls.Add(Me.lblIssuanceDay)
        Me.grpFamilyData.Controls.Add(Me.lblFamilyGoals)
        Me.grpFamilyData.Controls.Add(Me.cboEducator)
        Me.grpFamilyData.Controls.Add(Me.chkInterpreter)
        Me.grpFamilyData.Controls.Add(Me.cboSpokenLanguage)
        Me.grpFamilyData.Controls.Add(Me.cboPeerCounselor)
        Me.grpFamilyData.Controls.Add(Me.lblPeerCounselor)
        Me.grpFamilyData.Controls.Add(Me.lblInvestigator)
        Me.grpFamilyData.Controls.Add(Me.cboEducationLevel)
        Me.grpFamilyData.Controls.Add(Me.lblMothersEducationLevel)
        Me.grpFamilyData.Controls.Add(Me.cboInvestigator)
        Me.grpFamilyData.Controls.Add(Me.cboOutputLanguage)
        Me.grpFamilyData.Controls.Add(Me.lblOutputLanguage)
        Me.grpFamilyData.Controls.Add(Me.lblEducator)
        Me.grpFamilyData.Controls.Add(Me.lblSpokenLanguage)
        Me.grpFamilyData.Controls.Add(Me.lblInterpreter)
        Me.grpFamilyData.Location = New System.Drawing.Point(15, 5)
        Me.grpFamilyData.Name = "grpFamilyData"
        Me.grpFamilyData.Size = New System.Drawing.Size(773, 143)
        Me.grpFamilyData.TabIndex = 1
        Me.grpFamilyData.TabStop = False
        Me.grpFamilyData.Text = "Family Data"
        '
        'lblStatusData
        '
        Me.lblStatusData.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsEconomicUnit, "PANStatus", True))
        Me.lblStatusData.Location = New System.Drawing.Point(722, 118)
        Me.lblStatusData.Name = "lblStatusData"
        Me.lblStatusData.Size = New System.Drawing.Size(42, 13)
        Me.lblStatusData.TabIndex = 31
        Me.lblStatusData.UseMnemonic = False
        Me.lblStatusData.Visible = False
        '
        'bsEconomicUnit
        '
        Me.bsEconomicUnit.DataMember = "ActiveIncomeFamilyList"
        Me.bsEconomicUnit.DataSource = Me.bsBenefitFamily
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(680, 118)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(42, 13)
        Me.lblStatus.TabIndex = 30
        Me.lblStatus.Text = "Status:"
        Me.lblStatus.UseMnemonic = False
        Me.lblStatus.Visible = False
        '
        'lblPanData
        '
        Me.lblPanData.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsEconomicUnit, "CardNumber", True))
        Me.lblPanData.Location = New System.Drawing.Point(544, 118)
        Me.lblPanData.Name = "lblPanData"
        Me.lblPanData.Size = New System.Drawing.Size(112, 13)
        Me.lblPanData.TabIndex = 29
        Me.lblPanData.UseMnemonic = False
        Me.lblPanData.Visible = False
        '
        'lblPan
        '
        Me.lblPan.AutoSize = True
        Me.lblPan.Location = New System.Drawing.Point(474, 118)
        Me.lblPan.Name = "lblPan"
        Me.lblPan.Size = New System.Drawing.Size(71, 13)
        Me.lblPan.TabIndex = 28
        Me.lblPan.Text = "Current PAN:"
        Me.lblPan.UseMnemonic = False
        Me.lblPan.Visible = False
        '
        'lblEconomicUnitNoData
        '
        Me.lblEconomicUnitNoData.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.bsEconomicUnit, "EconomicUnitNr", True))
        Me.lblEconomicUnitNoData.Location = New System.Drawing.Point(389, 118)
        Me.lblEconomicUnitNoData.Name = "lblEconomicUnitNoData"
        Me.lblEconomicUnitNoData.Size = New System.Drawing.Size(70, 13)
        Me.lblEconomicUnitNoData.TabIndex = 27
        Me.lblEconomicUnitNoData.UseMnemonic = False
        Me.lblEconomicUnitNoData.Visible = False
        '
        'lblEconomicUnitNo
        '
        Me.lblEconomicUnitNo.AutoSize = True
        Me.lblEconomicUnitNo.Location = New System.Drawing.Point(342, 118)
        Me.lblEconomicUnitNo.Name = "lblEconomicUnitNo"
        Me.lblEconomicUnitNo.Size = New System.Drawing.Size(44, 13)
        Me.lblEconomicUnitNo.TabIndex = 26
        Me.lblEconomicUnitNo.Text = "EU Nbr:"
        Me.lblEconomicUnitNo.UseMnemonic = False
        Me.lblEconomicUnitNo.Visible = False
        '
        'cboEconomicUnit
        '
        Me.cboEconomicUnit.AllowNull = False
        Me.cboEconomicUnit.DisplayMember = "ID"
        Me.cboEconomicUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEconomicUnit.FormattingEnabled = True
        Me.cboEconomicUnit.Location = New System.Drawing.Point(81, 114)
        Me.cboEconomicUnit.MyActiveList = Nothing
        Me.cboEconomicUnit.MyList = Nothing
        Me.cboEconomicUnit.Name = "cboEconomicUnit"
        Me.cboEconomicUnit.ReadOnly = False
        Me.cboEconomicUnit.Size = New System.Drawing.Size(249, 21)
        Me.cboEconomicUnit.TabIndex = 9
        Me.cboEconomicUnit.Type = TALMEBEX.Infrastructure.Control.AcceptedType.Codes
        Me.cboEconomicUnit.ValueMember = "ID"
        Me.cboEconomicUnit.Visible = False
        '
        'lblEconomicUnit
        '
        Me.lblEconomicUnit.AutoSize = True
        Me.lblEconomicUnit.Location = New System.Drawing.Point(4, 118)
        Me.lblEconomicUnit.Name = "lblEconomicUnit"
        Me.lblEconomicUnit.Size = New System.Drawing.Size(73, 13)
        Me.lblEconomicUnit.TabIndex = 24
        Me.lblEconomicUnit.Text = "Economic Unit"
        Me.lblEconomicUnit.UseMnemonic = False
        Me.lblEconomicUnit.Visible = False
        '
        'lblFamilyGoal
        '
        Me.lblFamilyGoal.AutoSize = True
        Me.lblFamilyGoal.Location = New System.Drawing.Point(34, 94)
        Me.lblFamilyGoal.Name = "lblFamilyGoal"
        Me.lblFamilyGoal.Size = New System.Drawing.Size(70, 13)
        Me.lblFamilyGoal.TabIndex = 23
        Me.lblFamilyGoal.Text = "Family Goals:"
        Me.lblFamilyGoal.UseMnemonic = False
        '
        'lblHiddenMember
        '
        Me.lblHiddenMember.AutoSize = True
        Me.lblHiddenMember.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHiddenMember.ForeColor = System.Drawing.Color.Red
        Me.lblHiddenMember.Location = New System.Drawing.Point(118, 19)
        Me.lblHiddenMember.Name = "lblHiddenMember"
        Me.lblHiddenMember.Size = New System.Drawing.Size(101, 13)
        Me.lblHiddenMember.TabIndex = 16
        Me.lblHiddenMember.Text = "Hidden Members"
        Me.lblHiddenMember.UseMnemonic = False
        Me.lblHiddenMember.Visible = False
        '
        'lblFamilyID
        '
        Me.lblFamilyID.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblFamilyID.Location = New System.Drawing.Point(218, 17)
        Me.lblFamilyID.Name = "lblFamilyID"
        Me.lblFamilyID.Size = New System.Drawing.Size(56, 16)
        Me.lblFamilyID.TabIndex = 1
        Me.lblFamilyID.TabStop = True
        Me.lblFamilyID.Text = "Family ID"
        Me.lblFamilyID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblFamilyID.UseMnemonic = False
        '
        'lblNewMember
        '
        Me.lblNewMember.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblNewMember.Location = New System.Drawing.Point(9, 17)
        Me.lblNewMember.Name = "lblNewMember"
        Me.lblNewMember.Size = New System.Drawing.Size(108, 16)
        Me.lblNewMember.TabIndex = 0
        Me.lblNewMember.TabStop = True
        Me.lblNewMember.Text = "New Member/ Proxy"
        Me.lblNewMember.UseMnemonic = False
        '
        'lblIssuanceDayData
        '
        Me.lblIssuanceDayData.Location = New System.Drawing.Point(432, 19)
        Me.lblIssuanceDayData.Name = "lblIssuanceDayData"
        Me.lblIssuanceDayData.Size = New System.Drawing.Size(55, 13)
        Me.lblIssuanceDayData.TabIndex = 12
        Me.lblIssuanceDayData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblIssuanceDayData.UseMnemonic = False
        '
        'lblIssuanceDay
        '
        Me.lblIssuanceDay.AutoSize = True
        Me.lblIssuanceDay.Location = New System.Drawing.Point(314, 19)
        Me.lblIssuanceDay.Name = "lblIssuanceDay"
        Me.lblIssuanceDay.Size = New System.Drawing.Size(113, 13)
        Me.lblIssuanceDay.TabIndex = 11
        Me.lblIssuanceDay.Text = "First Day of Issuance:"
        Me.lblIssuanceDay.UseMnemonic = False
        '
        'lblFamilyGoals
        '
        Me.lblFamilyGoals.AutoEllipsis = True
        Me.lblFamilyGoals.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.CFamilyCarePlanListBindingSource, "FamilyGoals", True))
        Me.lblFamilyGoals.Location = New System.Drawing.Point(112, 93)
        Me.lblFamilyGoals.Name = "lblFamilyGoals"
        Me.lblFamilyGoals.Size = New System.Drawing.Size(579, 14)
        Me.lblFamilyGoals.TabIndex = 0
        Me.lblFamilyGoals.UseMnemonic = False
        '
        'cboEducator
        '
        Me.cboEducator.AllowNull = False
        Me.cboEducator.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.bsBenefitFamily, "Educator_ID", True))
        Me.cboEducator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEducator.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cboEducator.Location = New System.Drawing.Point(637, 67)
        Me.cboEducator.MyActiveList = Nothing
        Me.cboEducator.MyList = Nothing
        Me.cboEducator.Name = "cboEducator"
        Me.cboEducator.ReadOnly = False
        Me.cboEducator.Size = New System.Drawing.Size(128, 21)
        Me.cboEducator.TabIndex = 8
        Me.cboEducator.Type = TALMEBEX.Infrastructure.Control.AcceptedType.Codes
        '
        'chkInterpreter
        '
        Me.chkInterpreter.AutoSize = True
        Me.chkInterpreter.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.bsBenefitFamily, "NeedInterpreterIn", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkInterpreter.Location = New System.Drawing.Point(110, 70)
        Me.chkInterpreter.Name = "chkInterpreter"
        Me.chkInterpreter.Size = New System.Drawing.Size(15, 14)
        Me.chkInterpreter.TabIndex = 6
        Me.chkInterpreter.UseVisualStyleBackColor = True
        '
        'cboSpokenLanguage
        '
        Me.cboSpokenLanguage.AllowNull = False
        Me.cboSpokenLanguage.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.bsBenefitFamily, "SpokenLanguageCd", True))
        Me.cboSpokenLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSpokenLanguage.FormattingEnabled = True
        Me.cboSpokenLanguage.Location = New System.Drawing.Point(431, 67)
        Me.cboSpokenLanguage.MyActiveList = Nothing
        Me.cboSpokenLanguage.MyList = Nothing
        Me.cboSpokenLanguage.Name = "cboSpokenLanguage"
        Me.cboSpokenLanguage.ReadOnly = False
        Me.cboSpokenLanguage.Size = New System.Drawing.Size(124, 21)
        Me.cboSpokenLanguage.TabIndex = 7
        Me.cboSpokenLanguage.Type = TALMEBEX.Infrastructure.Control.AcceptedType.Codes
        '
        'cboPeerCounselor
        '
        Me.cboPeerCounselor.AllowNull = False
        Me.cboPeerCounselor.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.bsBenefitFamily, "BFPC_ID", True))
        Me.cboPeerCounselor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPeerCounselor.FormattingEnabled = True
        Me.cboPeerCounselor.Location = New System.Drawing.Point(637, 41)
        Me.cboPeerCounselor.MyActiveList = Nothing
        Me.cboPeerCounselor.MyList = Nothing
        Me.cboPeerCounselor.Name = "cboPeerCounselor"
        Me.cboPeerCounselor.ReadOnly = False
        Me.cboPeerCounselor.Size = New System.Drawing.Size(128, 21)
        Me.cboPeerCounselor.TabIndex = 5
        Me.cboPeerCounselor.Type = TALMEBEX.Infrastructure.Control.AcceptedType.Codes
        '
        'lblPeerCounselor
        '
        Me.lblPeerCounselor.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblPeerCounselor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPeerCounselor.Location = New System.Drawing.Point(575, 41)
        Me.lblPeerCounselor.Name = "lblPeerCounselor"
        Me.lblPeerCounselor.Size = New System.Drawing.Size(58, 20)
        Me.lblPeerCounselor.TabIndex = 4
        Me.lblPeerCounselor.Text = "BF PC"
        Me.lblPeerCounselor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblPeerCounselor.UseMnemonic = False
        '
        'lblInvestigator
        '
        Me.lblInvestigator.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblInvestigator.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInvestigator.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblInvestigator.Location = New System.Drawing.Point(568, 19)
        Me.lblInvestigator.Name = "lblInvestigator"
        Me.lblInvestigator.Size = New System.Drawing.Size(68, 13)
        Me.lblInvestigator.TabIndex = 21
        Me.lblInvestigator.Text = "Investigator"
        Me.lblInvestigator.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblInvestigator.UseMnemonic = False
        Me.lblInvestigator.Visible = False
        '
        'cboEducationLevel
        '
        Me.cboEducationLevel.AllowNull = False
        Me.cboEducationLevel.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.bsBenefitFamily, "MotherEducationCd", True))
        Me.cboEducationLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEducationLevel.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cboEducationLevel.Location = New System.Drawing.Point(110, 41)
        Me.cboEducationLevel.MyActiveList = Nothing
        Me.cboEducationLevel.MyList = Nothing
        Me.cboEducationLevel.Name = "cboEducationLevel"
        Me.cboEducationLevel.ReadOnly = False
        Me.cboEducationLevel.Size = New System.Drawing.Size(159, 21)
        Me.cboEducationLevel.TabIndex = 3
        Me.cboEducationLevel.Type = TALMEBEX.Infrastructure.Control.AcceptedType.Codes
        '
        'lblMothersEducationLevel
        '
        Me.lblMothersEducationLevel.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblMothersEducationLevel.ForeColor = System.Drawing.Color.Black
        Me.lblMothersEducationLevel.Location = New System.Drawing.Point(6, 41)
        Me.lblMothersEducationLevel.Name = "lblMothersEducationLevel"
        Me.lblMothersEducationLevel.Size = New System.Drawing.Size(98, 20)
        Me.lblMothersEducationLevel.TabIndex = 0
        Me.lblMothersEducationLevel.Text = "Mother's Ed Level"
        Me.lblMothersEducationLevel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMothersEducationLevel.UseMnemonic = False
        '
        'cboInvestigator
        '
        Me.cboInvestigator.AllowNull = False
        Me.cboInvestigator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInvestigator.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cboInvestigator.Location = New System.Drawing.Point(637, 15)
        Me.cboInvestigator.MyActiveList = Nothing
        Me.cboInvestigator.MyList = Nothing
        Me.cboInvestigator.Name = "cboInvestigator"
        Me.cboInvestigator.ReadOnly = False
        Me.cboInvestigator.Size = New System.Drawing.Size(127, 21)
        Me.cboInvestigator.TabIndex = 2
        Me.cboInvestigator.Type = TALMEBEX.Infrastructure.Control.AcceptedType.Codes
        Me.cboInvestigator.Visible = False
        '
        'cboOutputLanguage
        '
        Me.cboOutputLanguage.AllowNull = False
        Me.cboOutputLanguage.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.bsBenefitFamily, "OutputLanguageCd", True))
        Me.cboOutputLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutputLanguage.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cboOutputLanguage.Location = New System.Drawing.Point(431, 41)
        Me.cboOutputLanguage.MyActiveList = Nothing
        Me.cboOutputLanguage.MyList = Nothing
        Me.cboOutputLanguage.Name = "cboOutputLanguage"
        Me.cboOutputLanguage.ReadOnly = False
        Me.cboOutputLanguage.Size = New System.Drawing.Size(124, 21)
        Me.cboOutputLanguage.TabIndex = 4
        Me.cboOutputLanguage.Type = TALMEBEX.Infrastructure.Control.AcceptedType.Codes
        '
        'lblOutputLanguage
        '
        Me.lblOutputLanguage.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutputLanguage.ForeColor = System.Drawing.Color.Black
        Me.lblOutputLanguage.Location = New System.Drawing.Point(301, 41)
        Me.lblOutputLanguage.Name = "lblOutputLanguage"
        Me.lblOutputLanguage.Size = New System.Drawing.Size(125, 20)
        Me.lblOutputLanguage.TabIndex = 10
        Me.lblOutputLanguage.Text = "Printouts Language"
        Me.lblOutputLanguage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblOutputLanguage.UseMnemonic = False
        '
        'lblEducator
        '
        Me.lblEducator.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblEducator.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEducator.Location = New System.Drawing.Point(571, 67)
        Me.lblEducator.Name = "lblEducator"
        Me.lblEducator.Size = New System.Drawing.Size(63, 20)
        Me.lblEducator.TabIndex = 7
        Me.lblEducator.Text = "Educator"
        Me.lblEducator.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblEducator.UseMnemonic = False
        '
        'lblSpokenLanguage
        '
        Me.lblSpokenLanguage.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpokenLanguage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSpokenLanguage.Location = New System.Drawing.Point(273, 67)
        Me.lblSpokenLanguage.Name = "lblSpokenLanguage"
        Me.lblSpokenLanguage.Size = New System.Drawing.Size(153, 20)
        Me.lblSpokenLanguage.TabIndex = 8
        Me.lblSpokenLanguage.Text = "Preferred Spoken Language"
        Me.lblSpokenLanguage.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSpokenLanguage.UseMnemonic = False
        '
        'lblInterpreter
        '
        Me.lblInterpreter.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInterpreter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInterpreter.Location = New System.Drawing.Point(11, 67)
        Me.lblInterpreter.Name = "lblInterpreter"
        Me.lblInterpreter.Size = New System.Drawing.Size(94, 20)
        Me.lblInterpreter.TabIndex = 6
        Me.lblInterpreter.Text = "Needs Interpreter"
        Me.lblInterpreter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblInterpreter.UseMnemonic = False
        '
        'cboOrganizationType
        '
        Me.cboOrganizationType.AllowNull = False
        Me.cboOrganizationType.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.bsBenefitFamily, "OrganizationTypeCd", True))
        Me.cboOrganizationType.DataBindings.Add(New System.Windows.Forms.Binding("Visible", Me.bsBenefitFamily, "IsOutreachOrganization", True))
        Me.cboOrganizationType.DataBindings.Add(New System.Windows.Forms.Binding("TabStop", Me.bsBenefitFamily, "IsOutreachOrganization", True))
        Me.cboOrganizationType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOrganizationType.FormattingEnabled = True
        Me.cboOrganizationType.Location = New System.Drawing.Point(319, 153)
        Me.cboOrganizationType.MyActiveList = Nothing
        Me.cboOrganizationType.MyList = Nothing
        Me.cboOrganizationType.Name = "cboOrganizationType"
        Me.cboOrganizationType.ReadOnly = False
        Me.cboOrganizationType.Size = New System.Drawing.Size(216, 21)
        Me.cboOrganizationType.TabIndex = 12
        Me.cboOrganizationType.Type = TALMEBEX.Infrastructure.Control.AcceptedType.Codes
        '
        'cboOrganization
        '
        Me.cboOrganization.AllowNull = False
        Me.cboOrganization.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.bsBenefitFamily, "RefOrg_ID", True))
        Me.cboOrganization.DataBindings.Add(New System.Windows.Forms.Binding("Visible", Me.bsBenefitFamily, "IsOutreachOrganization", True))
        Me.cboOrganization.DataBindings.Add(New System.Windows.Forms.Binding("TabStop", Me.bsBenefitFamily, "IsOutreachOrganization", True))
        Me.cboOrganization.DisplayMember = "Name"
        Me.cboOrganization.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOrganization.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.cboOrganization.Location = New System.Drawing.Point(577, 153)
        Me.cboOrganization.MyActiveList = Nothing
        Me.cboOrganization.MyList = Nothing
        Me.cboOrganization.Name = "cboOrganization"
        Me.cboOrganization.ReadOnly = False
        Me.cboOrganization.Size = New System.Drawing.Size(216, 21)
        Me.cboOrganization.TabIndex = 13
        Me.cboOrganization.Type = TALMEBEX.Infrastructure.Control.AcceptedType.Codes
        Me.cboOrganization.ValueMember = "ID"
        '
        'hpHelp
        '
        Me.hpHelp.HelpNamespace = "TALMEBEX_Help.chm"
        '
        'NewFamily
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.pnlMain)
        Me.HeaderText = "New Family"
        Me.hpHelp.SetHelpKeyword(Me, "/Clinic_Services_Panels/New_Family_Panel.htm")
        Me.hpHelp.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Name = "NewFamily"
        Me.hpHelp.SetShowHelp(Me, True)
        Me.Controls.SetChildIndex(Me.lblmodifiedDate, 0)
        Me.Controls.SetChildIndex(Me.txtFocus, 0)
        Me.Controls.SetChildIndex(Me.lblModifiedUser, 0)
        Me.Controls.SetChildIndex(Me.pnlMain, 0)
        CType(Me.CFamilyClinicListBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsBenefitFamily, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CFamilyCarePlanListBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsCarePLan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsClinics, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlBottom.PerformLayout()
        Me.grpFamilyData.ResumeLayout(False)
        Me.grpFamilyData.PerformLayout()
        CType(Me.bsEconomicUnit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

End Sub
    Friend WithEvents bsBenefitFamily As System.Windows.Forms.BindingSource
    Friend WithEvents bsCarePLan As System.Windows.Forms.BindingSource
    Friend WithEvents CFamilyCarePlanListBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents CFamilyClinicListBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents bsClinics As System.Windows.Forms.BindingSource
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents lblFamilyID As System.Windows.Forms.LinkLabel
    Friend WithEvents lblNewMember As System.Windows.Forms.LinkLabel
    Friend WithEvents lblHiddenMember As System.Windows.Forms.Label
    Friend WithEvents lblInvestigator As System.Windows.Forms.Label
    Friend WithEvents cboInvestigator As Infrastructure.Control.WICComboBox
    Friend WithEvents splMember As System.Windows.Forms.Splitter
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents grpFamilyData As System.Windows.Forms.GroupBox
    Friend WithEvents chkInterpreter As System.Windows.Forms.CheckBox
    Friend WithEvents cboSpokenLanguage As Infrastructure.Control.WICComboBox
    Friend WithEvents cboPeerCounselor As Infrastructure.Control.WICComboBox
    Friend WithEvents lblPeerCounselor As System.Windows.Forms.Label
    Friend WithEvents lblEducator As System.Windows.Forms.Label
    Friend WithEvents cboEducationLevel As Infrastructure.Control.WICComboBox
    Friend WithEvents lblMothersEducationLevel As System.Windows.Forms.Label
    Friend WithEvents cboOutputLanguage As Infrastructure.Control.WICComboBox
    Friend WithEvents lblOutputLanguage As System.Windows.Forms.Label
    Friend WithEvents lblSpokenLanguage As System.Windows.Forms.Label
    Friend WithEvents lblInterpreter As System.Windows.Forms.Label
    Friend WithEvents lblFamilyGoals As System.Windows.Forms.Label
    Friend WithEvents lblOrganization As System.Windows.Forms.Label
    Friend WithEvents lblOrganizationType As System.Windows.Forms.Label
    Friend WithEvents txtReferOther As System.Windows.Forms.TextBox
    Friend WithEvents cboOrganization As Infrastructure.Control.WICComboBox
    Friend WithEvents pnlMembers As System.Windows.Forms.Panel
    Friend WithEvents hpHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents lblIssuanceDay As System.Windows.Forms.Label
    Friend WithEvents lblIssuanceDayData As System.Windows.Forms.Label
    Friend WithEvents cboEducator As Infrastructure.Control.WICComboBox
    Friend WithEvents lblFamilyGoal As System.Windows.Forms.Label
    Friend WithEvents lblStatusData As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblPanData As System.Windows.Forms.Label
    Friend WithEvents lblPan As System.Windows.Forms.Label
    Friend WithEvents lblEconomicUnitNoData As System.Windows.Forms.Label
    Friend WithEvents lblEconomicUnitNo As System.Windows.Forms.Label
    Friend WithEvents cboEconomicUnit As Infrastructure.Control.WICComboBox
    Friend WithEvents lblEconomicUnit As System.Windows.Forms.Label
    Friend WithEvents lblReferredToWIC As System.Windows.Forms.Label
    Friend WithEvents cboOrganizationType As Infrastructure.Control.WICComboBox
    Friend WithEvents cboReferredToWIC As Infrastructure.Control.WICComboBox
    Friend WithEvents bsEconomicUnit As System.Windows.Forms.BindingSource
    Friend WithEvents lblOtherDesc As System.Windows.Forms.Label

End Class
