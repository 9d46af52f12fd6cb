' Merges an osmtracker waypoint GPX file into a trackpoint GPX file. The first button asks for a
' track file, then a waypoint file, copies each gpx:wpt element of the second under the first's
' root element, and offers to save the result. The dialogs run in that fixed order, and cancelling
' any of them ends the handler without saving.
Imports System.Xml

Public Class GPXToolMain

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim trackDoc As New xml.XmlDocument
        ' With no resolver, Load does not fetch external DTDs or entities the file references.
        trackDoc.XmlResolver = Nothing
        With OpenFileDialog1
            .Filter = "osmtracker trackpoint gpx-files (*-tp.gpx)|*-tp.gpx"
            .FilterIndex = 2
            .Multiselect = False
        End With

        If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Try
                trackDoc.Load(OpenFileDialog1.FileName)
            Catch ex As Exception
                MsgBox("Could not load file.", MsgBoxStyle.Exclamation)
                Exit Sub
            End Try
            With OpenFileDialog1
                .Filter = "osmtracker waypoint gpx-files (*-wp.gpx)|*-wp.gpx"
                .FilterIndex = 2
                .Multiselect = False
            End With
            If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                Dim waypoints As XmlNodeList
                Try
                    Dim waypointDoc As New xml.XmlDocument
                    waypointDoc.XmlResolver = Nothing
                    waypointDoc.Load(OpenFileDialog1.FileName)

                    ' The XPath query needs the "gpx" prefix mapped to the GPX 1.1 namespace, or
                    ' it would match no elements.
                    Dim ns As New XmlNamespaceManager(trackDoc.NameTable)

                    ns.AddNamespace("gpx", "http://www.topografix.com/GPX/1/1")
                    ns.AddNamespace("xsi", "http://www.w3.org/2001/XMLSchema-instance")
                    ns.AddNamespace("xsi:schemaLocation", "http://www.topografix.com/GPX/1/0 http://www.topografix.com/GPX/1/0/gpx.xsd")

                    waypoints = waypointDoc.SelectNodes("//gpx:wpt", ns)

                    Windows.Forms.Cursor.Current = Cursors.Default
                    MsgBox("start importing nodes: " & waypoints.Count)
                    ' The wait cursor is set only after the count message box closes, so it stays
                    ' in place during the import loop.
                    Windows.Forms.Cursor.Current = Cursors.WaitCursor

                    For Each c As XmlElement In waypoints
                        ' ImportNode with deep set to True copies the element and its children
                        ' into trackDoc. Each copy is appended after the root's existing children.
                        trackDoc.DocumentElement.AppendChild(trackDoc.ImportNode(c, True))
                    Next
                Catch ex As Exception
                    ' This exits before the save dialog, so a partly merged trackDoc is never
                    ' written.
                    MsgBox("Could not load file.", MsgBoxStyle.Exclamation)
                    Exit Sub
                End Try


                With SaveFileDialog1
                    .Filter = "gpx-files (*.gpx)|*.gpx"
                    .FilterIndex = 2
                End With


                If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Try
                        trackDoc.Save(SaveFileDialog1.FileName)
                    Catch ex As Exception
                        MsgBox("Could not save file.", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End Try
                End If

            End If
        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        frmAbout.ShowDialog()
    End Sub
End Class
