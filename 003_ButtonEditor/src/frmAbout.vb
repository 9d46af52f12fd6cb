Imports System.IO
Imports System.Windows.Forms
Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        LogoPictureBox.Image = My.Application.OpenForms(0).Icon.ToBitmap

        Text = "About " & My.Application.Info.Title
        LabelProductName.Text = My.Application.Info.ProductName
        LabelVersion.Text = "Version " & EmbeddedRessourcesSVN.getAppVersion
        LabelCopyright.Text = My.Application.Info.Copyright
        Try
            ' The relative path resolves against the current working directory; any failure to
            ' open or read the file shows the fixed licence text instead.
            Dim myStreamReader As New StreamReader("COPYING.txt")
            Me.TextBoxDescription.Text = myStreamReader.ReadToEnd()
            myStreamReader.Close()
        Catch ex As Exception
            Me.TextBoxDescription.Text = "Licensed under GPLv3." & vbCrLf & "You can find the license text in the program directory."
        End Try
    End Sub

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
