''' <summary>
''' Declares the form class and adds no members or handlers here.
''' </summary>
Public Class frmGPSView

End Class
