' Controls display power, backlight and idle sleep through coredll calls. PowerOff and PowerOn
' send power-management escapes to the screen's device context. PowerOff falls back to
' ToggleBackLight when the set fails or the display still reads as on. ToggleBackLight switches
' the BKL1: backlight between full power and off, keeping one power-requirement handle in the
' shared bkLightReq. PreventSleepMode starts or stops a shared timer that resets the system idle
' timer every 30 seconds, and IsPreventionOn reports which state is active.
Imports System.Runtime.InteropServices

Public Class DeviceSleep

#Region "Win API"
    ''' <summary>
    ''' Called from ResetIdleTimer on each timer tick to postpone idle sleep.
    ''' </summary>
    Private Declare Sub SystemIdleTimerReset Lib "coredll.dll" ()

#End Region

#Region "Screen ON/OFF"

    Private Declare Unicode Function GetDC Lib "coredll.dll" Alias "GetDC" (ByVal hwnd As IntPtr) As IntPtr
    Private Declare Unicode Function ReleaseDC Lib "coredll.dll" Alias "ReleaseDC" (ByVal hwnd As IntPtr, ByVal hDC As IntPtr) As IntPtr

    ''' <summary>
    ''' Escape codes passed as nEscape; QUERYESCSUPPORT asks whether the escape code given as input
    ''' is supported.
    ''' </summary>
    Private Const QUERYESCSUPPORT As Integer = 8
    Private Const GETVFRAMEPHYSICAL As Integer = 6144
    Private Const GETVFRAMELEN As Integer = 6145
    Private Const DBGDRIVERSTAT As Integer = 6146
    Private Const SETPOWERMANAGEMENT As Integer = 6147
    Private Const GETPOWERMANAGEMENT As Integer = 6148

    ''' <summary>
    ''' Sequential layout makes the fields marshal in declared order as one block.
    ''' </summary>
    <StructLayoutAttribute(LayoutKind.Sequential)> _
    Private Structure VideoPowerManagement
        Public Length As UInt32
        Public DPMSVersion As UInt32
        Public PowerState As VideoPowerState
        Public Sub Initialize()
            ' Length must hold the structure's own size: three 4-byte fields give 12.
            Length = CUInt(Marshal.SizeOf(Me))
            DPMSVersion = 1
        End Sub
    End Structure


    Public Enum VideoPowerState As Integer
        VideoPowerOn = 1
        VideoPowerStandBy = 2
        VideoPowerSuspend = 3
        VideoPowerOff = 4
    End Enum


    ''' <summary>
    ''' This overload passes a single integer by reference and is used for the support query.
    ''' </summary>
    Private Declare Unicode Function ExtEscapeSet Lib "coredll.dll" Alias "ExtEscape" (ByVal hdc As IntPtr, _
ByVal nEscape As Integer, _
ByVal cbInput As Integer, _
ByRef lpszInData As Integer, _
ByVal cbOutput As Integer, _
ByVal lpszOutData As IntPtr) As Integer


    ''' <summary>
    ''' This overload passes the structure in and out and is used to set and read the power state.
    ''' </summary>
    Private Declare Unicode Function ExtEscapeSet Lib "coredll.dll" Alias "ExtEscape" (ByVal hdc As IntPtr, _
ByVal nEscape As Integer, _
ByVal cbInput As Integer, _
ByRef lpszInData As VideoPowerManagement, _
ByVal cbOutput As Integer, _
ByRef lpszOutData As VideoPowerManagement) As Integer


    Public Shared Sub PowerOff()
        Dim hDC As IntPtr = GetDC(IntPtr.Zero)

        ' SizeOf of a boxed Integer gives an input length of 4 bytes; a result of 0 means the set
        ' escape is unsupported.
        If ExtEscapeSet(hDC, QUERYESCSUPPORT, Marshal.SizeOf(SETPOWERMANAGEMENT), SETPOWERMANAGEMENT, 0, IntPtr.Zero) = 0 Then
            MessageBox.Show("Sorry, your device doesn't support software screen power off.")
        Else
            Dim pwr As New VideoPowerManagement
            pwr.Initialize()
            pwr.PowerState = VideoPowerState.VideoPowerOff
            Dim ret As Integer = ExtEscapeSet(hDC, SETPOWERMANAGEMENT, Marshal.SizeOf(pwr), pwr, 0, New VideoPowerManagement)
            ' Reads the state back into pwr, overwriting the requested Off, so the check below
            ' sees what the driver reports.
            ExtEscapeSet(hDC, GETPOWERMANAGEMENT, 0, New VideoPowerManagement, Marshal.SizeOf(pwr), pwr)
            If ret <= 0 OrElse pwr.PowerState = VideoPowerState.VideoPowerOn Then
                'Some devices require toggle the backlight
                ToggleBackLight()
            End If

        End If
        ' The device context is released on both branches.
        ReleaseDC(IntPtr.Zero, hDC)


    End Sub

    Private Declare Unicode Function SetPowerRequirement Lib "coredll.dll" _
    (ByVal DeviceName As String, ByVal state As PowerState, _
     ByVal dwDeviceFlags As UInt32, ByVal name As IntPtr, _
     ByVal Reserved As ULong) As Integer

    Private Declare Unicode Function ReleasePowerRequirement Lib "coredll.dll" _
            (ByVal hPowerReq As Integer) As Integer

    Private Declare Unicode Function SetDevicePower Lib "coredll.dll" _
    (ByVal DeviceName As String, ByVal dwDeviceFlags As Integer, _
     ByVal state As PowerState) As Integer

    Private Declare Unicode Function GetDevicePower Lib "coredll.dll" _
    (ByVal DeviceName As String, _
     ByVal dwDeviceFlags As Integer, _
     ByRef state As PowerState) As Integer

    Private Const POWER_NAME As Integer = 1
    Private Const POWER_FORCE As Integer = 4096


    ''' <summary>
    ''' Handle from SetPowerRequirement; 0 means none is held or the last request failed.
    ''' </summary>
    Private Shared bkLightReq As Integer

    Public Enum PowerState

        PwrDeviceUnspecified = -1
        D0 = 0 ' Full On: full power, full functionality
        D1 = 1 ' Low Power On: fully functional at low power
        D2 = 2 ' Standby: partially powered
        D3 = 3 ' Sleep: partially powered and auxiliary
        D4 = 4 ' Off: unpowered
        PwrDeviceMaximum = 5
    End Enum

    Public Shared Sub ToggleBackLight()

        Dim currentState As PowerState
        ' A nonzero result is treated as unsupported, and nothing is changed.
        If GetDevicePower("BKL1:", POWER_NAME, currentState) <> 0 Then
            MessageBox.Show("Function not supported by your device.")
            Return
        End If

        ' D0 and D1 count as lit and are switched to D4; any other state is switched to D0.
        If currentState = PowerState.D0 OrElse currentState = PowerState.D1 Then
            ' Releases the earlier requirement so at most one handle is held at a time.
            If bkLightReq <> 0 Then
                ReleasePowerRequirement(bkLightReq)
            End If
            bkLightReq = SetPowerRequirement("BKL1:", PowerState.D4, POWER_NAME, IntPtr.Zero, 0)
            ' Reads the state back, and if the requirement has not taken effect, SetDevicePower
            ' forces the change.
            GetDevicePower("BKL1:", POWER_NAME, currentState)

            If currentState = PowerState.D0 OrElse currentState = PowerState.D1 Then
                SetDevicePower("BKL1:", POWER_NAME, PowerState.D4)
            End If
        Else

            If bkLightReq <> 0 Then
                ReleasePowerRequirement(bkLightReq)
            End If
            bkLightReq = SetPowerRequirement("BKL1:", PowerState.D0, POWER_NAME, IntPtr.Zero, 0)
            GetDevicePower("BKL1:", POWER_NAME, currentState)
            If currentState <> PowerState.D0 AndAlso currentState <> PowerState.D1 Then
                SetDevicePower("BKL1:", POWER_NAME, PowerState.D0)
            End If
        End If

        If bkLightReq = 0 Then
            MessageBox.Show("Function not supported by your device.")
            Return
        End If

    End Sub

    ''' <summary>
    ''' Unlike PowerOff, this neither reads the state back nor falls back to the backlight.
    ''' </summary>
    Public Shared Sub PowerOn()

        Dim hDC As IntPtr = GetDC(IntPtr.Zero)
        If ExtEscapeSet(hDC, QUERYESCSUPPORT, Marshal.SizeOf(SETPOWERMANAGEMENT), SETPOWERMANAGEMENT, 0, IntPtr.Zero) = 0 Then
            MessageBox.Show("Sorry, your device doesn't support software screen power on.")
        Else
            Dim pwr As New VideoPowerManagement
            pwr.Initialize()
            pwr.PowerState = VideoPowerState.VideoPowerOn
            ExtEscapeSet(hDC, SETPOWERMANAGEMENT, Marshal.SizeOf(pwr), pwr, 0, New VideoPowerManagement)
        End If
        ReleaseDC(IntPtr.Zero, hDC)

    End Sub

