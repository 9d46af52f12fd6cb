''' <summary>
''' A dialog form for picking a colour, either from a named list or with red, green and blue
''' sliders, showing the result as the background of a preview panel. Choosing a list entry sets the
''' preview and moves the sliders to match. Moving a slider clears the list selection and rebuilds
''' the preview from the three slider values. The comboBoxChange flag keeps the slider handler from
''' undoing a list choice while the sliders are being updated. SelectedColor reads and writes the
''' preview, and the two menu items close the dialog with OK or Cancel.
''' </summary>
Public Class ColorChooser
    ''' <summary>
    ''' True only while the list handler copies its colour into the sliders, so
    ''' colorSliders_ValueChanged leaves the selection and preview alone during that copy.
    ''' </summary>
    Dim comboBoxChange As Boolean = False

    ''' <summary>
    ''' One packed colour per list entry, indexed directly by the combo box's SelectedIndex, so
    ''' order and count must match the combo box items.
    ''' </summary>
    Dim Shared namedColors() As Integer = {16777216, 6908265, 8421504, _
        11119017, 12632256, 13882323, 14474460, 16119285, 16777215, 12357519, _
        13458524, 10824234, 11674146, 15761536, 8388608, 9109504, 16711680, _
        16775930, 16770273, 16416882, 16737095, 15308410, 16744272, 16729344, _
        16752762, 10506797, 16774638, 9127187, 16032864, 16767673, 13468991, _
        16445670, 16770244, 16747520, 14596231, 13808780, 16444375, 16768685, _
        16772045, 16773077, 16753920, 16113331, 16643558, 16775920, 12092939, _
        16775388, 16766720, 15787660, 16775885, 15657130, 12433259, 16119260, _
        8421376, 16776960, 16777184, 16777200, 7048739, 10145074, 5597999, _
        11403055, 8388352, 8190976, 9419915, 2263842, 3329330, 10025880, _
        25600, 32768, 65280, 15794160, 3050327, 3978097, 65407, 16121850, _
        64154, 6737322, 4251856, 2142890, 4772300, 3100495, 11529966, _
        32896, 35723, 65535, 65535, 14745599, 15794175, 52945, 6266528, _
        11591910, 11393254, 49151, 8900331, 8900346, 4620980, 15792383, _
        2003199, 7372944, 7833753, 11584734, 6591981, 4286945, 1644912, _
        15132410, 128, 139, 205, 255, 16316671, 6970061, 4734347, 8087790, _
        9662683, 9055202, 4915330, 10040012, 9699539, 12211667, 14204888, _
        14524637, 15631086, 8388736, 9109643, 16711935, 16711935, 14315734, _
        13047173, 16716947, 16738740, 16773365, 14381203, 14423100, _
        16761035, 16758465}

    Private Sub namedColorsComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles namedColorsComboBox.SelectedIndexChanged
        ' An index of -1 comes from the slider handler clearing the selection; skipping it avoids
        ' reading the array at -1.
        If Not namedColorsComboBox.SelectedIndex = -1 Then
            ' The inner FromArgb unpacks the integer, and the outer one forces alpha to 255 so the
            ' preview is opaque whatever the top byte held.
            colorPreview.BackColor = Color.FromArgb(255, Color.FromArgb(namedColors(namedColorsComboBox.SelectedIndex)))
            ' Each slider assignment below raises ValueChanged, and this flag stops those events
            ' from resetting the list index to -1.
            comboBoxChange = True
            rSlider.Value = colorPreview.BackColor.R
            gSlider.Value = colorPreview.BackColor.G
            bSlider.Value = colorPreview.BackColor.B
            comboBoxChange = False
        End If
    End Sub

    Public Property SelectedColor() As Color
        Get
            Return colorPreview.BackColor
        End Get
        Set(ByVal value As Color)
            colorPreview.BackColor = value
            ' No flag is set here, so each slider change runs colorSliders_ValueChanged, which
            ' clears the list selection and rebuilds the preview from the sliders.
            rSlider.Value = value.R
            gSlider.Value = value.G
            bSlider.Value = value.B
        End Set
    End Property

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        ' Closing with Cancel tells the caller to ignore SelectedColor.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub colorSliders_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rSlider.ValueChanged, gSlider.ValueChanged, bSlider.ValueChanged
        If Not comboBoxChange Then
            namedColorsComboBox.SelectedIndex = -1
            colorPreview.BackColor = Color.FromArgb(rSlider.Value, gSlider.Value, bSlider.Value)
        End If
    End Sub

    Private Sub menuItem_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItem_OK.Click
        ' With OK, the caller can read the chosen colour from SelectedColor.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
