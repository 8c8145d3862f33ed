Imports TALMEBEX.Infrastructure.Control

Namespace TALMEBEX.Infrastructure.Layout

    ''' <summary>
    ''' The form every screen derives from: a header strip showing HeaderText above the screen's own
    ''' panel, a focus sink, the last-modified labels and the read-only switch.
    ''' </summary>
    Public Class BaseClass_Form
        Inherits System.Windows.Forms.Form

#Region "Fields"
        Private _header As New Label
        ''' <summary>
        ''' 0 when the screen may be edited, -1 when it is view only.
        ''' </summary>
        Protected _viewLevel As Integer
        ''' <summary>
        ''' Takes the focus away from the screen's fields, so bound values are written back.
        ''' </summary>
        Protected txtFocus As New TextBox
        Protected lblmodifiedDate As New Label
        Protected lblModifiedUser As New Label
#End Region

        Public Sub New()
            _header.Dock = DockStyle.Top
            _header.Height = 25
            _header.Font = New Font(Font, FontStyle.Bold)
            _header.TextAlign = ContentAlignment.MiddleLeft
            txtFocus.Size = New Size(1, 1)
            txtFocus.Location = New Point(-10, -10)
            txtFocus.TabStop = False
            lblmodifiedDate.AutoSize = True
            lblModifiedUser.AutoSize = True
            Controls.Add(_header)
            Controls.Add(txtFocus)
            Controls.Add(lblmodifiedDate)
            Controls.Add(lblModifiedUser)
        End Sub

        ''' <summary>
        ''' The text of the header strip.
        ''' </summary>
        Public Property HeaderText() As String
            Get
                Return _header.Text
            End Get
            Set(ByVal value As String)
                _header.Text = value
            End Set
        End Property

        ''' <summary>
        ''' Makes the screen's text boxes, combos and check boxes read-only, or editable again. The
        ''' member panels (user controls) keep their own state.
        ''' </summary>
        Protected Overridable Sub MakeReadOnly(ByVal value As Boolean)
            SetReadOnly(Me, value)
        End Sub

        Private Sub SetReadOnly(ByVal parent As System.Windows.Forms.Control, ByVal value As Boolean)
            For Each child As System.Windows.Forms.Control In parent.Controls
                If child Is txtFocus Then Continue For
                If TypeOf child Is TextBox Then
                    DirectCast(child, TextBox).ReadOnly = value
                ElseIf TypeOf child Is WICComboBox Then
                    DirectCast(child, WICComboBox).ReadOnly = value
                ElseIf TypeOf child Is CheckBox Then
                    child.Enabled = Not value
                ElseIf Not TypeOf child Is UserControl Then
                    SetReadOnly(child, value)
                End If
            Next
        End Sub

    End Class

End Namespace
