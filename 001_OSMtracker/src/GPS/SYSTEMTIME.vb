Imports System.Runtime.InteropServices

Namespace GPS
''' <summary>
''' The native SYSTEMTIME: eight 16-bit fields in this order.
''' </summary>
<StructLayout(LayoutKind.Sequential)> _
Public Structure SYSTEMTIME
    Public wYear As Short
    Public wMonth As Short
    Public wDayOfWeek As Short
    Public wDay As Short
    Public wHour As Short
    Public wMinute As Short
    Public wSecond As Short
    Public wMilliseconds As Short
End Structure
End Namespace
