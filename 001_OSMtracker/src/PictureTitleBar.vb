Imports System.Drawing.Imaging

''' <summary>
''' This class implements a Status bar for OSMTracker
''' It will tell you about connection, fix, current GPS accuracy and current speed data
''' </summary>
Partial Public Class PictureTitleBar
    Inherits System.Windows.Forms.PictureBox

    ' keep a buffer of the bitmap so you only need to update if the data changes
    Private doubleBuffer As Bitmap

    ' fix / connection modes
    Private isFixed As Boolean
    Private isConnected As Boolean

    ' use double as that is what the GPS returns
    Private satellitesInUse As Integer
    Private currentSpeed As Double
    Private currentBearing As Double

    ' is the tracking enabled
    Private trackingEnabled As Boolean


    ''' <summary>
    ''' Struct to represent a status message
    ''' </summary>
    Structure StatusMessage
        Dim Message As String
        ''' <summary>
        ''' Absolute time after which Repaint discards the message.
        ''' </summary>
        Dim TimeOut As DateTime
        Dim DisplayColor As Color
    End Structure

    ' collection of messages we might want to display (last in first out)
    Private messageList As New System.Collections.Generic.List(Of StatusMessage)

    ' outside logo
    Private logo As Bitmap

    ' how many updates have we had? Used to update the screen on the 5th GPS update when not connected
    Private updateCounter As Long

    Private batteryStatus As New BatteryStatus

    ' Set up all the colors we need for the display
    Private backgroundBrush As New SolidBrush(Color.SlateGray)
    Private blackBrush As New SolidBrush(Color.Black)
    Private connectedBrush As New SolidBrush(Color.LightGreen)
    Private connectedPen As New Pen(Color.Green, 1)
    Private connectedActivePen As New Pen(Color.GreenYellow, 1)
    Private connectedActiveNoTrackingPen As New Pen(Color.Orange, 1)
    Private noFixBrush As New SolidBrush(Color.DarkOrange)
    Private noFixPen As New Pen(Color.Black, 1)
    Private noFixActivePen As New Pen(Color.Orange, 1)
    Private noFixActiveNoTrackingPen As New Pen(Color.OrangeRed, 1)
    Private noGpsBrush As New SolidBrush(Color.Black)
    Private noGpsPen As New Pen(Color.DarkRed, 1)
    Private noGpsActivePen As New Pen(Color.Red, 1)

    ' active bar counters to make the bar flicker
    Private barNumber As Integer = 0
    Private bars(4) As Rectangle
    ''' <summary>
    ''' Thresholds for the five bars: bar i is filled when satellitesInUse reaches
    ''' satInUseCounts(i). For example, 5 satellites fill the first three bars.
    ''' </summary>
    Private satInUseCounts() As Integer = New Integer() {2, 3, 4, 6, 8}

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        updateCounter = 0
    End Sub


    ''' <summary>
    ''' repaint if requested
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal pe As PaintEventArgs)
        If (doubleBuffer Is Nothing) Then
            Repaint()
        End If

        pe.Graphics.DrawImage(doubleBuffer, 0, 0)
    End Sub

    ''' <summary>
    ''' don't paint the background as we have already done it
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal pe As PaintEventArgs)
        ' Don't paint, so we don't get the flicker
    End Sub

    ''' <summary>
    ''' just resize the bitmap and then repaint
    ''' </summary>
    ''' <param name="e"></param>
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        ' The base call raises Resize, whose handler drops the buffer, so Repaint(True) then
        ' builds a fresh bitmap at the new size.
        MyBase.OnResize(e)
        Repaint(True)
    End Sub

    ''' <summary>
    ''' Set the color of the text
    ''' </summary>
    ''' <param name="message"></param>
    ''' <param name="timeOut"></param>
    ''' <remarks>you can use the timeout to change the message</remarks>
    Public Sub SetMessage2(ByVal message As String, ByVal displayColor As Color, Optional ByVal timeOut As Int64 = 60)
        Dim currentMessage As StatusMessage
        currentMessage.Message = message
        ' TimeOut is an absolute expiry. A timeOut of 5 keeps the message until 5 seconds after
        ' this call, but removal only happens during a later Repaint.
        currentMessage.TimeOut = DateAdd(DateInterval.Second, timeOut, Now())
        currentMessage.DisplayColor = displayColor
        messageList.Add(currentMessage)
        ' update
        Me.Invalidate()
        ' Invalidate only queues a paint, which runs after this returns and so copies the buffer
        ' that Repaint redraws here.
        Repaint()
    End Sub
    ''' <summary>
    ''' Set the text to be orange
    ''' </summary>
    ''' <param name="message"></param>
    ''' <remarks>more useful as SetMessage mostly uses this color</remarks>
    Public Sub SetMessage(ByVal message As String)
        Dim currentMessage As StatusMessage
        currentMessage.Message = message
        currentMessage.TimeOut = DateAdd(DateInterval.Second, 60, Now())
        currentMessage.DisplayColor = Color.Orange
        messageList.Add(currentMessage)
        ' update
        Me.Invalidate()
        Repaint()
    End Sub

    ''' <summary>
    ''' resets the message if we've got a new one
    ''' </summary>
    ''' <param name="message">the message to reset</param>
    Public Sub ResetMessage(ByVal message As String)
        ' look to see if the message is in the list
        Dim i As Integer
        ' Searches newest first and removes only one match, so older duplicates of the same text
        ' stay in the list.
        For i = messageList.Count - 1 To 0 Step -1
            If messageList.Item(i).Message = message Then
                messageList.RemoveAt(i)
                Repaint()
                Me.Invalidate()
                Exit For
            End If
        Next i
    End Sub


    ''' <summary>
    ''' Updates the display with the new pieces of data
    ''' </summary>
    ''' <param name="fix"></param>
    ''' <param name="con"></param>
    ''' <param name="satellitesInUse"></param>
    ''' <param name="speed"></param>
    ''' <remarks>only redraws if necessary</remarks>
    Public Sub UpdateData(ByVal fix As Boolean, ByVal con As Boolean, ByVal satellitesInUse As Integer, ByVal speed As Double, ByVal bearing As Double, ByVal tracking As Boolean)
        ' count the updates, starting again after the 5th
        updateCounter += 1
        ' The counter runs 1, 2, 3, 4, 0, so every fifth call forces a redraw.
        If updateCounter = 5 Then
            updateCounter = 0
        End If
        Dim same As Boolean
        same = True
        ' Tracking is not compared below, so while disconnected a change to tracking alone shows
        ' only on the fifth update.
        If con OrElse updateCounter = 0 Then
            ' connected - redraw every time so the active bar moves, otherwise redraw on every 5th update
            same = False
        Else
            ' not connected - can possibly skip some updates
            If Not (isFixed = fix) Then
                ' changed fix?
                same = False
            ElseIf Not (isConnected = con) Then
                ' changed conectivity?
                same = False
            ElseIf Not (Me.satellitesInUse = satellitesInUse) Then
                ' changed the number of satellites in use?
                same = False
            ElseIf Not (currentSpeed = speed) Then
                ' changed speed?
                same = False
            ElseIf Not (currentBearing = bearing) Then
                ' changed bearing?
                same = False
            End If
        End If

        ' redraw if anything changed
        If (Not same) Then
            ' Stored values change only on a redraw, so skipped updates are compared against the
            ' last drawn state, not the last received one.
            isFixed = fix
            isConnected = con
            Me.satellitesInUse = satellitesInUse
            currentSpeed = speed
            currentBearing = bearing
            trackingEnabled = tracking
            Repaint()
            Me.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Repaint the titlebar
    ''' </summary>
    ''' <remarks>THIS IS A LITTLE COMPLICATED!</remarks>
    Private Sub Repaint(Optional ByVal resized As Boolean = False)
        ' don't bother if window not shown - so dont paint buffer or check messages hence, on resize we might not repaint
        If Me.Width <= 0 Then Exit Sub

        ' see if we need to redo the buffer
        If doubleBuffer Is Nothing OrElse resized Then
            ' The bitmap matches the control size and the bars are laid out against it, so both
            ' are redone together.
            doubleBuffer = New Drawing.Bitmap(Me.Width, Me.Height, Imaging.PixelFormat.Format32bppRgb)
            RepositionBars() ' realign the bars
            ' no need to fill background as we are going to blit anyway
        End If

        Dim g As Graphics = Graphics.FromImage(doubleBuffer)

        ' Fill the background
        g.FillRectangle(backgroundBrush, 0, 0, Me.Width, Me.Height - 1)

        ' set up the bar colors
        Dim filledBarBrush As SolidBrush
        Dim outlinePen As Pen
        Dim emptyBarBrush As SolidBrush
        Dim activePen As Pen

        ' Set up the variables depending on the state
        If isConnected Then
            ' Filled bars take the state color and unfilled bars blend into the background.
            ' Without a GPS, filled and unfilled bars are both black.
            If isFixed Then
                filledBarBrush = connectedBrush
                emptyBarBrush = backgroundBrush
                outlinePen = connectedPen
                If trackingEnabled Then
                    activePen = connectedActivePen
                Else
                    activePen = connectedActiveNoTrackingPen
                End If
            Else
                filledBarBrush = noFixBrush
                emptyBarBrush = backgroundBrush
                outlinePen = noFixPen
                If trackingEnabled Then
                    activePen = noFixActivePen
                Else
                    activePen = noFixActiveNoTrackingPen
                End If
            End If
        Else
            ' no GPS connection
            filledBarBrush = blackBrush
            emptyBarBrush = noGpsBrush
            outlinePen = noGpsPen
            activePen = noGpsActivePen
        End If

        ' Paint the bars
        Dim i As Integer
        For i = 0 To 4
            If satellitesInUse >= satInUseCounts(i) Then
                g.FillRectangle(filledBarBrush, bars(i))
            Else
                g.FillRectangle(emptyBarBrush, bars(i))
            End If

            ' Draw the outline of the active bar
            If (barNumber = i) AndAlso isConnected Then
                g.DrawRectangle(activePen, bars(i))
            Else
                g.DrawRectangle(outlinePen, bars(i))
            End If
        Next i

        ' check messages to display
        Dim currentMessage As String = ""
        Dim currentColor As Color = Color.White
        ' Only the newest message is checked. Expired ones are popped from the end until a live
        ' one is found, so an expired older message under a live newer one stays until that one
        ' goes.
        While (messageList.Count <> 0)
            ' get the newest message
            Dim newMessage As PictureTitleBar.StatusMessage = messageList.Item(messageList.Count - 1)
            If newMessage.TimeOut < Now() Then
                ' remove a message if it's timed out
                messageList.RemoveAt(messageList.Count - 1)
            Else
                currentMessage = newMessage.Message
                currentColor = newMessage.DisplayColor
                Exit While
            End If
        End While

        ' normal working - get the message
        If currentMessage = "" Then

            If isFixed Then
                Dim spdString As String = ""
                ' Below 30 the speed shows one decimal (12.34 gives "12.3"). From 30 up it is
                ' rounded to whole units (45.6 gives "46").
                If currentSpeed < 30 Then
                    spdString = currentSpeed.ToString("##0.0")
                Else
                    spdString = currentSpeed.ToString("##0")
                End If
                currentMessage = "Spd: " + spdString + " Batt: " + batteryStatus.GetBatteryStatusString
            Else
                If isConnected Then
                    currentMessage = "NOFIX  Batt: " + batteryStatus.GetBatteryStatusString
                Else
                    currentMessage = "NOGPS  Batt: " + batteryStatus.GetBatteryStatusString
                End If
            End If

        End If

        ' draw the logo
        If logo Is Nothing Then
            ' Loaded once and kept for the life of the control.
            logo = New Drawing.Bitmap(EmbeddedRessourcesSVN.GetResourceStream("logo.gif"))
        End If

        ' Centred vertically: a height of 26 with a 16 pixel logo gives y = 5.
        g.DrawImage(logo, 2, (Me.Height - logo.Height) >> 1)

        ' now draw the string
        Dim fontText As New Font("Arial", 10, FontStyle.Bold)
        Dim textBrush As New SolidBrush(currentColor)

        ' dropshadow
        g.DrawString(currentMessage, fontText, blackBrush, 26, 3)
        ' Drawn after the black copy, which sits one pixel right and down, so the shadow lies
        ' behind. An x of 25 leaves room for the logo at x 2.
        g.DrawString(currentMessage, fontText, textBrush, 25, 2)
        ' The background fill stops one row short, so this line owns the bottom pixel row.
        g.DrawLine(noFixPen, 0, Me.Height - 1, Me.Width, Me.Height - 1)
        g.Dispose()
        fontText.Dispose()
        textBrush.Dispose()
        If isConnected Then
            ' next bar
            barNumber += 1
            If barNumber > 4 Then barNumber = 0
        End If

        ' Only the resize path forces an immediate paint; other callers rely on Invalidate.
        If resized Then
            ' write to screen if resized
            Me.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Used to properly resize the control
    ''' </summary>
    Private Sub PictureTitleBar_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Cleared so the next Repaint or OnPaint builds a bitmap of the new size.
        If doubleBuffer IsNot Nothing Then doubleBuffer.Dispose()
        doubleBuffer = Nothing
    End Sub


End Class
