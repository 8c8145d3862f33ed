' Stand-in for the host shell program: builds the root WorkItem with the back-end services and
' the main window, loads the Family module as the module loader would, and starts.
Imports System.IO
Imports Microsoft.Practices.CompositeUI
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services
Imports TALMEBEX.CodeController.Interface.Services
Imports TALMEBEX.LAClinicCountiesController.Interface.Services
Imports TALMEBEX.OrganizationController.Interface.Services
Imports TALMEBEX.BFPCController.Interface.Services
Imports TALMEBEX.ClinicEducatorController.Interface.Services
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.ForwardFacingIDController.Interface.Services
Imports TALMEBEX.ErrorMessageController.Interface.Services
Imports TALMEBEX.NewFamily

Public NotInheritable Class ShellApplication

    ''' <summary>
    ''' Builds the root WorkItem: services from the data file, the main window as "Shell" with its
    ''' "MainWorkspace", and the loaded Family module.
    ''' </summary>
    Public Shared Function Compose(ByVal dataFile As String) As WorkItem
        Dim root As New WorkItem
        Dim services As New BackEndServices(ShellData.Load(dataFile))
        root.Services.Add(Of IClinicServicesDataModuleService)(services)
        root.Services.Add(Of ICodeService)(services)
        root.Services.Add(Of ILocalAgencyService)(services)
        root.Services.Add(Of IOrganizationService)(services)
        root.Services.Add(Of IBFPCService)(services)
        root.Services.Add(Of ILoginService)(services)
        root.Services.Add(Of IClinicEducatorService)(services)
        root.Services.Add(Of ISystemParameterService)(services)
        root.Services.Add(Of IForwardFacingIDService)(services)
        Dim window As New MainForm(root, services)
        root.Services.Add(Of IErrorMessageService)(window)
        root.Workspaces.Add(window.MainWorkspace, "MainWorkspace")
        root.Items.Add(window, "Shell")
        root.Items.AddNew(Of ModuleInitializer)().Load()
        Return root
    End Function

    ''' <summary>
    ''' "new" starts a new family; a family Guid opens that stored family.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main(ByVal args As String())
        Application.EnableVisualStyles()
        Dim root As WorkItem = Compose(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ShellData.xml"))
        Dim window As MainForm = CType(root.Items("Shell"), MainForm)
        AddHandler window.Shown, Sub()
                                     If args.Length = 0 Then Return
                                     If args(0) = "new" Then window.StartNewFamily() Else window.OpenFamily(New Guid(args(0)))
                                 End Sub
        Application.Run(window)
    End Sub

    Private Sub New()
    End Sub

End Class
