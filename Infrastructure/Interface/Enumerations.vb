Namespace TALMEBEX.Infrastructure.Interface

    ''' <summary>
    ''' Security level of the signed-in user for a unit, from none up to full.
    ''' </summary>
    Public Enum Level
        None
        Self
        Supervisor
        Cap
        Full
    End Enum

    Public NotInheritable Class Enumerations

        ''' <summary>
        ''' Groups of family alerts to refresh. Flags, so several groups go in one request.
        ''' </summary>
        <Flags()> _
        Public Enum FamilyAlertUpdateData
            Dates = 1
            Endorser = 2
            Members = 4
            SSI = 8
            FAM = 16
            FDI = 32
            FI = 64
            FoodBenefitDenied = 128
        End Enum

        Private Sub New()
        End Sub
    End Class

    ''' <summary>
    ''' What the signed-in user may do with a unit for one local agency and clinic.
    ''' </summary>
    Public Interface IUnitAccess
        ReadOnly Property CanView() As Boolean
        ReadOnly Property CanEdit() As Boolean
    End Interface

    ''' <summary>
    ''' The signed-in user's clinic, local agency and kind of login.
    ''' </summary>
    Public Class cUserApplicationSettings
        Public Property ClinicID As Guid
        Public Property LAID As Guid
        Public Property IsDisconnectedLogin As Boolean
        ''' <summary>
        ''' True when a connected login runs on a clinic's NDT machine.
        ''' </summary>
        Public Property ConnecetdNDT As Boolean
    End Class

End Namespace
