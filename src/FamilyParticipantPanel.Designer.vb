<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FamilyParticipantPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblDOB As System.Windows.Forms.Label
    Friend WithEvents lblWICStatus As System.Windows.Forms.Label
    Public WithEvents lblWICStatusData As System.Windows.Forms.Label
    Public WithEvents lblCertEndData As System.Windows.Forms.Label
    Friend WithEvents lblCategory As System.Windows.Forms.Label
    Friend WithEvents lblFBIssuance As System.Windows.Forms.Label
    Public WithEvents lblLastFBData As System.Windows.Forms.Label
    Friend WithEvents lblLastFB As System.Windows.Forms.Label
    Friend WithEvents lblCertEnd As System.Windows.Forms.Label
    Friend WithEvents llFamilyGoalsData As System.Windows.Forms.Label
    Friend WithEvents cboFBIssuance As TALMEBEX.Infrastructure.Control.WICComboBox
    Public WithEvents lblFM As System.Windows.Forms.Label
    Public WithEvents lblMC As System.Windows.Forms.Label
    Public WithEvents lblFoster As System.Windows.Forms.Label
    Public WithEvents lblHighRisk As System.Windows.Forms.Label
    Public WithEvents lblInterpreter As System.Windows.Forms.Label
    Public WithEvents lblSpecialNeeds As System.Windows.Forms.Label
    Public WithEvents lblBreastPump As System.Windows.Forms.Label
    Public WithEvents lblBloodWork As System.Windows.Forms.Label
    Friend WithEvents ttParticipant As System.Windows.Forms.ToolTip
    Friend WithEvents lnkEdit As System.Windows.Forms.LinkLabel
    Public WithEvents lblEndorserData As System.Windows.Forms.Label
    Public WithEvents lblDOBData As System.Windows.Forms.Label
    Public WithEvents lblCategoryData As System.Windows.Forms.Label
    Public WithEvents lblCategoryOther As System.Windows.Forms.Label
    Public WithEvents lblGoals As System.Windows.Forms.Label
    Public WithEvents lblEndorser As System.Windows.Forms.Label
    Friend WithEvents lblEDD As System.Windows.Forms.Label
    Public WithEvents lblGAAData As System.Windows.Forms.Label
    Friend WithEvents lblGAA As System.Windows.Forms.Label
    Friend WithEvents extbase As TALMEBEX.Infrastructure.Control.WICExtender

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lblDOB = New System.Windows.Forms.Label
        Me.lblWICStatusData = New System.Windows.Forms.Label
        Me.lblWICStatus = New System.Windows.Forms.Label
        Me.lblCertEndData = New System.Windows.Forms.Label
        Me.lblCertEnd = New System.Windows.Forms.Label
        Me.lblCategory = New System.Windows.Forms.Label
        Me.lblFBIssuance = New System.Windows.Forms.Label
        Me.lblLastFBData = New System.Windows.Forms.Label
        Me.lblLastFB = New System.Windows.Forms.Label
        Me.llFamilyGoalsData = New System.Windows.Forms.Label
        Me.lblFM = New System.Windows.Forms.Label
        Me.lblMC = New System.Windows.Forms.Label
        Me.lblFoster = New System.Windows.Forms.Label
        Me.lblHighRisk = New System.Windows.Forms.Label
        Me.lblInterpreter = New System.Windows.Forms.Label
        Me.lblSpecialNeeds = New System.Windows.Forms.Label
        Me.lblBreastPump = New System.Windows.Forms.Label
        Me.lblBloodWork = New System.Windows.Forms.Label
        Me.ttParticipant = New System.Windows.Forms.ToolTip(Me.components)
        Me.lnkEdit = New System.Windows.Forms.LinkLabel
        Me.lblEndorserData = New System.Windows.Forms.Label
        Me.lblDOBData = New System.Windows.Forms.Label
        Me.lblCategoryData = New System.Windows.Forms.Label
        Me.lblCategoryOther = New System.Windows.Forms.Label
        Me.lblGoals = New System.Windows.Forms.Label
        Me.lblEndorser = New System.Windows.Forms.Label
        Me.lblEDD = New System.Windows.Forms.Label
        Me.lblGAAData = New System.Windows.Forms.Label
        Me.lblGAA = New System.Windows.Forms.Label
        Me.cboFBIssuance = New TALMEBEX.Infrastructure.Control.WICComboBox
        Me.extbase = New TALMEBEX.Infrastructure.Control.WICExtender(Me.components)
        Me.SuspendLayout()
        '
        'lblDOB
        '
        Me.lblDOB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDOB.ForeColor = System.Drawing.Color.Blue
        Me.lblDOB.Location = New System.Drawing.Point(-6, 22)
        Me.lblDOB.Name = "lblDOB"
        Me.extbase.SetNeverResize(Me.lblDOB, False)
        Me.extbase.SetRequired(Me.lblDOB, False)
        Me.lblDOB.Size = New System.Drawing.Size(81, 16)
        Me.lblDOB.TabIndex = 17
        Me.lblDOB.Text = "Date of Birth:"
        Me.lblDOB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblWICStatusData
        '
        Me.lblWICStatusData.AutoEllipsis = True
        Me.lblWICStatusData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWICStatusData.Location = New System.Drawing.Point(393, 22)
        Me.lblWICStatusData.Name = "lblWICStatusData"
        Me.extbase.SetNeverResize(Me.lblWICStatusData, False)
        Me.extbase.SetRequired(Me.lblWICStatusData, False)
        Me.lblWICStatusData.Size = New System.Drawing.Size(89, 16)
        Me.lblWICStatusData.TabIndex = 24
        Me.lblWICStatusData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblWICStatusData.UseMnemonic = False
        '
        'lblWICStatus
        '
        Me.lblWICStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWICStatus.ForeColor = System.Drawing.Color.Blue
        Me.lblWICStatus.Location = New System.Drawing.Point(325, 22)
        Me.lblWICStatus.Name = "lblWICStatus"
        Me.extbase.SetNeverResize(Me.lblWICStatus, False)
        Me.extbase.SetRequired(Me.lblWICStatus, False)
        Me.lblWICStatus.Size = New System.Drawing.Size(67, 16)
        Me.lblWICStatus.TabIndex = 23
        Me.lblWICStatus.Text = "WIC Status:"
        Me.lblWICStatus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCertEndData
        '
        Me.lblCertEndData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCertEndData.Location = New System.Drawing.Point(543, 22)
        Me.lblCertEndData.Name = "lblCertEndData"
        Me.extbase.SetNeverResize(Me.lblCertEndData, False)
        Me.extbase.SetRequired(Me.lblCertEndData, False)
        Me.lblCertEndData.Size = New System.Drawing.Size(71, 16)
        Me.lblCertEndData.TabIndex = 26
        Me.lblCertEndData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCertEndData.UseMnemonic = False
        '
        'lblCertEnd
        '
        Me.lblCertEnd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCertEnd.ForeColor = System.Drawing.Color.Blue
        Me.lblCertEnd.Location = New System.Drawing.Point(486, 22)
        Me.lblCertEnd.Name = "lblCertEnd"
        Me.extbase.SetNeverResize(Me.lblCertEnd, False)
        Me.extbase.SetRequired(Me.lblCertEnd, False)
        Me.lblCertEnd.Size = New System.Drawing.Size(60, 16)
        Me.lblCertEnd.TabIndex = 25
        Me.lblCertEnd.Text = "Cert. End:"
        Me.lblCertEnd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCategory
        '
        Me.lblCategory.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCategory.ForeColor = System.Drawing.Color.Blue
        Me.lblCategory.Location = New System.Drawing.Point(254, 5)
        Me.lblCategory.Name = "lblCategory"
        Me.extbase.SetNeverResize(Me.lblCategory, False)
        Me.extbase.SetRequired(Me.lblCategory, False)
        Me.lblCategory.Size = New System.Drawing.Size(60, 16)
        Me.lblCategory.TabIndex = 60
        Me.lblCategory.Text = "Category:"
        Me.lblCategory.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFBIssuance
        '
        Me.lblFBIssuance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFBIssuance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFBIssuance.Location = New System.Drawing.Point(490, 44)
        Me.lblFBIssuance.Name = "lblFBIssuance"
        Me.extbase.SetNeverResize(Me.lblFBIssuance, False)
        Me.extbase.SetRequired(Me.lblFBIssuance, False)
        Me.lblFBIssuance.Size = New System.Drawing.Size(85, 16)
        Me.lblFBIssuance.TabIndex = 66
        Me.lblFBIssuance.Text = "FB Issuance"
        Me.lblFBIssuance.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLastFBData
        '
        Me.lblLastFBData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastFBData.Location = New System.Drawing.Point(659, 22)
        Me.lblLastFBData.Name = "lblLastFBData"
        Me.extbase.SetNeverResize(Me.lblLastFBData, False)
        Me.extbase.SetRequired(Me.lblLastFBData, False)
        Me.lblLastFBData.Size = New System.Drawing.Size(58, 16)
        Me.lblLastFBData.TabIndex = 633
        Me.lblLastFBData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblLastFBData.UseMnemonic = False
        '
        'lblLastFB
        '
        Me.lblLastFB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastFB.ForeColor = System.Drawing.Color.Blue
        Me.lblLastFB.Location = New System.Drawing.Point(598, 22)
        Me.lblLastFB.Name = "lblLastFB"
        Me.extbase.SetNeverResize(Me.lblLastFB, False)
        Me.extbase.SetRequired(Me.lblLastFB, False)
        Me.lblLastFB.Size = New System.Drawing.Size(60, 16)
        Me.lblLastFB.TabIndex = 634
        Me.lblLastFB.Text = "Last FB:"
        Me.lblLastFB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'llFamilyGoalsData
        '
        Me.llFamilyGoalsData.AutoSize = True
        Me.llFamilyGoalsData.Location = New System.Drawing.Point(-11, 60)
        Me.llFamilyGoalsData.Name = "llFamilyGoalsData"
        Me.extbase.SetNeverResize(Me.llFamilyGoalsData, False)
        Me.extbase.SetRequired(Me.llFamilyGoalsData, False)
        Me.llFamilyGoalsData.Size = New System.Drawing.Size(0, 13)
        Me.llFamilyGoalsData.TabIndex = 637
        '
        'lblFM
        '
        Me.lblFM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFM.Location = New System.Drawing.Point(533, 7)
        Me.lblFM.Name = "lblFM"
        Me.extbase.SetNeverResize(Me.lblFM, False)
        Me.extbase.SetRequired(Me.lblFM, False)
        Me.lblFM.Size = New System.Drawing.Size(22, 13)
        Me.lblFM.TabIndex = 640
        Me.lblFM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblFM.UseMnemonic = False
        '
        'lblMC
        '
        Me.lblMC.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMC.Location = New System.Drawing.Point(673, 7)
        Me.lblMC.Name = "lblMC"
        Me.extbase.SetNeverResize(Me.lblMC, False)
        Me.extbase.SetRequired(Me.lblMC, False)
        Me.lblMC.Size = New System.Drawing.Size(22, 13)
        Me.lblMC.TabIndex = 640
        Me.lblMC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMC.UseMnemonic = False
        '
        'lblFoster
        '
        Me.lblFoster.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFoster.Location = New System.Drawing.Point(553, 7)
        Me.lblFoster.Name = "lblFoster"
        Me.extbase.SetNeverResize(Me.lblFoster, False)
        Me.extbase.SetRequired(Me.lblFoster, False)
        Me.lblFoster.Size = New System.Drawing.Size(38, 13)
        Me.lblFoster.TabIndex = 641
        Me.lblFoster.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblFoster.UseMnemonic = False
        '
        'lblHighRisk
        '
        Me.lblHighRisk.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHighRisk.Location = New System.Drawing.Point(588, 7)
        Me.lblHighRisk.Name = "lblHighRisk"
        Me.extbase.SetNeverResize(Me.lblHighRisk, False)
        Me.extbase.SetRequired(Me.lblHighRisk, False)
        Me.lblHighRisk.Size = New System.Drawing.Size(22, 13)
        Me.lblHighRisk.TabIndex = 642
        Me.lblHighRisk.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHighRisk.UseMnemonic = False
        '
        'lblInterpreter
        '
        Me.lblInterpreter.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInterpreter.Location = New System.Drawing.Point(621, 7)
        Me.lblInterpreter.Name = "lblInterpreter"
        Me.extbase.SetNeverResize(Me.lblInterpreter, False)
        Me.extbase.SetRequired(Me.lblInterpreter, False)
        Me.lblInterpreter.Size = New System.Drawing.Size(20, 13)
        Me.lblInterpreter.TabIndex = 643
        Me.lblInterpreter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSpecialNeeds
        '
        Me.lblSpecialNeeds.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpecialNeeds.Location = New System.Drawing.Point(604, 7)
        Me.lblSpecialNeeds.Name = "lblSpecialNeeds"
        Me.extbase.SetNeverResize(Me.lblSpecialNeeds, False)
        Me.extbase.SetRequired(Me.lblSpecialNeeds, False)
        Me.lblSpecialNeeds.Size = New System.Drawing.Size(20, 13)
        Me.lblSpecialNeeds.TabIndex = 644
        Me.lblSpecialNeeds.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSpecialNeeds.UseMnemonic = False
        '
        'lblBreastPump
        '
        Me.lblBreastPump.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBreastPump.Location = New System.Drawing.Point(637, 7)
        Me.lblBreastPump.Name = "lblBreastPump"
        Me.extbase.SetNeverResize(Me.lblBreastPump, False)
        Me.extbase.SetRequired(Me.lblBreastPump, False)
        Me.lblBreastPump.Size = New System.Drawing.Size(19, 13)
        Me.lblBreastPump.TabIndex = 645
        Me.lblBreastPump.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBreastPump.UseMnemonic = False
        '
        'lblBloodWork
        '
        Me.lblBloodWork.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBloodWork.Location = New System.Drawing.Point(653, 7)
        Me.lblBloodWork.Name = "lblBloodWork"
        Me.extbase.SetNeverResize(Me.lblBloodWork, False)
        Me.extbase.SetRequired(Me.lblBloodWork, False)
        Me.lblBloodWork.Size = New System.Drawing.Size(23, 13)
        Me.lblBloodWork.TabIndex = 646
        Me.lblBloodWork.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBloodWork.UseMnemonic = False
        '
        'lnkEdit
        '
        Me.lnkEdit.AutoSize = True
        Me.lnkEdit.Location = New System.Drawing.Point(697, 7)
        Me.lnkEdit.Name = "lnkEdit"
        Me.extbase.SetNeverResize(Me.lnkEdit, False)
        Me.extbase.SetRequired(Me.lnkEdit, False)
        Me.lnkEdit.Size = New System.Drawing.Size(25, 13)
        Me.lnkEdit.TabIndex = 654
        Me.lnkEdit.TabStop = True
        Me.lnkEdit.Text = "Edit"
        '
        'lblEndorserData
        '
        Me.lblEndorserData.AutoEllipsis = True
        Me.lblEndorserData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEndorserData.ForeColor = System.Drawing.Color.Black
        Me.lblEndorserData.Location = New System.Drawing.Point(75, 7)
        Me.lblEndorserData.Name = "lblEndorserData"
        Me.extbase.SetNeverResize(Me.lblEndorserData, False)
        Me.extbase.SetRequired(Me.lblEndorserData, False)
        Me.lblEndorserData.Size = New System.Drawing.Size(176, 13)
        Me.lblEndorserData.TabIndex = 655
        Me.lblEndorserData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblEndorserData.UseMnemonic = False
        '
        'lblDOBData
        '
        Me.lblDOBData.AutoEllipsis = True
        Me.lblDOBData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDOBData.ForeColor = System.Drawing.Color.Black
        Me.lblDOBData.Location = New System.Drawing.Point(73, 24)
        Me.lblDOBData.Name = "lblDOBData"
        Me.extbase.SetNeverResize(Me.lblDOBData, False)
        Me.extbase.SetRequired(Me.lblDOBData, False)
        Me.lblDOBData.Size = New System.Drawing.Size(125, 13)
        Me.lblDOBData.TabIndex = 656
        Me.lblDOBData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDOBData.UseMnemonic = False
        '
        'lblCategoryData
        '
        Me.lblCategoryData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCategoryData.ForeColor = System.Drawing.Color.Black
        Me.lblCategoryData.Location = New System.Drawing.Point(310, 7)
        Me.lblCategoryData.Name = "lblCategoryData"
        Me.extbase.SetNeverResize(Me.lblCategoryData, False)
        Me.extbase.SetRequired(Me.lblCategoryData, False)
        Me.lblCategoryData.Size = New System.Drawing.Size(147, 13)
        Me.lblCategoryData.TabIndex = 657
        Me.lblCategoryData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCategoryData.UseMnemonic = False
        '
        'lblCategoryOther
        '
        Me.lblCategoryOther.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCategoryOther.ForeColor = System.Drawing.Color.Black
        Me.lblCategoryOther.Location = New System.Drawing.Point(414, 7)
        Me.lblCategoryOther.Name = "lblCategoryOther"
        Me.extbase.SetNeverResize(Me.lblCategoryOther, False)
        Me.extbase.SetRequired(Me.lblCategoryOther, False)
        Me.lblCategoryOther.Size = New System.Drawing.Size(116, 13)
        Me.lblCategoryOther.TabIndex = 658
        Me.lblCategoryOther.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCategoryOther.UseMnemonic = False
        '
        'lblGoals
        '
        Me.lblGoals.AutoEllipsis = True
        Me.lblGoals.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(222, Byte), Integer))
        Me.lblGoals.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGoals.ForeColor = System.Drawing.Color.Black
        Me.lblGoals.Location = New System.Drawing.Point(5, 42)
        Me.lblGoals.Name = "lblGoals"
        Me.extbase.SetNeverResize(Me.lblGoals, False)
        Me.extbase.SetRequired(Me.lblGoals, False)
        Me.lblGoals.Size = New System.Drawing.Size(496, 20)
        Me.lblGoals.TabIndex = 659
        Me.lblGoals.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGoals.UseMnemonic = False
        '
        'lblEndorser
        '
        Me.lblEndorser.AutoEllipsis = True
        Me.lblEndorser.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEndorser.ForeColor = System.Drawing.Color.Blue
        Me.lblEndorser.Location = New System.Drawing.Point(0, 7)
        Me.lblEndorser.Name = "lblEndorser"
        Me.extbase.SetNeverResize(Me.lblEndorser, False)
        Me.extbase.SetRequired(Me.lblEndorser, False)
        Me.lblEndorser.Size = New System.Drawing.Size(75, 13)
        Me.lblEndorser.TabIndex = 660
        Me.lblEndorser.Text = "Endorser:"
        Me.lblEndorser.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblEndorser.UseMnemonic = False
        '
        'lblEDD
        '
        Me.lblEDD.AutoSize = True
        Me.lblEDD.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEDD.ForeColor = System.Drawing.Color.Blue
        Me.lblEDD.Location = New System.Drawing.Point(387, 7)
        Me.lblEDD.Name = "lblEDD"
        Me.extbase.SetNeverResize(Me.lblEDD, False)
        Me.extbase.SetRequired(Me.lblEDD, False)
        Me.lblEDD.Size = New System.Drawing.Size(31, 13)
        Me.lblEDD.TabIndex = 661
        Me.lblEDD.Text = "EDD:"
        Me.lblEDD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblEDD.Visible = False
        '
        'lblGAAData
        '
        Me.lblGAAData.AutoEllipsis = True
        Me.lblGAAData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGAAData.Location = New System.Drawing.Point(257, 22)
        Me.lblGAAData.Name = "lblGAAData"
        Me.extbase.SetNeverResize(Me.lblGAAData, False)
        Me.extbase.SetRequired(Me.lblGAAData, False)
        Me.lblGAAData.Size = New System.Drawing.Size(64, 16)
        Me.lblGAAData.TabIndex = 665
        Me.lblGAAData.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGAAData.UseMnemonic = False
        Me.lblGAAData.Visible = False
        '
        'lblGAA
        '
        Me.lblGAA.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGAA.ForeColor = System.Drawing.Color.Blue
        Me.lblGAA.Location = New System.Drawing.Point(168, 24)
        Me.lblGAA.Name = "lblGAA"
        Me.extbase.SetNeverResize(Me.lblGAA, False)
        Me.extbase.SetRequired(Me.lblGAA, False)
        Me.lblGAA.Size = New System.Drawing.Size(86, 13)
        Me.lblGAA.TabIndex = 664
        Me.lblGAA.Text = "CA:"
        Me.lblGAA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblGAA.Visible = False
        '
        'cboFBIssuance
        '
        Me.cboFBIssuance.AllowNull = False
        Me.cboFBIssuance.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFBIssuance.FormattingEnabled = True
        Me.cboFBIssuance.Location = New System.Drawing.Point(580, 42)
        Me.cboFBIssuance.MyActiveList = Nothing
        Me.cboFBIssuance.MyList = Nothing
        Me.cboFBIssuance.Name = "cboFBIssuance"
        Me.cboFBIssuance.ReadOnly = False
        Me.cboFBIssuance.Size = New System.Drawing.Size(140, 21)
        Me.cboFBIssuance.TabIndex = 639
        Me.cboFBIssuance.Type = TALMEBEX.Infrastructure.Control.AcceptedType.Code
        '
        'FamilyParticipantPanel
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(222, Byte), Integer))
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.lblDOBData)
        Me.Controls.Add(Me.lblCategoryOther)
        Me.Controls.Add(Me.lblFoster)
        Me.Controls.Add(Me.lblGAAData)
        Me.Controls.Add(Me.lblGAA)
        Me.Controls.Add(Me.lblEDD)
        Me.Controls.Add(Me.lblEndorser)
        Me.Controls.Add(Me.lblGoals)
        Me.Controls.Add(Me.lblCategoryData)
        Me.Controls.Add(Me.lblEndorserData)
        Me.Controls.Add(Me.lblMC)
        Me.Controls.Add(Me.lnkEdit)
        Me.Controls.Add(Me.lblBloodWork)
        Me.Controls.Add(Me.lblBreastPump)
        Me.Controls.Add(Me.lblSpecialNeeds)
        Me.Controls.Add(Me.lblInterpreter)
        Me.Controls.Add(Me.lblHighRisk)
        Me.Controls.Add(Me.cboFBIssuance)
        Me.Controls.Add(Me.llFamilyGoalsData)
        Me.Controls.Add(Me.lblLastFBData)
        Me.Controls.Add(Me.lblFBIssuance)
        Me.Controls.Add(Me.lblCertEndData)
        Me.Controls.Add(Me.lblCertEnd)
        Me.Controls.Add(Me.lblWICStatusData)
        Me.Controls.Add(Me.lblWICStatus)
        Me.Controls.Add(Me.lblDOB)
        Me.Controls.Add(Me.lblLastFB)
        Me.Controls.Add(Me.lblCategory)
        Me.Controls.Add(Me.lblFM)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "FamilyParticipantPanel"
        Me.Size = New System.Drawing.Size(724, 67)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
