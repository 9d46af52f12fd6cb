Imports System.Runtime.InteropServices

Namespace GPS
'==============================================
'===  I N T E R M E D I A T E    D R I V E R ===
'==============================================

Public Class IntermediateDriver
    Inherits GPSDevice

    ''' <summary>
    ''' Twelve consecutive Integers stand in for the native fixed-size DWORD array, because this
    ''' structure is marshalled field by field. Changing the count changes Marshal.SizeOf and so the
    ''' dwSize sent to the driver.
    ''' </summary>
    Private Structure SatelliteArray
        Public s0, s1, s2, s3, s4, s5, s6, s7, s8, s9, s10, s11 As Integer
    End Structure

    ''' <summary>
    ''' The field order and types must match the native GPS_POSITION layout exactly. PtrToStructure
    ''' copies by position, so an inserted or reordered field shifts every value after it.
    ''' </summary>
    Private Structure _GPS_POSITION
        Public dwVersion As Integer         ' Version of this structure - set to GPS_VERSION_1
        Public dwSize As Integer            ' sizeof(GPS_POSITION) for this version of the structure

        ' Valid Fields
        Public dwValidFields As Integer
        ' Flags
        Public dwFlags As Integer
        Public stUTCTime As SYSTEMTIME
        ' Decimal degrees (positive numbers are north and east of the datum, negative numbers
        ' are south and west of the datum (e.g. Greenwich, England is (51.4769N, 0.0005W;
        ' Sydney, Australia is (-33.8570,-151.2153))
        Public dblLatitude As Double        ' Degrees latitude. North is positive
        Public dblLongitude As Double       ' Degrees longitude. East is positive
        ' Speed over the ground in kilometers per hour
        Public flSpeed As Single
        ' Heading in degrees true
        Public flHeading As Single
        ' Magnetic variation. East is positive
        Public dblMagneticVariation As Double
        ' Altitude (in meters) with regards to sea level
        Public flAltitudeWRTSeaLevel As Single
        ' Altitude (in meters) with regards to ellipsoid
        Public flAltitudeWRTEllipsoid As Single
        ' 0 = Position not available or invalid
        ' 1 = GPS fix (SPS)
        ' 2 = Differential GPS fix
        Public FixQuality As Integer
        ' Manual or automatic fix type
        ' (technically if this is "automatic" then don't use the structure).
        Public FixType As Integer  '   GPS_FIX_TYPE FixType;
        '    2D or 3D fix
        Public SelectionType As Integer ' GPS_SELECTION_MODE SelectionType;
        ' PDOP (ISO 3.9)
        Public flPositionDilutionOfPrecision As Single
        ' HDOP (ISO 3.9)
        Public flHorizontalDilutionOfPrecision As Single
        ' VDOP (ISO 3.9)
        Public flVerticalDilutionOfPrecision As Single
        ' Number of satellites used in solution
        Public dwSatelliteCount As Integer
        ' Satellite IDs of satellites used in solution
        Public rgdwSatellitesUsedPRNs As SatelliteArray ' DWORD[MAX_SATELLITES];
        ' Number of satellites in view
        Public dwSatellitesInView As Integer
        ' Satellite IDs of satellites in view
        Public rgdwSatellitesInViewPRNs As SatelliteArray '   DWORD[MAX_SATELLITES];
        ' References: Elevation array (degrees from horizontal with the antenna). Set to 
        ' -1 if elevation is unknown
        Public rgdwSatellitesInViewElevation As SatelliteArray '   DWORD[MAX_SATELLITES];
        ' Array of degrees azimuth values from true north. Set to -1 if azimuth is unknown
        Public rgdwSatellitesInViewAzimuth As SatelliteArray
        ' Array of signal-to-noise ratio values, in dBHz. Set to -1 if unknown
        Public rgdwSatellitesInViewSignalToNoiseRatio As SatelliteArray
        '     DWORD[MAX_SATELLITES];
    End Structure

    ''' <summary>
    ''' The driver signals hNewLocationData whenever new position data is available; the event
    ''' thread waits on that event.
    ''' </summary>
    Private Declare Unicode Function GPSOpenDevice Lib "gpsapi.dll" Alias "GPSOpenDevice" (ByVal hNewLocationData As IntPtr, ByVal hDeviceStateChange As IntPtr, ByVal szDeviceName As String, ByVal dwFlags As Integer) As IntPtr
    Private Declare Unicode Function GPSCloseDevice Lib "gpsapi.dll" Alias "GPSCloseDevice" (ByVal hGPSDevice As IntPtr) As Integer
    Private Declare Unicode Function CloseHandle Lib "coredll.dll" (ByVal hObject As IntPtr) As Integer
    Private Declare Unicode Function GPSGetPosition Lib "gpsapi.dll" Alias "GPSGetPosition" (ByVal hGPSDevice As IntPtr, ByVal pGPSPosition As IntPtr, ByVal dwMaximumAge As Integer, ByVal dwFlags As Integer) As Integer

    ''' <summary>
    ''' IntPtr.Zero means "not open" for every handle below; Connect and Disconnect test against it.
    ''' </summary>
    Private gpsDeviceHandle As IntPtr = IntPtr.Zero
    Private newPositionHandle As IntPtr = IntPtr.Zero
    Private stopHandle As IntPtr = IntPtr.Zero

    Private eventHandlerThread As Threading.Thread = Nothing

    ''' <summary>
    ''' Set once GPSGetPosition reports code 87. From then on, every poll sends the fixed size
    ''' instead of Marshal.SizeOf.
    ''' </summary>
    Private brokenStructSizeWM6 As Boolean = False

    ''' <summary>
    ''' Does nothing while a device handle is already open. In that case it returns False and raises
    ''' no Connected event.
    ''' </summary>
    Public Overrides Function Connect() As Boolean

        Dim connectSuccess As Boolean
        If gpsDeviceHandle = IntPtr.Zero Then

            'create events for stopping thead
            stopHandle = UnmanagedMutex.CreateEvent(IntPtr.Zero, 0, 0, Nothing)

            'crate event for new GPS driver data
            newPositionHandle = UnmanagedMutex.CreateEvent(IntPtr.Zero, 0, 0, Nothing)

            'Open the GPS device and associate it with the newGPSPositionData event. 
            Dim stateChange As System.IntPtr
            ' Any exception from the native call leaves the handle at Zero, so Connect reports
            ' failure instead of throwing.
            Try
                ' stateChange is never assigned, so no device-state event is registered. A Nothing
                ' device name and flags 0 are passed.
                gpsDeviceHandle = GPSOpenDevice(newPositionHandle, stateChange, Nothing, 0)
            Catch ex As Exception
            End Try

            connectSuccess = gpsDeviceHandle <> IntPtr.Zero
            If connectSuccess Then
                gpsConnected = True

                ' Only one event thread runs; it clears this reference itself when it exits.
                If eventHandlerThread Is Nothing Then
                    eventHandlerThread = New System.Threading.Thread(AddressOf IntermediateEventThread)
                    eventHandlerThread.Start()
                End If

                ' signal connect
                RaiseConnected()
            Else
                gpsConnected = False
                ' No event thread runs to close the two events, so they are closed here.
                CloseHandle(stopHandle)
                CloseHandle(newPositionHandle)
                stopHandle = IntPtr.Zero
                newPositionHandle = IntPtr.Zero
            End If

        End If
        Return connectSuccess

    End Function

    ''' <summary>
    ''' Closes the device first, then signals the stop event. The event thread, not this method,
    ''' closes both event handles; this method waits for it to end, so that a Connect right after
    ''' starts a new thread and the old one closes none of the new handles.
    ''' </summary>
    Public Overrides Sub Disconnect()
        If gpsDeviceHandle <> IntPtr.Zero Then
            GPSCloseDevice(gpsDeviceHandle)
            CloseHandle(gpsDeviceHandle)
            gpsDeviceHandle = IntPtr.Zero
        End If
        If stopHandle <> IntPtr.Zero Then
            UnmanagedMutex.SetEvent(stopHandle)
            Dim eventThread As Threading.Thread = eventHandlerThread
            If eventThread IsNot Nothing AndAlso eventThread IsNot Threading.Thread.CurrentThread Then eventThread.Join()
        End If
        gpsConnected = False
        RaiseDisconnected()
    End Sub

    ''' <summary>
    ''' Waits on the stop event and the new-position event. The handle order sets the returned
    ''' index: 0 is stop, 1 is new data. If both are signalled, WaitForMultipleObjects returns the
    ''' lower index, so stop wins.
    ''' </summary>
    Private Sub IntermediateEventThread()
        Dim stopped As Boolean = False

        Dim handle_array_ptr As IntPtr
        ' Room for two handles, written at offsets 0 and IntPtr.Size below.
        handle_array_ptr = UnmanagedMutex.LocalAlloc(LMEM_ZEROINIT, IntPtr.Size * 2)

        Marshal.WriteInt32(handle_array_ptr, 0, stopHandle.ToInt32)
        Marshal.WriteInt32(handle_array_ptr, IntPtr.Size, newPositionHandle.ToInt32)

        While Not stopped
            ' A timeout of -1 waits with no limit; only the two events wake this thread.
            Dim uiEventIndex As Integer = UnmanagedMutex.WaitForMultipleObjects(2, handle_array_ptr, 0, -1)

            If uiEventIndex = 0 Then
                stopped = True
            ElseIf uiEventIndex = 1 Then
                PollIntermediateDriver()
            End If
        End While

        ' The array must stay allocated for as long as the wait loop uses it.
        UnmanagedMutex.LocalFree(handle_array_ptr)

        'clean up
        If stopHandle <> IntPtr.Zero Then
            CloseHandle(stopHandle)
            stopHandle = IntPtr.Zero
        End If
        If newPositionHandle <> IntPtr.Zero Then
            CloseHandle(newPositionHandle)
            newPositionHandle = IntPtr.Zero
        End If

        ' Clearing the reference lets a later Connect start a fresh thread.
        eventHandlerThread = Nothing
    End Sub

    ''' <summary>
    ''' Bit masks tested against dwValidFields.
    ''' </summary>
    Const GPS_VALID_ALTITUDE_WRT_SEA_LEVEL As Integer = &H40
    Const GPS_VALID_ALTITUDE_WRT_ELLIPSOID As Integer = &H80

    ''' <summary>
    ''' LocalAlloc flag: the memory is filled with zeros.
    ''' </summary>
    Const LMEM_ZEROINIT As Integer = &H40

    ''' <summary>
    ''' Allocates a native buffer of dwSize bytes and copies version and size into it first. The
    ''' driver reads those two fields to decide which layout to fill.
    ''' </summary>
    Private Sub PollIntermediateDriver()
        Dim nativePosition As New _GPS_POSITION
        nativePosition.dwVersion = 1 'GPS_VERSION_1    
        If Not brokenStructSizeWM6 Then
            nativePosition.dwSize = Marshal.SizeOf(nativePosition)
        Else
            ' EnVision Mobile returns bad dwSize value in GPS struct
            nativePosition.dwSize = 376
        End If

        Dim pGPSPosition As IntPtr
        pGPSPosition = UnmanagedMutex.LocalAlloc(LMEM_ZEROINIT, nativePosition.dwSize)
        ' initialize the struct with version & size
        Marshal.StructureToPtr(nativePosition, pGPSPosition, False)

        ' 15000 is the maximum age in milliseconds; data older than 15 s is not accepted from the
        ' driver.
        Dim hResult As Integer = GPSGetPosition(gpsDeviceHandle, pGPSPosition, 15000, 0)

        ' Checking gpsConnected drops a poll that completes after Disconnect.
        If hResult = 0 AndAlso gpsConnected Then
            Dim o As Object
            o = Marshal.PtrToStructure(pGPSPosition, GetType(_GPS_POSITION))

            If o Is Nothing Then
                nativePosition = New _GPS_POSITION()
            Else
                nativePosition = CType(o, _GPS_POSITION)
            End If

            ' FixQuality 0 means no valid position; 1 and 2 are stored directly as the FixType.
            If (nativePosition.FixQuality > 0) Then
                If Not HasFix Then
                    Me.gpsPosition.FixType = nativePosition.FixQuality
                    RaiseFixChanged()
                End If

                ' Only the seconds field is compared, so SyncTime runs once per new second value
                ' rather than on every poll.
                If (Me.gpsPosition.UTCTime.Second <> nativePosition.stUTCTime.wSecond) Then
                    Me.gpsPosition.SetUTCTime(nativePosition.stUTCTime)
                    SyncTime(nativePosition.stUTCTime)
                End If

                Me.gpsPosition.Speed = nativePosition.flSpeed
                Me.gpsPosition.SatelliteCount = nativePosition.dwSatelliteCount

                ' Sea-level altitude is preferred. Otherwise it is derived from the ellipsoid
                ' altitude minus the geoid separation: for example, 100 m ellipsoid with 47 m
                ' separation gives 53 m. If neither is valid, 0 is stored.
                If (nativePosition.dwValidFields And GPS_VALID_ALTITUDE_WRT_SEA_LEVEL) <> 0 Then
                    Me.gpsPosition.AltitudeWRTSeaLevel = nativePosition.flAltitudeWRTSeaLevel
                ElseIf (nativePosition.dwValidFields And GPS_VALID_ALTITUDE_WRT_ELLIPSOID) <> 0 Then
                    Me.gpsPosition.AltitudeWRTSeaLevel = nativePosition.flAltitudeWRTEllipsoid - Height.WGS84Separation(nativePosition.dblLatitude, nativePosition.dblLongitude)
                Else
                    Me.gpsPosition.AltitudeWRTSeaLevel = 0
                End If

                Me.gpsPosition.PositionDilutionOfPrecision = nativePosition.flPositionDilutionOfPrecision
                Me.gpsPosition.HorizontalDilutionOfPrecision = nativePosition.flHorizontalDilutionOfPrecision
                Me.gpsPosition.VerticalDilutionOfPrecision = nativePosition.flVerticalDilutionOfPrecision

                ' PositionChanged fires only when heading, latitude or longitude change. Speed,
                ' altitude and DOP are stored regardless but raise no event on their own.
                If Bearing <> nativePosition.flHeading OrElse Latitude <> nativePosition.dblLatitude OrElse Longitude <> nativePosition.dblLongitude Then
                    Me.gpsPosition.Latitude = nativePosition.dblLatitude
                    Me.gpsPosition.Longitude = nativePosition.dblLongitude
                    Me.gpsPosition.Heading = nativePosition.flHeading

                    RaisePositionChanged()
                End If
            Else
                If HasFix Then
                    Me.gpsPosition.FixType = 0
                    RaiseFixChanged()
                End If
            End If

            lastDataReceivedDate = Now()
        ElseIf hResult = 87 Then
            'ignore this for now, there appear to be some versions of WM6.x which has a broken 
            ' WM6 implementation (the GPS API returns a different struct size in WM6 than in WM5)
            ' (example: EnVision Mobile-2009 running on Samsung Omnia Pro B7330)            
            brokenStructSizeWM6 = True
        End If

        ' The buffer is freed on every path, whether the read succeeded or failed.
        UnmanagedMutex.LocalFree(pGPSPosition)
    End Sub

End Class
End Namespace
