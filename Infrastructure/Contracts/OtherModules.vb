Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities
Imports TALMEBEX.OrganizationController.Interface.BusinessEntities
Imports TALMEBEX.BFPCController.Interface.BusinessEntities
Imports TALMEBEX.ClinicEducatorController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities

' The services and entities of the program's other modules that the Family screen uses.
' A list call's addBlankItem puts an empty first item in the list; activeOnly leaves out what
' is no longer active.

Namespace TALMEBEX.CodeController.Interface.Services
    Public Interface ICodeService
        ''' <summary>
        ''' Every code of the code type, active or not.
        ''' </summary>
        Function GetCodeList(ByVal codeTypeId As Integer, ByVal addBlankItem As Boolean) As cCodeType
        Function GetCodeList(ByVal codeTypeId As Integer, ByVal addBlankItem As Boolean, ByVal activeOnly As Boolean) As cCodeType
    End Interface
End Namespace

Namespace TALMEBEX.CodeController.Interface.BusinessEntities
    Public Class cCodeType
        Public Property cCodeList As New ClientList(Of cCode)
    End Class

    Public Class cCode
        Public Property AssignedCd As String
        Public Property LongDc As String
        Public Property ActiveIn As Boolean = True
    End Class
End Namespace

Namespace TALMEBEX.LAClinicCountiesController.Interface.Services
    Public Interface ILocalAgencyService
        ''' <summary>
        ''' Every clinic of the state.
        ''' </summary>
        Function GetClinics(ByVal activeOnly As Boolean) As ClientList(Of cClinicList)
        ''' <summary>
        ''' The clinics of the signed-in user's local agency.
        ''' </summary>
        Function GetClinicsInMyLocalAgencies(ByVal activeOnly As Boolean) As ClientList(Of cClinicList)
        ''' <summary>
        ''' The clinics of the local agency, without the separate-snapshot-in ones when asked.
        ''' </summary>
        Function GetMyClinics(ByVal activeOnly As Boolean, ByVal excludeSeparateSnapshotIn As Boolean, ByVal laId As Guid) As ClientList(Of cClinicList)
        ''' <summary>
        ''' The clinics the signed-in user may work for.
        ''' </summary>
        Function GetMyClinics(ByVal activeOnly As Boolean) As ClientList(Of cClinicList)
        Function GetClinic(ByVal id As Guid) As cClinicList
    End Interface
End Namespace

Namespace TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities
    Public Class cClinicList
        Public Property ID As Guid
        Public Property LA_ID As Guid
        Public Property Name As String
        Public Property SeparateSnapshotIn As Boolean
        Public Property ActiveIn As Boolean = True
    End Class
End Namespace

Namespace TALMEBEX.OrganizationController.Interface.Services
    Public Interface IOrganizationService
        ''' <summary>
        ''' The organizations that serve the clinic, inactive ones too when asked.
        ''' </summary>
        Function GetOrganizations(ByVal clinicId As Guid, ByVal includeInactive As Boolean) As ClientList(Of cOrganizationReadOnly)
        Function GetOrganizations(ByVal includeInactive As Boolean) As ClientList(Of cOrganizationReadOnly)
    End Interface
End Namespace

Namespace TALMEBEX.OrganizationController.Interface.BusinessEntities
    ''' <summary>
    ''' An organization that refers families; WICUseCd tells whether it is used for outreach
    ''' (OUTR), for referrals out of WIC, or both (BOTH).
    ''' </summary>
    Public Class cOrganizationReadOnly
        Public Property ID As Guid
        Public Property Name As String
        Public Property OrganizationTypeCd As String
        Public Property Status As String
        Public Property WICUseCd As String
        Public Property Cln_ID As Guid
    End Class
End Namespace

Namespace TALMEBEX.BFPCController.Interface.Services
    Public Interface IBFPCService
        Function GetAgencyBFPCs(ByVal laId As Guid, ByVal addBlankItem As Boolean) As ClientList(Of cBFPCReadOnly)
        Function GetAgencyBFPCs(ByVal laId As Guid, ByVal addBlankItem As Boolean, ByVal activeOnly As Boolean) As ClientList(Of cBFPCReadOnly)
    End Interface
End Namespace

Namespace TALMEBEX.BFPCController.Interface.BusinessEntities
    ''' <summary>
    ''' A breastfeeding peer counselor of a local agency.
    ''' </summary>
    Public Class cBFPCReadOnly
        Public Property ID As Guid
        Public Property FirstName As String
        Public Property LastName As String
        Public Property LA_ID As Guid
        Public Property ActiveIn As Boolean = True

        Public ReadOnly Property FirstLastName As String
            Get
                Return (FirstName & " " & LastName).Trim()
            End Get
        End Property
    End Class
End Namespace

Namespace TALMEBEX.ClinicEducatorController.Interface.Services
    Public Interface IClinicEducatorService
        Function GetClinicEducators(ByVal clinicId As Guid, ByVal addBlankItem As Boolean, ByVal activeOnly As Boolean) As ClientList(Of cClinicEducatorReadOnly)
        ''' <summary>
        ''' Every educator of every clinic.
        ''' </summary>
        Function GetClinicEducators(ByVal addBlankItem As Boolean) As ClientList(Of cClinicEducatorReadOnly)
    End Interface
End Namespace

Namespace TALMEBEX.ClinicEducatorController.Interface.BusinessEntities
    Public Class cClinicEducatorReadOnly
        Public Property ID As Guid
        Public Property Name As String
        Public Property Cln_ID As Guid
        Public Property ActiveIn As Boolean = True
    End Class
End Namespace

Namespace TALMEBEX.SystemParameterController.Interface.Services
    Public Interface ISystemParameterService
        ''' <summary>
        ''' The parameter of that name, or Nothing.
        ''' </summary>
        Function GetSystemParameter(ByVal name As String) As cSystemParameter
    End Interface
End Namespace

Namespace TALMEBEX.SystemParameterController.Interface.BusinessEntities
    Public Class cSystemParameter
        Public Property Name As String
        Public Property CharacterValue As String
    End Class
End Namespace

Namespace TALMEBEX.LoginController.Interface.Services
    ''' <summary>
    ''' The signed-in user: settings and security levels by unit.
    ''' </summary>
    Public Interface ILoginService
        Function GetUserApplicationSetting() As cUserApplicationSettings
        ''' <summary>
        ''' How far the user may see the unit; None hides it.
        ''' </summary>
        Function GetSecurityLevel(ByVal unit As String) As Level
        ''' <summary>
        ''' Where the user may change the unit's data: None nowhere, Self the own clinic, Supervisor
        ''' the own local agency, Cap and Full everywhere.
        ''' </summary>
        Function GetUpdatePermissionLevel(ByVal unit As String) As Level
    End Interface
End Namespace

Namespace TALMEBEX.ForwardFacingIDController.Interface.Services
    ''' <summary>
    ''' Hands out each forward-facing id once; 0 when none is left.
    ''' </summary>
    Public Interface IForwardFacingIDService
        Function GetFamilyForwardFacingID() As Integer
        Function GetMemberForwardFacingID() As Integer
    End Interface
End Namespace

Namespace TALMEBEX.ErrorMessageController.Interface.Services
    ''' <summary>
    ''' The shell's error list.
    ''' </summary>
    Public Interface IErrorMessageService
        ''' <summary>
        ''' Replaces the messages shown; an empty list clears it.
        ''' </summary>
        Sub DisplayErrorMessages(ByVal messages As IList(Of String))
    End Interface
End Namespace
