''' <summary>
''' Shows one family member on a panel whose colours depend on a type string given at construction,
''' and hands that member to the parent NewFamily form for editing. The constructor stores the type
''' before colouring the panel, and the edit link marks the member as being edited before passing it
''' on.
''' </summary>
Public Class MemberPanel

#Region "Attributes"
    Private _type As String = ""

    Public member As ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember = New ClinicServicesDataModule.Interface.BusinessEntities.cFamilyMember
#End Region

#Region "Operations"
    Public Sub New(ByVal type As String)

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _type = type

        ' _type has to be set first, because the colour choice reads it.
        SetBackgroundColor()
    End Sub

    Public Sub SetBackgroundColor()
        ' Exact, case-sensitive match: both listed types give pale yellow and an editable text
        ' box, while anything else, including the empty default, only changes the panel colour.
        Select Case _type
            Case "additionalendorser"
                Me.BackColor = System.Drawing.Color.FromArgb(250, 250, 200)
                Me.txtEndorserData.ReadOnly = False
                Me.txtEndorserData.BackColor = System.Drawing.Color.FromArgb(250, 250, 200)
            Case "proxies"
                Me.BackColor = System.Drawing.Color.FromArgb(250, 250, 200)
                Me.txtEndorserData.ReadOnly = False
                Me.txtEndorserData.BackColor = System.Drawing.Color.FromArgb(250, 250, 200)
            Case Else
                Me.BackColor = System.Drawing.Color.FromArgb(235, 222, 222)
        End Select
    End Sub

#End Region

#Region "Events"
    Private Sub lnkEdit_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkEdit.LinkClicked
        ' The panel must sit on a NewFamily form, or this cast fails.
        Dim pForm As NewFamily = CType(Me.ParentForm, NewFamily)
        Me.member.IsInEditMode = True
        pForm.LoadExistingMember(Me.member, False)
    End Sub
#End Region


#Region "Methods"
    Public Sub HideEditLink(value As Boolean)
        Me.lnkEdit.Visible = Not value
    End Sub
  
#End Region
    
    
  
End Class
