Imports System.Runtime.InteropServices

Namespace GPS
''' <summary>
''' coredll.dll's event and memory functions, shared by the drivers that wait on native events.
''' </summary>
Public Class UnmanagedMutex

    Public Declare Unicode Function CreateEvent Lib "coredll.dll" Alias "CreateEventW" (ByVal lpEventAttributes As IntPtr, ByVal bManualReset As Integer, ByVal bInitialState As Integer, ByVal lpName As String) As IntPtr
    Public Declare Function WaitForMultipleObjects Lib "coredll.dll" (ByVal nCount As Integer, ByVal lpHandles As IntPtr, ByVal fWaitAll As Integer, ByVal dwMilliseconds As Integer) As Integer
    Public Declare Function LocalAlloc Lib "coredll.dll" (ByVal uFlags As Integer, ByVal uBytes As Integer) As IntPtr
    Public Declare Function LocalFree Lib "coredll.dll" (ByVal hMem As IntPtr) As IntPtr
    Public Declare Function CloseHandle Lib "coredll.dll" (ByVal hObject As IntPtr) As Integer

    ''' <summary>
    ''' Windows CE has no exported SetEvent: it is EventModify with EVENT_SET.
    ''' </summary>
    Private Declare Function EventModify Lib "coredll.dll" (ByVal hEvent As IntPtr, ByVal func As Integer) As Integer
    Private Const EVENT_SET As Integer = 3

    Public Shared Function SetEvent(ByVal hEvent As IntPtr) As Integer
        Return EventModify(hEvent, EVENT_SET)
    End Function

End Class
End Namespace
