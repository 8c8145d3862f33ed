Imports Microsoft.Practices.CompositeUI

Namespace TALMEBEX.Infrastructure.Interface

    ''' <summary>
    ''' Base of a module's controller. The controller lives in its own WorkItem and shows the
    ''' module's views in the shell's workspaces.
    ''' </summary>
    Public Class WorkItemController

        Private _workItem As WorkItem

        <ServiceDependency()> _
        Public Property WorkItem() As WorkItem
            Get
                Return _workItem
            End Get
            Set(ByVal value As WorkItem)
                _workItem = value
            End Set
        End Property

        ''' <summary>
        ''' Called once the module has added the controller. A controller with nothing to start
        ''' leaves it as it is.
        ''' </summary>
        Public Overridable Sub Run()
        End Sub

        ''' <summary>
        ''' Shows the smart part held under viewId, or a new TView added under that id, in the named
        ''' workspace and returns it.
        ''' </summary>
        Protected Function ShowViewInWorkspace(Of TView)(ByVal viewId As String, ByVal workspaceName As String) As TView
            Dim view As TView
            If WorkItem.SmartParts.Contains(viewId) Then
                view = CType(WorkItem.SmartParts(viewId), TView)
            Else
                view = WorkItem.SmartParts.AddNew(Of TView)(viewId)
            End If
            WorkItem.Workspaces(workspaceName).Show(view)
            Return view
        End Function

    End Class

    ''' <summary>
    ''' A WorkItem that builds its controller, with itself injected, the first time the
    ''' controller is asked for.
    ''' </summary>
    Public Class ControlledWorkItem(Of TController)
        Inherits WorkItem

        Private _controller As TController

        Public ReadOnly Property Controller() As TController
            Get
                If _controller Is Nothing Then
                    _controller = Items.AddNew(Of TController)()
                End If
                Return _controller
            End Get
        End Property

    End Class

End Namespace
