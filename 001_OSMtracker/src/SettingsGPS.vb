' Dialog for choosing the GPS receiver's port and baud rate. The caller fills the lists with
' PopulateComList, passing the current settings, then shows the form. On OK, the choices are
' copied into the public fields CommName and Baudrate, which the caller reads after
' DialogResult.OK. Picking "Intermediate" as the driver greys out the port and baud controls.
Imports System.Windows.Forms
Public Class SettingsGPS

    Public CommName As String
    Public Baudrate As Integer


    Public Sub PopulateComList(ByVal currentComPort As String, ByVal currentBaudRate As Integer)
        ' Kept when OK finds no baud rate picked.
        Baudrate = currentBaudRate

        'Add available ports to combobox
        Me.cmbComPorts.Items.Clear()

        ' Adds COM0 through COM32 (33 entries) whether or not they exist, and selects the entry
        ' that matches the current port.
        For i As Long = 0 To 32
            Dim strCom As String = "COM" & i
            cmbComPorts.Items.Add(strCom)

            If strCom = currentComPort Then
                cmbComPorts.SelectedIndex = cmbComPorts.Items.Count - 1
            End If
        Next

        'Special ports only valid under Windows Mobile 5.0 and higher
        If IsWindowsMobile5OrHigher() = True Then
            ' GPD1 to GPD9 go after the COM entries, so a GPD port can only be preselected on
            ' these systems.
            For i As Long = 1 To 9
                Dim strGPD As String = "GPD" & i
                cmbComPorts.Items.Add(strGPD)

                If strGPD = currentComPort Then
                    cmbComPorts.SelectedIndex = cmbComPorts.Items.Count - 1
                End If
            Next
        End If

        'Select current baudrate
        For Each strBaud As String In cmbBaudrate.Items
            ' Compares as text, so 4800 matches "4800". An unlisted rate leaves nothing selected.
            If strBaud = CStr(currentBaudRate) Then
                cmbBaudrate.SelectedItem = strBaud
            End If
        Next

    End Sub

    Private Sub drivermodell_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles drivermodell.SelectedIndexChanged
        Dim internalgps As Boolean = False

        ' Only this exact driver text disables the port controls.
        If Me.drivermodell.Text = "Intermediate" Then
            internalgps = True
        End If

        Me.lblGPSport.Enabled = Not (internalgps)
        Me.lblBaudrate.Enabled = Not (internalgps)
        Me.cmbComPorts.Enabled = Not (internalgps)
        Me.cmbBaudrate.Enabled = Not (internalgps)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        CommName = Me.cmbComPorts.Text
        ' Empty or non-numeric baud text keeps the Baudrate set by PopulateComList.
        If IsNumeric(Me.cmbBaudrate.Text) Then Baudrate = CInt(Me.cmbBaudrate.Text)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