#End Region

    ''' <summary>
    ''' Mirrors whether noSleepTimer exists.
    ''' </summary>
    Private Shared preventionOn As Boolean = False
    Private Shared noSleepTimer As Threading.Timer = Nothing

    Public Shared Sub PreventSleepMode(ByVal prevent As Boolean)
        ' A repeated call with the current state returns at once, so a second start never creates
        ' a second timer.
        If preventionOn = prevent Then Return
        If prevent Then
            ' A due time of 0 fires the first reset immediately, then every 30000 ms.
            noSleepTimer = New System.Threading.Timer(AddressOf ResetIdleTimer, Nothing, 0, 30000)
        Else
            If Not noSleepTimer Is Nothing Then
                noSleepTimer.Dispose()
                noSleepTimer = Nothing
            End If
        End If
        preventionOn = prevent

    End Sub

    Public Shared ReadOnly Property IsPreventionOn() As Boolean
        Get
            Return preventionOn
        End Get
    End Property

    ''' <summary>
    ''' Runs as a timer callback; exceptions are caught so a failing call does not escape the
    ''' callback.
    ''' </summary>
    Private Shared Sub ResetIdleTimer(ByVal state As Object)
        Try
            SystemIdleTimerReset()
        Catch ex As Exception

        End Try
    End Sub

End Class
