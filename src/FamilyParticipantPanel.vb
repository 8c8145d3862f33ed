' A panel shows one family member and lets the user pick an issuance code from a combo box. The
' constructor binds the combo to the supplied code list and colours the panel according to a type
' string. Choosing a code writes it into the member's first participant, then asks the parent
' NewFamily form to refresh its alerts and re-validate. The edit link hands the member back to
' that form for editing. The _loading flag stops the constructor's data binding from triggering
' that write-back.
Imports TALMEBEX.Infrastructure.Control
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.Services
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities


Public Class FamilyParticipantPanel


    ''' <summary>
    ''' Colour-scheme key, set once in the constructor and read by SetBackgroundColor.
    ''' </summary>
    Private _type As String = ""
    Private _codeService As ICodeService
    ''' <summary>
    ''' Starts True because assigning DataSource in the constructor raises SelectedIndexChanged, and
    ''' the handler must not write to the member during that binding.
    ''' </summary>
    Private _loading As Boolean = True
    ''' <summary>
    ''' Public so the owner can assign the member after construction; the combo handler and edit
    ''' link both act on whatever instance is here when they fire.
    ''' </summary>
    Public member As New cFamilyMember

    ''' <summary>
    ''' InitializeComponent must run before SetBackgroundColor, because the colouring loop walks
    ''' Me.Controls and finds nothing until the designer controls exist.
    ''' </summary>
    Public Sub New(ByVal type As String, ByVal result As cCodeType)
        InitializeComponent()
        _type = type
        SetBackgroundColor()

        ' ValueMember and DisplayMember are set before DataSource so the first binding already
        ' shows LongDc and yields AssignedCd as SelectedValue.
        cboFBIssuance.ValueMember = "AssignedCd"
        cboFBIssuance.DisplayMember = "LongDc"
        cboFBIssuance.DataSource = result.cCodeList

        ' From here on, user selections are written through to the member.
        _loading = False
    End Sub
    ''' <summary>
    ''' Matches _type against fixed lowercase strings and recolours only the direct children in
    ''' Me.Controls, so controls nested inside containers keep their own colours.
    ''' </summary>
    Public Sub SetBackgroundColor()
        Select Case _type
            ' Unlike the other named cases, this one changes only the colour and leaves each
            ' TextBox's ReadOnly as the designer set it.
            Case "endorser"
                Me.BackColor = Color.FromArgb(250, 250, 200)
                For Each ctrl As Control In Me.Controls
                    If TypeOf (ctrl) Is TextBox Then
                        ctrl.BackColor = Color.FromArgb(250, 250, 200)
                    End If
                    If ctrl.Name = "lblGoals" Then
                        ctrl.BackColor = Color.FromArgb(250, 250, 200)
                    End If
                Next
            Case "activeparticipant"
                ' The named cases from here on also set every direct TextBox to editable.
                Me.BackColor = Color.FromArgb(255, 192, 192)
                For Each ctrl As Control In Me.Controls
                    If TypeOf (ctrl) Is TextBox Then
                        With CType(ctrl, TextBox)
                            .ReadOnly = False
                            .BackColor = Color.FromArgb(255, 192, 192)
                        End With
                    End If
                    If ctrl.Name = "lblGoals" Then
                        ctrl.BackColor = Color.FromArgb(255, 192, 192)
                    End If
                Next
            Case "nonactiveparticipant"
                Me.BackColor = Color.LightGray
                For Each ctrl As Control In Me.Controls
                    If TypeOf (ctrl) Is TextBox Then
                        With CType(ctrl, TextBox)
                            .ReadOnly = False
                            .BackColor = Color.LightGray
                        End With
                    End If
                    If ctrl.Name = "lblGoals" Then
                        ctrl.BackColor = Color.LightGray
                    End If
                Next
            Case "deceased"
                Me.BackColor = Color.Orange
                For Each ctrl As Control In Me.Controls
                    If TypeOf (ctrl) Is TextBox Then
                        With CType(ctrl, TextBox)
                            .ReadOnly = False
                            .BackColor = Color.Orange
                        End With
                    End If
                    If ctrl.Name = "lblGoals" Then
                        ctrl.BackColor = Color.Orange
                    End If
                Next
            Case "additionalendorser"
                Me.BackColor = Color.FromArgb(250, 250, 200)
                For Each ctrl As Control In Me.Controls
                    If TypeOf (ctrl) Is TextBox Then
                        With CType(ctrl, TextBox)
                            .ReadOnly = False
                            .BackColor = Color.FromArgb(250, 250, 200)
                        End With
                    End If
                    If ctrl.Name = "lblGoals" Then
                        ctrl.BackColor = Color.FromArgb(250, 250, 200)
                    End If
                Next
            Case "proxies"
                Me.BackColor = Color.FromArgb(250, 250, 200)
                For Each ctrl As Control In Me.Controls
                    If TypeOf (ctrl) Is TextBox Then
                        With CType(ctrl, TextBox)
                            .ReadOnly = False
                            .BackColor = Color.FromArgb(250, 250, 200)
                        End With
                    End If
                    If ctrl.Name = "lblGoals" Then
                        ctrl.BackColor = Color.FromArgb(250, 250, 200)
                    End If
                Next
            Case "inactiveendorser"
                Me.BackColor = Color.FromArgb(250, 250, 200)
                For Each ctrl As Control In Me.Controls
                    If TypeOf (ctrl) Is TextBox Then
                        With CType(ctrl, TextBox)
                            .ReadOnly = False
                            .BackColor = Color.FromArgb(250, 250, 200)
                        End With
                    End If
                    If ctrl.Name = "lblGoals" Then
                        ctrl.BackColor = Color.FromArgb(250, 250, 200)
                    End If
                Next
            Case "inactiveproxy"
                Me.BackColor = Color.FromArgb(250, 250, 200)
                For Each ctrl As Control In Me.Controls
                    If TypeOf (ctrl) Is TextBox Then
                        With CType(ctrl, TextBox)
                            .ReadOnly = False
                            .BackColor = Color.FromArgb(250, 250, 200)
                        End With
                    End If
                    If ctrl.Name = "lblGoals" Then
                        ctrl.BackColor = Color.FromArgb(250, 250, 200)
                    End If
                Next
            ' An unrecognised type colours only the panel itself, leaving text boxes and lblGoals
            ' as designed.
            Case Else
                Me.BackColor = Color.FromArgb(235, 222, 222)
        End Select
    End Sub
    ''' <summary>
    ''' Flags the member as being edited before handing it over, so LoadExistingMember receives it
    ''' already marked. The parent form is assumed to be NewFamily.
    ''' </summary>
    Private Sub lnkEdit_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkEdit.LinkClicked
        Me.member.IsInEditMode = True
        Dim f As NewFamily = CType(Me.ParentForm, NewFamily)
        f.LoadExistingMember(Me.member, f.ViewLevelPermission())
    End Sub


    Private Sub cboFBIssuance_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFBIssuance.SelectedIndexChanged
        ' Acts only once loading is finished and the member has at least one participant; only the
        ' first participant's code is changed.
        If member.cParticipantList.Count > 0 AndAlso Not _loading Then
            member.cParticipantList(0).FIIssuanceCd = CStr(cboFBIssuance.SelectedValue)
            If ParentForm IsNot Nothing Then
                If TypeOf (ParentForm) Is NewFamily Then
                    ' Alerts are refreshed before validation runs, and both are skipped when the
                    ' panel is not hosted on a NewFamily form.
                    CType(ParentForm, NewFamily).UpdateFoodFamilyAlerts()
                    CType(ParentForm, NewFamily).ValidateFbIssuance()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The value is inverted: passing True hides the link, and passing False shows it.
    ''' </summary>
    Public Sub HideEditLink(ByVal value As Boolean)
        lnkEdit.Visible = Not value
    End Sub
End Class
