''' <summary>
''' Shows a button panel at a chosen simulated screen size and lets the user edit a button by
''' clicking it. The display option handlers set the resolution and orientation fields, then
''' RearrangeDevice reads the panel's width and height from DisplaySizes. A button click opens an
''' editor dialog, then rebuilds the page with the current GPS-fixed state and has the main form
''' refresh its hot keys. Attempts to close the form are cancelled.
''' </summary>
Public Class ButtonPreview

    ''' <summary>
    ''' Indexed as (resolution, orientation, 0 for width or 1 for height), so row and column order
    ''' must match the enum orders; QVGA with Landscape gives {320, 240}.
    ''' </summary>
    Private Shared DisplaySizes(,,) As Integer = {{{176, 220}, {176, 220}, {176, 220}, {176, 220}}, {{240, 320}, {240, 320}, {320, 240}, {320, 240}}, {{480, 640}, {480, 640}, {640, 480}, {640, 480}}, {{240, 240}, {240, 240}, {240, 240}, {240, 240}}, {{1024, 600}, {1024, 600}, {1024, 600}, {1024, 600}}}

    Private Enum Resolutions
        SMARTPHONE
        QVGA
        VGA
        SQVGA
        NETBOOK
    End Enum

    Private Enum Orientations
        Portrait
        PortraitFullscreen
        Landscape
        LandscapeFullscreen
    End Enum

    Private displayResolution As Resolutions = Resolutions.QVGA
    Private displayOrientation As Orientations = Orientations.Landscape

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        'Shows or hides a "GPS fixed" sign.

        Dim ShowGpsFixed As Boolean = CheckBox1.Checked

        ButtonPanel1.SetupPage(ShowGpsFixed)
    End Sub

    Private Sub DisplayResolutionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplayNETBOOK.CheckedChanged, DisplaySmartPhone.CheckedChanged, DisplayVGA.CheckedChanged, DisplaySQVGA.CheckedChanged, DisplayQVGA.CheckedChanged, DisplayLandscape.CheckedChanged, DisplayPortrait.CheckedChanged

        ' Only Portrait or Landscape is ever chosen here; anything other than a checked Landscape
        ' falls back to Portrait.
        If DisplayLandscape.Checked Then
            displayOrientation = Orientations.Landscape
        Else
            displayOrientation = Orientations.Portrait
        End If

        ' If several resolutions were checked, the last test wins; if none is, the previous value
        ' stays.
        If DisplaySmartPhone.Checked Then
            displayResolution = Resolutions.SMARTPHONE
        End If
        If DisplayQVGA.Checked Then
            displayResolution = Resolutions.QVGA
        End If
        If DisplayVGA.Checked Then
            displayResolution = Resolutions.VGA
        End If
        If DisplaySQVGA.Checked Then
            displayResolution = Resolutions.SQVGA
        End If
        If DisplayNETBOOK.Checked Then
            displayResolution = Resolutions.NETBOOK
        End If

        RearrangeDevice()
    End Sub

    Private Sub RearrangeDevice()
        ButtonPanel1.Width = DisplaySizes(displayResolution, displayOrientation, 0)
        ButtonPanel1.Height = DisplaySizes(displayResolution, displayOrientation, 1)
    End Sub

    Private Sub ButtonPanel1_ButtonHitEx(ByRef button As Button) Handles ButtonPanel1.ButtonHitEx
        'Edits the button.

        Dim editor As New EditButton(button)
        editor.ShowDialog(ButtonEditorMain)
        ' ShowDialog blocks until the editor closes, so the page is rebuilt only after the edit is
        ' done.
        ButtonPanel1.SetupPage(CheckBox1.Checked)
        ButtonEditorMain.UpdateHotKeysAndHwButtons()
    End Sub

    Private Sub ButtonPreview_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Cancelling keeps the form open.
        e.Cancel = True

    End Sub
End Class
