Namespace TALMEBEX.Infrastructure.Interface

    ''' <summary>
    ''' Event arguments that carry one value, such as the remove-menu-items flag of "CloseYourView".
    ''' </summary>
    Public Class EventArgs(Of T)
        Inherits System.EventArgs

        Private ReadOnly _data As T

        Public Sub New(ByVal data As T)
            _data = data
        End Sub

        Public ReadOnly Property Data() As T
            Get
                Return _data
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Event arguments that carry two values, such as the family Guid and family id of
    ''' "Get Family Search ID".
    ''' </summary>
    Public Class EventArgs(Of T1, T2)
        Inherits System.EventArgs

        Private ReadOnly _first As T1
        Private ReadOnly _second As T2

        Public Sub New(ByVal first As T1, ByVal second As T2)
            _first = first
            _second = second
        End Sub

        Public ReadOnly Property First() As T1
            Get
                Return _first
            End Get
        End Property

        Public ReadOnly Property Second() As T2
            Get
                Return _second
            End Get
        End Property
    End Class

End Namespace
