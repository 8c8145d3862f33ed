Namespace TALMEBEX.Infrastructure.Control

    ''' <summary>
    ''' Marks a screen's controls: a required control's caption turns red until it is no longer
    ''' required.
    ''' </summary>
    Public Class WICExtender
        Inherits Component

        Private ReadOnly _colours As New Dictionary(Of System.Windows.Forms.Control, Color)

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        ''' <summary>
        ''' Puts the required cue on the control, or takes it off and restores its own colour.
        ''' </summary>
        Public Sub SetRequired(ByVal ctl As System.Windows.Forms.Control, ByVal value As Boolean)
            If Not _colours.ContainsKey(ctl) Then _colours.Add(ctl, ctl.ForeColor)
            ctl.ForeColor = If(value, Color.Red, _colours(ctl))
        End Sub

        ''' <summary>
        ''' Screens here never rescale their controls, so there is nothing to hold back.
        ''' </summary>
        Public Sub SetNeverResize(ByVal ctl As System.Windows.Forms.Control, ByVal value As Boolean)
        End Sub

    End Class

End Namespace
