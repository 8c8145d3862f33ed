' Stand-in for the program's other modules and the server behind them: the data module, code,
' agency and clinic, organization, peer counselor, educator, system parameter, sign-in and
' forward-facing ID services, answered in memory from ShellData.xml.
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.ClinicServicesDataModule.Interface.Services
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.Services
Imports TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities
Imports TALMEBEX.LAClinicCountiesController.Interface.Services
Imports TALMEBEX.OrganizationController.Interface.BusinessEntities
Imports TALMEBEX.OrganizationController.Interface.Services
Imports TALMEBEX.BFPCController.Interface.BusinessEntities
Imports TALMEBEX.BFPCController.Interface.Services
Imports TALMEBEX.ClinicEducatorController.Interface.BusinessEntities
Imports TALMEBEX.ClinicEducatorController.Interface.Services
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.Services
Imports TALMEBEX.LoginController.Interface.Services
Imports TALMEBEX.ForwardFacingIDController.Interface.Services

Public Class BackEndServices
    Implements IClinicServicesDataModuleService, ICodeService, ILocalAgencyService, IOrganizationService,
        IBFPCService, IClinicEducatorService, ISystemParameterService, ILoginService, IForwardFacingIDService

    Private ReadOnly _data As ShellData
    Private _benefitFamily As cBenefitFamily

    Public Sub New(ByVal data As ShellData)
        _data = data
    End Sub

    Public ReadOnly Property Data() As ShellData
        Get
            Return _data
        End Get
    End Property

#Region "Data module"
    Public ReadOnly Property BenefitFamily As cBenefitFamily Implements IClinicServicesDataModuleService.BenefitFamily
        Get
            Return _benefitFamily
        End Get
    End Property
    Public Property ShowingOverAgeAndDeceased As Boolean Implements IClinicServicesDataModuleService.ShowingOverAgeAndDeceased
    Public Property CurrentFamilyClinicID As Guid Implements IClinicServicesDataModuleService.CurrentFamilyClinicID
    Public Property CurrentFamilyMember As cFamilyMember Implements IClinicServicesDataModuleService.CurrentFamilyMember

    Public Function GetBenefitFamily(ByVal id As Guid) As cBenefitFamily Implements IClinicServicesDataModuleService.GetBenefitFamily
        _benefitFamily = ShellData.Copy(_data.Families.First(Function(f) f.ID = id))
        CurrentFamilyClinicID = _benefitFamily.ClinicId
        Return _benefitFamily
    End Function

    Public Function CreateNewBenefitFamily(ByVal familyId As Integer, ByVal laId As Guid, ByVal clinicId As Guid) As cBenefitFamily Implements IClinicServicesDataModuleService.CreateNewBenefitFamily
        _benefitFamily = New cBenefitFamily With {.ID = Guid.NewGuid(), .FamilyID = familyId, .LocalAgencyId = laId, .ClinicId = clinicId, .isNew = True}
        _benefitFamily.cFamilyClinicList.Add(New cFamilyClinic With {.Cln_ID = clinicId})
        CurrentFamilyClinicID = clinicId
        Return _benefitFamily
    End Function

    Public Sub ClearBenefitFamilyDataset() Implements IClinicServicesDataModuleService.ClearBenefitFamilyDataset
        _benefitFamily = Nothing
    End Sub

    Public Sub SaveBenefitFamily() Implements IClinicServicesDataModuleService.SaveBenefitFamily
        _benefitFamily.isNew = False
        _data.Families.RemoveAll(Function(f) f.ID = _benefitFamily.ID)
        _data.Families.Add(ShellData.Copy(_benefitFamily))
    End Sub
#End Region

