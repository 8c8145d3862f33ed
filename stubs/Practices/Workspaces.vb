' Stand-in for the Composite UI Application Block's workspaces (Microsoft.Practices.CompositeUI, Microsoft.Practices.CompositeUI.SmartParts): IWorkspace, WorkspaceCollection and DeckWorkspace.

Namespace Microsoft.Practices.CompositeUI

    ''' <summary>A place that shows smart parts.</summary>
    Public Interface IWorkspace

        ''' <summary>Shows a smart part.</summary>
        Sub Show(ByVal smartPart As Object)

        ''' <summary>Closes a smart part.</summary>
        Sub Close(ByVal smartPart As Object)

        ''' <summary>The smart part shown last.</summary>
        ReadOnly Property ActiveSmartPart As Object

    End Interface

    ''' <summary>Named workspaces of a WorkItem; lookups fall back to the parent WorkItem.</summary>
    Public Class WorkspaceCollection

        Private ReadOnly _owner As WorkItem
        Private ReadOnly _workspaces As New Dictionary(Of String, IWorkspace)

        Friend Sub New(ByVal owner As WorkItem)
            _owner = owner
        End Sub

        ''' <summary>Registers a workspace under a name (replacing any earlier one).</summary>
        Public Sub Add(ByVal workspace As IWorkspace, ByVal name As String)
            _workspaces(name) = workspace
        End Sub

        ''' <summary>The workspace with that name here or in a parent, or Nothing.</summary>
        Default Public ReadOnly Property Item(ByVal name As String) As IWorkspace
            Get
                Dim found As IWorkspace = Nothing
                _workspaces.TryGetValue(name, found)
                If found Is Nothing AndAlso _owner.Parent IsNot Nothing Then found = _owner.Parent.Workspaces(name)
                Return found
            End Get
        End Property

    End Class

End Namespace

Namespace Microsoft.Practices.CompositeUI.SmartParts

    ''' <summary>A panel showing one smart part at a time, filling the panel, stacked like a deck.</summary>
    Public Class DeckWorkspace
        Inherits Panel
        Implements IWorkspace

        Private _activeSmartPart As Object

        ''' <summary>Adds (if needed), fills and brings a control to the front.</summary>
        Public Overloads Sub Show(ByVal smartPart As Object) Implements IWorkspace.Show
            Dim ctl As Control = DirectCast(smartPart, Control)
            Dim frm As Form = TryCast(ctl, Form)
            If frm IsNot Nothing Then
                frm.TopLevel = False
                frm.FormBorderStyle = FormBorderStyle.None
            End If
            If Not Controls.Contains(ctl) Then Controls.Add(ctl)
            ctl.Dock = DockStyle.Fill
            ctl.Show()
            ctl.BringToFront()
            _activeSmartPart = ctl
        End Sub

        ''' <summary>Removes and disposes a control; the front-most remaining control becomes active.</summary>
        Public Sub Close(ByVal smartPart As Object) Implements IWorkspace.Close
            Dim ctl As Control = TryCast(smartPart, Control)
            If ctl Is Nothing Then Return
            If Controls.Contains(ctl) Then Controls.Remove(ctl)
            ctl.Dispose()
            _activeSmartPart = If(Controls.Count > 0, Controls(0), Nothing)
        End Sub

        ''' <summary>The control shown last, or Nothing.</summary>
        Public ReadOnly Property ActiveSmartPart As Object Implements IWorkspace.ActiveSmartPart
            Get
                Return _activeSmartPart
            End Get
        End Property

    End Class

End Namespace
