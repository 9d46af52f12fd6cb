''' <summary>
''' The battery charge for the title bar.
''' </summary>
Public Class BatteryStatus

    ''' <summary>
    ''' The charge in percent, for example "85%", or "--" when there is no battery or its charge is
    ''' unknown (Mono's X11 driver does not report the power status).
    ''' </summary>
    Public Function GetBatteryStatusString() As String
        Dim status As PowerStatus
        Try
            status = SystemInformation.PowerStatus
        Catch ex As NotImplementedException
            Return "--"
        End Try
        If (status.BatteryChargeStatus And BatteryChargeStatus.NoSystemBattery) <> 0 _
            OrElse status.BatteryLifePercent < 0 OrElse status.BatteryLifePercent > 1 Then
            Return "--"
        End If
        Return CInt(status.BatteryLifePercent * 100) & "%"
    End Function

End Class
