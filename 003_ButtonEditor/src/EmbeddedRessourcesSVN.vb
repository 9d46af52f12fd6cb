Imports System.IO
Imports System.Reflection
''' <summary>
''' The running program's folder, version and embedded resources. Linked into each program, so the
''' executing assembly is that program.
''' </summary>
Public Module EmbeddedRessourcesSVN

    Public Function GetAppPath() As String
        Dim folder As String = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)
        If Not folder.EndsWith(Path.DirectorySeparatorChar) Then folder &= Path.DirectorySeparatorChar
        Return folder
    End Function

    Public Function getAppVersion() As String
        Return Assembly.GetExecutingAssembly().GetName().Version.ToString()
    End Function

    ''' <summary>The resource embedded under that file name, or Nothing when there is none.</summary>
    Public Function GetResourceStream(ByVal fileName As String) As Stream
        Return Assembly.GetExecutingAssembly().GetManifestResourceStream(fileName)
    End Function

End Module