#Region "Lists"
    ''' <summary>
    ''' The items, active ones only when asked, after the blank item when one is given.
    ''' </summary>
    Private Shared Function Pick(Of T As Class)(ByVal items As IEnumerable(Of T), ByVal blank As T, ByVal activeOnly As Boolean, ByVal isActive As Func(Of T, Boolean)) As ClientList(Of T)
        Dim list As New ClientList(Of T)
        If blank IsNot Nothing Then list.Add(blank)
        list.AddRange(items.Where(Function(item) Not activeOnly OrElse isActive(item)))
        Return list
    End Function

    Public Function GetCodeList(ByVal codeTypeId As Integer, ByVal addBlankItem As Boolean) As cCodeType Implements ICodeService.GetCodeList
        Return GetCodeList(codeTypeId, addBlankItem, False)
    End Function

    Public Function GetCodeList(ByVal codeTypeId As Integer, ByVal addBlankItem As Boolean, ByVal activeOnly As Boolean) As cCodeType Implements ICodeService.GetCodeList
        Dim codes As ClientList(Of cCode) = _data.CodeTables.First(Function(t) t.Type = codeTypeId).Codes
        Return New cCodeType With {.cCodeList = Pick(codes, If(addBlankItem, New cCode With {.AssignedCd = "", .LongDc = ""}, Nothing), activeOnly, Function(c) c.ActiveIn)}
    End Function

    Public Function GetClinics(ByVal activeOnly As Boolean) As ClientList(Of cClinicList) Implements ILocalAgencyService.GetClinics
        Return Pick(_data.Clinics, Nothing, activeOnly, Function(c) c.ActiveIn)
    End Function

    Public Function GetClinicsInMyLocalAgencies(ByVal activeOnly As Boolean) As ClientList(Of cClinicList) Implements ILocalAgencyService.GetClinicsInMyLocalAgencies
        Return Pick(_data.Clinics.Where(Function(c) c.LA_ID = _data.User.LAID), Nothing, activeOnly, Function(c) c.ActiveIn)
    End Function

    Public Function GetMyClinics(ByVal activeOnly As Boolean, ByVal excludeSeparateSnapshotIn As Boolean, ByVal laId As Guid) As ClientList(Of cClinicList) Implements ILocalAgencyService.GetMyClinics
        Return Pick(_data.Clinics.Where(Function(c) c.LA_ID = laId AndAlso Not (excludeSeparateSnapshotIn AndAlso c.SeparateSnapshotIn)), Nothing, activeOnly, Function(c) c.ActiveIn)
    End Function

    Public Function GetMyClinics(ByVal activeOnly As Boolean) As ClientList(Of cClinicList) Implements ILocalAgencyService.GetMyClinics
        Return GetClinics(activeOnly)
    End Function

    Public Function GetClinic(ByVal id As Guid) As cClinicList Implements ILocalAgencyService.GetClinic
        Return _data.Clinics.FirstOrDefault(Function(c) c.ID = id)
    End Function

    Public Function GetOrganizations(ByVal clinicId As Guid, ByVal includeInactive As Boolean) As ClientList(Of cOrganizationReadOnly) Implements IOrganizationService.GetOrganizations
        Return Pick(_data.Organizations.Where(Function(o) o.Cln_ID = clinicId), Nothing, Not includeInactive, Function(o) o.Status = "A")
    End Function

    Public Function GetOrganizations(ByVal includeInactive As Boolean) As ClientList(Of cOrganizationReadOnly) Implements IOrganizationService.GetOrganizations
        Return Pick(_data.Organizations, Nothing, Not includeInactive, Function(o) o.Status = "A")
    End Function

    Public Function GetAgencyBFPCs(ByVal laId As Guid, ByVal addBlankItem As Boolean) As ClientList(Of cBFPCReadOnly) Implements IBFPCService.GetAgencyBFPCs
        Return GetAgencyBFPCs(laId, addBlankItem, False)
    End Function

    Public Function GetAgencyBFPCs(ByVal laId As Guid, ByVal addBlankItem As Boolean, ByVal activeOnly As Boolean) As ClientList(Of cBFPCReadOnly) Implements IBFPCService.GetAgencyBFPCs
        Return Pick(_data.BFPCs.Where(Function(b) b.LA_ID = laId), If(addBlankItem, New cBFPCReadOnly, Nothing), activeOnly, Function(b) b.ActiveIn)
    End Function

    Public Function GetClinicEducators(ByVal clinicId As Guid, ByVal addBlankItem As Boolean, ByVal activeOnly As Boolean) As ClientList(Of cClinicEducatorReadOnly) Implements IClinicEducatorService.GetClinicEducators
        Return Pick(_data.Educators.Where(Function(e) e.Cln_ID = clinicId), BlankEducator(addBlankItem), activeOnly, Function(e) e.ActiveIn)
    End Function

    Public Function GetClinicEducators(ByVal addBlankItem As Boolean) As ClientList(Of cClinicEducatorReadOnly) Implements IClinicEducatorService.GetClinicEducators
        Return Pick(_data.Educators, BlankEducator(addBlankItem), False, Function(e) e.ActiveIn)
    End Function
    Private Shared Function BlankEducator(ByVal addBlankItem As Boolean) As cClinicEducatorReadOnly
        Return If(addBlankItem, New cClinicEducatorReadOnly With {.Name = ""}, Nothing)
    End Function
#End Region

#Region "System parameters and sign-in"
    Public Function GetSystemParameter(ByVal name As String) As cSystemParameter Implements ISystemParameterService.GetSystemParameter
        Return _data.SystemParameters.FirstOrDefault(Function(p) p.Name = name)
    End Function

    Public Function GetUserApplicationSetting() As cUserApplicationSettings Implements ILoginService.GetUserApplicationSetting
        Return _data.User
    End Function

    Public Function GetSecurityLevel(ByVal unit As String) As Level Implements ILoginService.GetSecurityLevel
        Dim found As UnitLevel = _data.UnitLevels.FirstOrDefault(Function(u) u.Unit = unit)
        Return If(found Is Nothing, Level.None, found.Security)
    End Function

    Public Function GetUpdatePermissionLevel(ByVal unit As String) As Level Implements ILoginService.GetUpdatePermissionLevel
        Dim found As UnitLevel = _data.UnitLevels.FirstOrDefault(Function(u) u.Unit = unit)
        Return If(found Is Nothing, Level.None, found.Update)
    End Function
#End Region

#Region "Forward-facing ids"
    Public Function GetFamilyForwardFacingID() As Integer Implements IForwardFacingIDService.GetFamilyForwardFacingID
        Return TakeID(_data.FamilyIDs)
    End Function

    Public Function GetMemberForwardFacingID() As Integer Implements IForwardFacingIDService.GetMemberForwardFacingID
        Return TakeID(_data.MemberIDs)
    End Function

    Private Shared Function TakeID(ByVal pool As List(Of Integer)) As Integer
        If pool.Count = 0 Then Return 0
        Dim id As Integer = pool(0)
        pool.RemoveAt(0)
        Return id
    End Function
#End Region

End Class
