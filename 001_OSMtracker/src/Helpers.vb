''' <summary>
''' Small functions the forms and files share.
''' </summary>
Public Module Helpers

    ''' <summary>
    ''' The text with the XML special characters escaped, for element content and attribute values:
    ''' "a &amp; &lt;b&gt;" becomes "a &amp;amp; &amp;lt;b&amp;gt;".
    ''' </summary>
    Public Function Encode(ByVal text As String) As String
        Return System.Security.SecurityElement.Escape(text)
    End Function

    ''' <summary>
    ''' True only on Windows CE 5 or later, the base of Windows Mobile 5 and higher.
    ''' </summary>
    Public Function IsWindowsMobile5OrHigher() As Boolean
        Return Environment.OSVersion.Platform = PlatformID.WinCE AndAlso Environment.OSVersion.Version.Major >= 5
    End Function

End Module
