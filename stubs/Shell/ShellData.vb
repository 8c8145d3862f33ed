' Stand-in for the back end's database: the plain XML data file ShellData.xml, read whole
' into memory when the shell starts.
Imports System.IO
Imports System.Xml.Serialization
Imports TALMEBEX.Infrastructure.Interface
Imports TALMEBEX.Infrastructure.Interface.BusinessEntities
Imports TALMEBEX.ClinicServicesDataModule.Interface.BusinessEntities
Imports TALMEBEX.CodeController.Interface.BusinessEntities
Imports TALMEBEX.LAClinicCountiesController.Interface.BusinessEntities
Imports TALMEBEX.OrganizationController.Interface.BusinessEntities
Imports TALMEBEX.BFPCController.Interface.BusinessEntities
Imports TALMEBEX.ClinicEducatorController.Interface.BusinessEntities
Imports TALMEBEX.SystemParameterController.Interface.BusinessEntities

''' <summary>
''' Everything the back-end services answer from.
''' </summary>
Public Class ShellData
    Public Property User As New cUserApplicationSettings
    Public Property UnitLevels As New List(Of UnitLevel)
    Public Property SystemParameters As New List(Of cSystemParameter)
    Public Property CodeTables As New List(Of CodeTable)
    Public Property Clinics As New ClientList(Of cClinicList)
    Public Property Organizations As New ClientList(Of cOrganizationReadOnly)
    Public Property BFPCs As New ClientList(Of cBFPCReadOnly)
    Public Property Educators As New ClientList(Of cClinicEducatorReadOnly)
    ''' <summary>
    ''' Forward-facing ids not yet handed out.
    ''' </summary>
    Public Property FamilyIDs As New List(Of Integer)
    Public Property MemberIDs As New List(Of Integer)
    Public Property Families As New List(Of cBenefitFamily)

    Public Shared Function Load(ByVal path As String) As ShellData
        Using reader As New StreamReader(path)
            Dim data As ShellData = CType(New XmlSerializer(GetType(ShellData)).Deserialize(reader), ShellData)
            data.Families.ForEach(AddressOf LinkMembers)
            Return data
        End Using
    End Function

    ''' <summary>
    ''' A deep copy of the family, so that what is worked on stays apart from what is stored.
    ''' </summary>
    Public Shared Function Copy(ByVal family As cBenefitFamily) As cBenefitFamily
        Dim serializer As New XmlSerializer(GetType(cBenefitFamily))
        Using buffer As New MemoryStream
            serializer.Serialize(buffer, family)
            buffer.Position = 0
            Dim result As cBenefitFamily = CType(serializer.Deserialize(buffer), cBenefitFamily)
            LinkMembers(result)
            Return result
        End Using
    End Function

    Private Shared Sub LinkMembers(ByVal family As cBenefitFamily)
        For Each member As cFamilyMember In family.cFamilyMemberList
            For Each participant As cParticipant In member.cParticipantList
                participant.FamilyMember = member
            Next
        Next
    End Sub
End Class

''' <summary>
''' The signed-in user's levels for one security unit.
''' </summary>
Public Class UnitLevel
    Public Property Unit As String
    Public Property Security As Level
    Public Property Update As Level
End Class

Public Class CodeTable
    Public Property Type As Integer
    Public Property Codes As New ClientList(Of cCode)
End Class
