Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.NewFamily
Imports TALMEBEX.Shell
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services

''' <summary>
''' The program as the shell starts it: the shell's own composition with its data file, the main
''' window shown, and what the tests read off the Family screen.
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

    Public ReadOnly Property Screen() As NewFamily.NewFamily
        Get
            Return CType(Window.MainWorkspace.ActiveSmartPart, NewFamily.NewFamily)
        End Get
    End Property

    Public Function Find(Of T As Control)(ByVal name As String) As T
        Return CType(Screen.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>
    ''' The member panels from top to bottom of the screen.
    ''' </summary>
    Public Function Panels() As List(Of FamilyParticipantPanel)
        Return Find(Of Panel)("pnlMembers").Controls.OfType(Of FamilyParticipantPanel)().OrderBy(Function(p) p.Top).ToList()
    End Function

    Public Function Open(ByVal id As Guid) As Composition
        Window.OpenFamily(id)
        Pump()
        Return Me
    End Function
End Class
