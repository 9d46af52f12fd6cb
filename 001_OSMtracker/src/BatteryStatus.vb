''' <summary>
''' The battery charge for the title bar.
''' </summary>
Public Class BatteryStatus

    ''' <summary>
    ''' The charge in percent, for example "85%", or "--" when there is no battery or its charge is
    ''' unknown.
    ''' </summary>
    Public Function GetBatteryStatusString() As String
        Dim status As PowerStatus = SystemInformation.PowerStatus
        If (status.BatteryChargeStatus And BatteryChargeStatus.NoSystemBattery) <> 0 _
            OrElse status.BatteryLifePercent < 0 OrElse status.BatteryLifePercent > 1 Then
            Return "--"
        End If
        Return CInt(status.BatteryLifePercent * 100) & "%"
    End Function

End Class
