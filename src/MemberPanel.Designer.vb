<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MemberPanel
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

    Friend WithEvents lnkEdit As System.Windows.Forms.LinkLabel
    Public WithEvents lblSpecialNeeds As System.Windows.Forms.Label
    Public WithEvents lblInterpreter As System.Windows.Forms.Label
    Public WithEvents txtEndorserData As System.Windows.Forms.TextBox
    Public WithEvents lblEndorser As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lnkEdit = New System.Windows.Forms.LinkLabel()
        Me.lblSpecialNeeds = New System.Windows.Forms.Label()
        Me.lblInterpreter = New System.Windows.Forms.Label()
        Me.txtEndorserData = New System.Windows.Forms.TextBox()
        Me.lblEndorser = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lnkEdit
        '
        Me.lnkEdit.AutoSize = True
        Me.lnkEdit.Location = New System.Drawing.Point(693, 9)
        Me.lnkEdit.Name = "lnkEdit"
        Me.lnkEdit.Size = New System.Drawing.Size(25, 13)
        Me.lnkEdit.TabIndex = 657
        Me.lnkEdit.TabStop = True
        Me.lnkEdit.Text = "Edit"
        '
        'lblSpecialNeeds
        '
        Me.lblSpecialNeeds.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpecialNeeds.Location = New System.Drawing.Point(608, 10)
        Me.lblSpecialNeeds.Name = "lblSpecialNeeds"
        Me.lblSpecialNeeds.Size = New System.Drawing.Size(24, 13)
        Me.lblSpecialNeeds.TabIndex = 656
        Me.lblSpecialNeeds.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblInterpreter
        '
        Me.lblInterpreter.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInterpreter.Location = New System.Drawing.Point(582, 10)
        Me.lblInterpreter.Name = "lblInterpreter"
        Me.lblInterpreter.Size = New System.Drawing.Size(24, 13)
        Me.lblInterpreter.TabIndex = 655
        Me.lblInterpreter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtEndorserData
        '
        Me.txtEndorserData.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEndorserData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEndorserData.Location = New System.Drawing.Point(137, 10)
        Me.txtEndorserData.Name = "txtEndorserData"
        Me.txtEndorserData.ReadOnly = True
        Me.txtEndorserData.Size = New System.Drawing.Size(321, 13)
        Me.txtEndorserData.TabIndex = 658
        Me.txtEndorserData.TabStop = False
        '
        'lblEndorser
        '
        Me.lblEndorser.AutoEllipsis = True
        Me.lblEndorser.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEndorser.Location = New System.Drawing.Point(13, 9)
        Me.lblEndorser.Name = "lblEndorser"
        Me.lblEndorser.Size = New System.Drawing.Size(118, 13)
        Me.lblEndorser.TabIndex = 660
        Me.lblEndorser.Text = "Endorser"
        Me.lblEndorser.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MemberPanel
        '
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.lblEndorser)
        Me.Controls.Add(Me.txtEndorserData)
        Me.Controls.Add(Me.lnkEdit)
        Me.Controls.Add(Me.lblSpecialNeeds)
        Me.Controls.Add(Me.lblInterpreter)
        Me.Name = "MemberPanel"
        Me.Size = New System.Drawing.Size(724, 33)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
