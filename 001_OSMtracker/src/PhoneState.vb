Imports Microsoft.WindowsMobile.Status

Public Class PhoneState

    Private WithEvents gprsState As SystemState
    Private WithEvents roamingState As SystemState

    ' fire when data state changes
    Public Event DataStateChanged()

    ''' <summary>
    ''' If either SystemState cannot be created, its field stays Nothing and that property never
    ''' raises DataStateChanged.
    ''' </summary>
    Public Sub New()
        Try
            gprsState = New SystemState(SystemProperty.PhoneGprsCoverage)
        Catch ex As Exception

        End Try

        Try
            roamingState = New SystemState(SystemProperty.PhoneRoaming)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' tells us if the device is currently roaming
    ''' </summary>
    Public ReadOnly Property IsRoaming() As Boolean
        Get

            Try
                Return SystemState.PhoneRoaming
            Catch ex As Exception
                ' assume roaming if we fail to find value
                Return True
            End Try
        End Get
    End Property

    ' tells us if we have GPRS coverage
    Public ReadOnly Property HasGPRSCoverage() As Boolean
        Get
            ' Together with the fallback in IsRoaming, a failed read counts as no usable mobile
            ' data.
            Try
                Return SystemState.PhoneGprsCoverage
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property


    ''' <summary>
    ''' Both sources share one event with no arguments, so handlers re-read IsRoaming and
    ''' HasGPRSCoverage themselves.
    ''' </summary>
    Private Sub dataStatus_Changed(ByVal sender As Object, ByVal args As ChangeEventArgs) Handles gprsState.Changed, roamingState.Changed
        RaiseEvent DataStateChanged()
    End Sub

End Class
