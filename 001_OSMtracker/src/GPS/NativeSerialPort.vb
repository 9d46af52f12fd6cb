' Reads NMEA text from a serial port opened as a device file and passes it to the SerialPort base
' class one line at a time. Connect opens the port for reading and starts a background reader
' thread. It then calls the base Connect, which marks the device connected and opens the NMEA log.
' The reader collects bytes until a line feed, then logs the sentence and hands it to
' ReceivedData. Disconnect closes the handle before running the base disconnect, and the reader
' loop ends once ReadFile returns zero.
Imports System.Runtime.InteropServices

Namespace GPS
'=========================================
'===  N A T I V E   S E R I A L   P O R ===
'=========================================

Public Class NativeSerialPort
    Inherits SerialPort

    ''' <summary>
    ''' Shared by Connect, Disconnect and the reader thread. The thread reads from it until ReadFile
    ''' reports failure.
    ''' </summary>
    Private fileHandle As IntPtr = IntPtr.Zero

    'win32 file constants
    Const GENERIC_READ As Integer = &H80000000
    Const GENERIC_WRITE As Integer = &H40000000
    Const FILE_SHARE_READ As Integer = 1
    Const FILE_SHARE_WRITE As Integer = 2
    Const FILE_ATTRIBUTE_NORMAL As Integer = &H80
    Const OPEN_EXISTING As Integer = 3

    'win32 file imports
    <DllImport("coredll.dll", EntryPoint:="CreateFile", SetLastError:=True)> _
    Private Shared Function CreateFile(ByVal lpFileName As String, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, ByVal lpSecurityAttributes As Integer, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As Integer) As IntPtr
    End Function

    <DllImport("coredll.dll", EntryPoint:="ReadFile", SetLastError:=True)> _
    Private Shared Function ReadFile(ByVal hFile As IntPtr, ByVal byteBuffer() As Byte, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByRef lpOverlapped As Integer) As Integer
    End Function

    Public Sub New(ByRef parser As NMEAParser, ByVal commName As String, ByVal baudrate As Integer)
        MyBase.New(parser, commName, baudrate)
    End Sub

    Private readerThread As Threading.Thread = Nothing

    Public Overrides Function Connect() As Boolean
        If commName = "" Then
            MsgBox("invalid com parameter", MsgBoxStyle.Critical)
            Return False
        End If

        'current implementation: ReadFile (called from another thread) BLOCKS until
        ' first byte available!

        fileHandle = CreateFile(commName & ":", GENERIC_READ, FILE_SHARE_READ Or FILE_SHARE_WRITE, 0, OPEN_EXISTING, FILE_ATTRIBUTE_NORMAL, 0)
        ' CreateFile signals failure with -1, not zero. The name gets a trailing colon, so "COM4"
        ' is opened as "COM4:".
        If fileHandle.ToInt32 = -1 Then
            MsgBox("Error opening com port", MsgBoxStyle.Critical)
            gpsConnected = False
            Return False
        End If

        ' A second thread is started only when none is running. The thread sets readerThread back
        ' to Nothing itself when its loop ends.
        If readerThread Is Nothing Then
            readerThread = New System.Threading.Thread(AddressOf FileReaderThread)
            readerThread.Start()
        End If

        Return MyBase.Connect()
    End Function

    Public Overrides Sub Disconnect()
        If fileHandle <> Nothing Then
            UnmanagedMutex.CloseHandle(fileHandle)
            fileHandle = Nothing
        End If
        MyBase.Disconnect()
    End Sub

    Private Sub FileReaderThread()
        ' The buffer holds 30 bytes (indexes 0 to 29), so a single read returns at most 30 bytes
        ' of a sentence.
        Dim readBytes(29) As Byte

        Dim line As String = ""
        ' The value -1 is nonzero, so the loop runs at least once. It keeps running until ReadFile
        ' returns 0.
        Dim result As Integer = -1
        Dim n As Integer

        'absolutely ReadFile will block until at least the first bytes become available!!!
        While result

            n = 0
            result = ReadFile(fileHandle, readBytes, readBytes.Length, n, 0)

            If result Then
                If n > 0 Then
                    line = line & ArrayToString(readBytes, n)
                    Dim indx As Integer = 0

                    ' InStr is 1-based, and Substring(0, indx) keeps the line feed. For "AB" &
                    ' vbLf & "CD", indx is 3, the sentence is "AB" plus the line feed, and "CD"
                    ' stays in line. Each read takes out at most one sentence.
                    indx = InStr(line, vbLf)

                    If indx > 0 Then
                        Dim sentence As String
                        sentence = line.Substring(0, indx)
                        LogNMEA(sentence)
                        ReceivedData(sentence)
                        line = line.Substring(indx)
                    End If
                End If
            End If
        End While
        readerThread = Nothing
    End Sub

    ''' <summary>
    ''' Turns each byte into one character with Chr, and stops at the byte count that ReadFile
    ''' reported.
    ''' </summary>
    Private Function ArrayToString(ByRef array() As Byte, ByVal len As Integer) As String
        Dim s As String = ""
        Dim i As Integer
        For i = 0 To Math.Min(len - 1, array.Length)
            s = s & Chr(array(i))
        Next i
        Return s
    End Function

End Class
End Namespace
