Imports System.Reflection
Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.NewFamily
Imports TALMEBEX.Shell
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services

''' <summary>
''' The program as the shell starts it: the shell's own composition with its data file and the
''' main window shown; what a user does on the Family screen, and what the tests read off it.
''' </summary>
Friend Class Composition
    Public ReadOnly Root As WorkItem
    Public ReadOnly Window As MainForm
    Public ReadOnly Services As BackEndServices

    Public Shared ReadOnly FamilyA As New Guid("f0000000-0000-0000-0000-000000000001")
    Public Shared ReadOnly FamilyB As New Guid("f0000000-0000-0000-0000-000000000002")

    Public Sub New()
        Root = ShellApplication.Compose(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ShellData.xml"))
        Window = CType(Root.Items("Shell"), MainForm)
        Services = CType(Root.Services.Get(Of IClinicServicesDataModuleService)(), BackEndServices)
        Window.Show()
        Pump()
    End Sub

    Public Shared Sub Pump()
        For i As Integer = 1 To 5
            Application.DoEvents()
        Next
    End Sub

    Public Function Open(ByVal id As Guid) As Composition
        Window.OpenFamily(id)
        Pump()
        Return Me
    End Function

    Public Function StartNew() As Composition
        Window.StartNewFamily()
        Pump()
        Return Me
    End Function

    Public ReadOnly Property Screen() As NewFamily.NewFamily
        Get
            Return CType(Window.MainWorkspace.ActiveSmartPart, NewFamily.NewFamily)
        End Get
    End Property

    Public ReadOnly Property Presenter() As NewFamilyPresenter
        Get
            Dim controlled = Root.WorkItems.OfType(Of ControlledWorkItem(Of ModuleController))().Single()
            Return controlled.Items.OfType(Of NewFamilyPresenter)().Last()
        End Get
    End Property

    Public Function Find(Of T As Control)(ByVal name As String) As T
        Return CType(Screen.Controls.Find(name, True).Single(), T)
    End Function

    Public Function Errors() As List(Of String)
        Return Window.Errors.Items.Cast(Of String)().ToList()
    End Function

    ''' <summary>
    ''' The member panels from top to bottom.
    ''' </summary>
    Public Function Panels() As List(Of FamilyParticipantPanel)
        Return Find(Of Panel)("pnlMembers").Controls.OfType(Of FamilyParticipantPanel)().OrderBy(Function(p) p.Top).ToList()
    End Function

    Public Function Panel(ByVal name As String) As FamilyParticipantPanel
        Return Panels().Single(Function(p) p.lblEndorserData.Text = name)
    End Function

    ''' <summary>
    ''' A designer-made part of a screen or panel, such as a panel's combo or tool tip.
    ''' </summary>
    Public Shared Function Part(Of T)(ByVal owner As Object, ByVal name As String) As T
        Return CType(owner.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(owner, Nothing), T)
    End Function

    ''' <summary>
    ''' The user clicks the link.
    ''' </summary>
    Public Shared Sub Click(ByVal link As LinkLabel)
        Raise(link, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(link.Links(0)))
    End Sub

    ''' <summary>
    ''' The user picks the item whose value is given from the drop-down and moves on.
    ''' </summary>
    Public Shared Sub Pick(ByVal combo As ComboBox, ByVal value As Object)
        combo.SelectedValue = value
        Raise(combo, "OnSelectionChangeCommitted", EventArgs.Empty)
        Raise(combo, "OnValidating", New ComponentModel.CancelEventArgs())
        Pump()
    End Sub

    Private Shared Sub Raise(ByVal target As Control, ByVal method As String, ByVal e As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, New Object() {e})
    End Sub

    ''' <summary>
    ''' Runs the action and closes the message box it shows; returns the box's text.
    ''' </summary>
    Public Shared Function AnswerMessageBox(ByVal action As Action) As String
        Dim shown As String = Nothing
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal)
                                   If box Is Nothing Then Return
                                   timer.Stop()
                                   shown = String.Join(" ", box.Text, CStr(box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(box)))
                                   box.Close()
                               End Sub
        timer.Start()
        action()
        timer.Dispose()
        Return shown
    End Function
End Class
