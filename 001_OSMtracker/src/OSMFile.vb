' Loads points of interest from OSM XML files and draws them onto 256-pixel map tiles. The
' constructor loads user-poi.osm and then region.osm; load gathers the lines of each node element
' and passes them to parseOsmNode, which reads lat and lon and hands each tag to parseNodeKey,
' which chooses a category and an icon through IconNameResolve. Nodes from every load pile up in
' NodeList, and only those with a name or a known category are kept. drawOsmLayer projects each
' node onto the requested tile and records that tile's x, y and zoom, which osmInfo reuses to
' hit-test mouse positions, so osmInfo gives meaningful results only after a drawOsmLayer call.
Imports System
Imports System.IO
Imports System.Math
Imports System.Globalization
Imports System.Threading


Public Class OSMFile

    ''' <summary>
    ''' A position in degrees held as Single, filled from a node's lat and lon attributes.
    ''' </summary>
    Public Structure osmPos
        Public latF, lonF As Single
    End Structure

    Public Structure osmWay
        Public name As String
        Public attributes() As String
        Public nodeList() As osmPos
    End Structure

    ''' <summary>
    ''' attributes(0) holds the category tag as key=value, or an empty string when none was seen,
    ''' and later entries hold opening_hours tags; iconFile is relative to iconPath.
    ''' </summary>
    Public Structure osmNode
        Public name As String
        Public position As osmPos
        Public attributes() As String
        Public iconFile As String
    End Structure


    ''' <summary>
    ''' Grows by one element at each node start and shrinks again when that node has neither name
    ''' nor category; it is Nothing until a node is kept, and each load appends to it rather than
    ''' replacing it.
    ''' </summary>
    Private NodeList() As osmNode
    ''' <summary>
    ''' Both paths are joined to file names by plain concatenation, so each must already end with a
    ''' directory separator.
    ''' </summary>
    Private pathName As String
    Private iconPath As String
    ''' <summary>
    ''' Taken for the whole of load, so two loads on different threads cannot append to NodeList at
    ''' the same time.
    ''' </summary>
    Private osmfile_mutex As New Mutex
    ''' <summary>
    ''' Origin tile and zoom of the last drawOsmLayer call; getXYPosition reads tile_z and osmInfo
    ''' reads tile_x and tile_y, so hit-testing uses whichever tile was drawn last.
    ''' </summary>
    Private tile_x, tile_y, tile_z As Integer
    Private Const tileWidth As Integer = 256
    Private Const tileHeight As Integer = 256
    ''' <summary>
    ''' 2^0 through 2^20, the number of tiles along one axis at each zoom, so tile_z must lie
    ''' between 0 and 20.
    ''' </summary>
    Private powerof2() As Integer = _
                    {1, 2, 4, 8, 16, 32, 64, 128, 256, 512, 1024, 2048, _
                     4096, 8192, 16384, 32768, 65536, 131072, 262144, 524288, 1048576}

    ''' <summary>
    ''' Used by str2single so that a period is the decimal separator whatever the machine's locale.
    ''' </summary>
    Public Shared myCultureInfo As New CultureInfo("en-US")

    ''' <summary>
    ''' user-poi is loaded before region, so when both exist and nodes overlap, osmInfo reports the
    ''' region node because later entries win.
    ''' </summary>
    Sub New(ByVal osmPathName As String, ByVal iconPathName As String)
        pathName = osmPathName
        iconPath = iconPathName

        If (File.Exists(pathName & "user-poi.osm")) Then
            load("user-poi")
        End If
        If (File.Exists(pathName & "region.osm")) Then
            load("region")
        End If
    End Sub


    ''' <summary>
    ''' Maps a key=value tag to an icon path relative to iconPath, falling back to defName. Tags
    ''' prefixed tracker= come from drawIcon and are compared in lower case against short type
    ''' words; other tags come from parseNodeKey and must match exactly, case included.
    ''' </summary>
    Private Function IconNameResolve(ByVal tag As String, ByVal defName As String) As String
        Dim iconName As String

        iconName = defName

        ' For example tracker=ATM is lowered to atm and yields money/atm.png, and tracker=max 30
        ' matches the max prefix and yields the restrictions icon.
        If tag.StartsWith("tracker=") Then
            tag = Replace(tag, "tracker=", "").ToLower
            If (tag = "atm") Then
                iconName = "money" & IO.Path.DirectorySeparatorChar & "atm.png"
            ElseIf (tag = "bank") Then
                iconName = "money" & IO.Path.DirectorySeparatorChar & "bank.png"
            ElseIf (tag = "taxi") Then
                iconName = "transport" & IO.Path.DirectorySeparatorChar & "taxi.png"
            ElseIf (tag = "bus") Then
                iconName = "transport" & IO.Path.DirectorySeparatorChar & "bus.png"
            ElseIf (tag = "fuel") Then
                iconName = "vehicle" & IO.Path.DirectorySeparatorChar & "fuel_station.png"
            ElseIf (tag = "hotel") Then
                iconName = "accommodation" & IO.Path.DirectorySeparatorChar & "hotel.png"
            ElseIf (tag = "restaurant") Then
                iconName = "food" & IO.Path.DirectorySeparatorChar & "restaurant.png"
            ElseIf (tag = "fast food") Then
                iconName = "food" & IO.Path.DirectorySeparatorChar & "fastfood.png"
            ElseIf (tag = "shop") Then
                iconName = "shopping.png"
            ElseIf (tag = "supermarket") Then
                iconName = "shopping.png"
            ElseIf (tag = "bakery") Then
                iconName = "shopping" & IO.Path.DirectorySeparatorChar & "groceries" & IO.Path.DirectorySeparatorChar & "bakery.png"
            ElseIf (tag = "butcher") Then
                iconName = "shopping" & IO.Path.DirectorySeparatorChar & "groceries" & IO.Path.DirectorySeparatorChar & "butcher.png"
            ElseIf (tag = "sport") Then
                iconName = "sport.png"
            ElseIf (tag = "pharmacy") Then
                iconName = "health" & IO.Path.DirectorySeparatorChar & "pharmacy.png"
            ElseIf (tag = "viewpoint") Then
                iconName = "sightseeing" & IO.Path.DirectorySeparatorChar & "viewpoint.png"
            ElseIf (tag = "informat.") Then
                iconName = "misc" & IO.Path.DirectorySeparatorChar & "information.png"
            ElseIf (tag.StartsWith("max")) Then
                iconName = "vehicle" & IO.Path.DirectorySeparatorChar & "restrictions.png"
            ElseIf (iconName = defName) Then
                If File.Exists(iconPath & "tracker" & IO.Path.DirectorySeparatorChar & tag & ".png") Then
                    iconName = "tracker" & IO.Path.DirectorySeparatorChar & tag & ".png"
                End If
            End If

        Else
            If (tag = "amenity=atm") Then
                iconName = "money" & IO.Path.DirectorySeparatorChar & "atm.png"
            End If
            If (tag = "amenity=bank") Then
                iconName = "money" & IO.Path.DirectorySeparatorChar & "bank.png"
            End If
            If (tag = "amenity=restaurant") Then
                iconName = "food" & IO.Path.DirectorySeparatorChar & "restaurant.png"
            End If
            If (tag = "amenity=fast_food") Then
                iconName = "food" & IO.Path.DirectorySeparatorChar & "fastfood.png"
            End If
            If (tag = "amenity=taxi") Then
                iconName = "transport" & IO.Path.DirectorySeparatorChar & "taxi.png"
            End If
            If (tag = "amenity=bus_station") Then
                iconName = "transport" & IO.Path.DirectorySeparatorChar & "bus.png"
            End If
            If (tag = "highway=fuel") Then
                iconName = "vehicle" & IO.Path.DirectorySeparatorChar & "fuel_station.png"
            End If
            If (tag = "tourism=information") Then
                iconName = "misc" & IO.Path.DirectorySeparatorChar & "information.png"
            End If
            If (tag = "tourism=viewpoint") Then
                iconName = "sightseeing" & IO.Path.DirectorySeparatorChar & "viewpoint.png"
            End If
            If (tag = "tourism=hotel") Then
                iconName = "accommodation" & IO.Path.DirectorySeparatorChar & "hotel.png"
            End If
            ' Matches only a shop tag with an empty value; shop values not listed here keep the
            ' default that parseNodeKey passes, shopping.png.
            If (tag = "shop=") Then
                iconName = "shopping.png"
            End If
            If (tag = "shop=supermarket") Then
                iconName = "shopping.png"
            End If
            If (tag = "shop=bakery") Then
                iconName = "shopping" & IO.Path.DirectorySeparatorChar & "groceries" & IO.Path.DirectorySeparatorChar & "bakery.png"
            End If
            If (tag = "shop=butcher") Then
                iconName = "shopping" & IO.Path.DirectorySeparatorChar & "groceries" & IO.Path.DirectorySeparatorChar & "butcher.png"
            End If
            If (tag = "sport=multi") Then
                iconName = "sport.png"
            End If
            ' Any maxspeed value, such as maxspeed=50, gives the restrictions icon; tags matched
            ' nowhere here, such as place=city, return defName, here places.png.
            If (tag.StartsWith("maxspeed=")) Then
                iconName = "vehicle" & IO.Path.DirectorySeparatorChar & "restrictions.png"
            End If

        End If

        Return iconName

    End Function


    ''' <summary>
    ''' Applies one tag to node idxNode. A name sets the label; each category key overwrites
    ''' attributes(0) with key=value and recomputes the icon with a category default, so with
    ''' several category tags the last one read wins.
    ''' </summary>
    Private Sub parseNodeKey(ByVal idxNode As Integer, ByVal strKey As String, ByVal strValue As String)
        Dim idx As Integer

        idx = idxNode
        If (strKey = "name") Then
            NodeList(idx).name = strValue
        ElseIf (strKey = "place") Then
            NodeList(idx).attributes(0) = strKey & "=" & strValue
            NodeList(idx).iconFile = IconNameResolve(NodeList(idx).attributes(0), "places.png")
        ElseIf (strKey = "shop") Then
            NodeList(idx).attributes(0) = strKey & "=" & strValue
            NodeList(idx).iconFile = IconNameResolve(NodeList(idx).attributes(0), "shopping.png")
        ElseIf (strKey = "tourism") Then
            NodeList(idx).attributes(0) = strKey & "=" & strValue
            NodeList(idx).iconFile = IconNameResolve(NodeList(idx).attributes(0), "sightseeing.png")
        ElseIf (strKey = "historic") Then
            NodeList(idx).attributes(0) = strKey & "=" & strValue
            NodeList(idx).iconFile = IconNameResolve(NodeList(idx).attributes(0), "sightseeing.png")
        ElseIf (strKey = "highway") Then
            NodeList(idx).attributes(0) = strKey & "=" & strValue
            NodeList(idx).iconFile = IconNameResolve(NodeList(idx).attributes(0), "transport.png")
        ElseIf (strKey = "railway") Then
            NodeList(idx).attributes(0) = strKey & "=" & strValue
            NodeList(idx).iconFile = IconNameResolve(NodeList(idx).attributes(0), "transport.png")
        ElseIf (strKey = "sport") Then
            NodeList(idx).attributes(0) = strKey & "=" & strValue
            NodeList(idx).iconFile = IconNameResolve(NodeList(idx).attributes(0), "sport.png")
        ElseIf (strKey = "amenity") Then
            NodeList(idx).attributes(0) = strKey & "=" & strValue
            NodeList(idx).iconFile = IconNameResolve(NodeList(idx).attributes(0), "misc.png")
        ElseIf (strKey = "opening_hours") Then
            ReDim Preserve NodeList(idx).attributes(NodeList(idx).attributes.GetLength(0))
            NodeList(idx).attributes(NodeList(idx).attributes.GetLength(0) - 1) = strKey & "=" & strValue
        End If

    End Sub


    ''' <summary>
    ''' For example 48,1372 becomes 48.1372 and parses to the same value under en-US, whether the
    ''' file wrote a comma or a period.
    ''' </summary>
    Private Function str2single(ByVal fStr As String) As Single
        fStr = fStr.Replace(",", ".")

        'depends on regional and language settings
        Return Convert.ToSingle(fStr, myCultureInfo)
    End Function


    ''' <summary>
    ''' Parses the lines of one node element as collected by load. mode is N while inside the node,
    ''' and tag lines are read only in that state.
    ''' </summary>
    Private Sub parseOsmNode(ByVal strContents() As String)
        Dim mode As String = ""
        Dim pos1, pos2 As Integer
        Dim validNode As Boolean
        Dim pKey, pValue As String

        For Each strLine As String In strContents
            ' Each node start appends a blank node and reads lat, then searches for lon after
            ' lat's closing quote; both values must be single-quoted on the start line.
            pos1 = InStr(strLine, "<node id=")
            If (pos1 <> 0) Then
                If (NodeList Is Nothing) Then
                    ReDim NodeList(0)
                Else
                    ReDim Preserve NodeList(NodeList.GetLength(0))
                End If
                mode = "N"
                With NodeList(NodeList.GetLength(0) - 1)
                    .name = ""
                    ReDim .attributes(0) : .attributes(0) = ""
                    ' For <node id='1' lat='52.5' lon='13.4'>, pos1 lands just after lat=' and
                    ' pos2 on the next quote, so Mid returns 52.5.
                    pos1 = InStr(pos1, strLine, "lat='") : pos1 += 5
                    pos2 = InStr(pos1, strLine, "'")
                    .position.latF = str2single(Mid(strLine, pos1, pos2 - pos1))
                    pos1 = pos2 + 1
                    pos1 = InStr(pos1, strLine, "lon='") : pos1 += 5
                    pos2 = InStr(pos1, strLine, "'")
                    .position.lonF = str2single(Mid(strLine, pos1, pos2 - pos1))
                    pos1 = pos2 + 1
                End With
            End If
            ' A node ends at </node>, or at /> on the start line itself; the start-marker test
            ' keeps the /> of a tag line from ending the node.
            pos1 = InStr(strLine, "</node>")
            If (pos1 = 0 And (InStr(strLine, "<node id=")) <> 0) Then pos1 = InStr(strLine, "/>")
            ' The finished node is kept only if it has a name or a category in attributes(0),
            ' otherwise it is removed; a self-closing node has no tags, so it is always dropped.
            If (pos1 <> 0) Then
                validNode = False
                With NodeList(NodeList.GetLength(0) - 1)
                    If (.name <> "") Then validNode = True
                    If (.attributes(0) <> "") Then validNode = True
                End With
                If (validNode = False) Then
                    If (NodeList.GetLength(0) > 1) Then
                        ReDim Preserve NodeList(NodeList.GetLength(0) - 2)
                    Else
                        NodeList = Nothing
                    End If
                End If
                ' Clearing the mode before the tag step below matters, because the node just ended
                ' may already be removed or NodeList set to Nothing.
                mode = " "
            End If

            If (mode = "N") Then
                ' The key must be single-quoted, since the search text includes the quote. The
                ' value starts three characters after v=, skipping v= and its opening quote of
                ' either kind, and ends at the next quote: <tag k='name' v='Dom'/> gives name and
                ' Dom.
                pos1 = InStr(strLine, "<tag k='")
                If (pos1 <> 0) Then
                    pos1 += 8
                    pos2 = InStr(pos1, strLine, "'")
                    If (pos2 = 0) Then pos2 = InStr(pos1, strLine, Chr(34)) 'Chr(34) = '"'
                    pKey = Mid(strLine, pos1, pos2 - pos1)
                    If (pos2 = 0) Then pos2 = InStr(pos1, strLine, Chr(34)) 'Chr(34) = '"'
                    pos1 = InStr(pos2 + 1, strLine, "v=") : pos1 += 3
                    pos2 = InStr(pos1, strLine, "'")
                    If (pos2 = 0) Then pos2 = InStr(pos1, strLine, Chr(34)) 'Chr(34) = '"'
                    pValue = Mid(strLine, pos1, pos2 - pos1)
                    parseNodeKey(NodeList.GetLength(0) - 1, pKey, pValue)
                End If
            End If
        Next

    End Sub


    ''' <summary>
    ''' Reads fileName.osm from pathName line by line and parses each node element; other elements
    ''' are skipped. An error is shown in a message box and ends the load, but nodes parsed before
    ''' it stay in NodeList.
    ''' </summary>
    Public Sub load(ByVal fileName As String)
        Dim pos1 As Integer
        Dim xmlBuffer() As String
        Dim inBuffer As String
        Dim streamIn As StreamReader = Nothing
        osmfile_mutex.WaitOne()
        Try
            streamIn = New StreamReader(New FileStream(pathName & fileName & ".osm", FileMode.Open))

            While streamIn.EndOfStream = False
                inBuffer = streamIn.ReadLine()
                pos1 = InStr(inBuffer, "<node id=")
                If (pos1 > 0) Then
                    ReDim xmlBuffer(0)
                    xmlBuffer(0) = inBuffer
                    ' Reads on until a line holds </node>, or the start line itself closes with
                    ' />; each line read, the closing one included, is added to the buffer.
                    Do
                        pos1 = InStr(inBuffer, "</node>")
                        If (pos1 = 0 And (InStr(inBuffer, "<node id=")) <> 0) Then pos1 = InStr(inBuffer, "/>")
                        If (pos1 = 0) Then
                            inBuffer = streamIn.ReadLine()
                            ReDim Preserve xmlBuffer(xmlBuffer.GetLength(0))
                            xmlBuffer(xmlBuffer.GetLength(0) - 1) = inBuffer
                        End If
                    ' A file that ends inside a node ends the node there.
                    Loop While (pos1 <= 0) AndAlso (inBuffer IsNot Nothing)
                    parseOsmNode(xmlBuffer)
                End If
            End While
        Catch e As Exception
            MsgBox("osm file load error:" & vbCrLf & pathName & fileName & ".osm" & vbCrLf & e.Message)
        Finally
            ' An error, too, closes the file and lets go of the mutex.
            If streamIn IsNot Nothing Then streamIn.Close()
            osmfile_mutex.ReleaseMutex()
        End Try
    End Sub


    ''' <summary>
    ''' Counts nodes kept across every load so far.
    ''' </summary>
    Public Function getNodesCount() As Integer
        getNodesCount = NodeList.GetLength(0)
    End Function


    'local function of drawOsmLayer() and osmInfo()
    'transform node position into xy image location
    Private Sub getXYPosition(ByVal myPos As osmPos, ByVal x As Integer, ByVal y As Integer, _
                              ByRef xpos As Integer, ByRef ypos As Integer)
        ' Web Mercator tile maths at zoom tile_z, taken from the field rather than a parameter: fX
        ' and fY are tile units, offset by origin tile x, y and scaled by 256, so results outside
        ' 0 to 255 fall on neighbouring tiles. At zoom 2, lon 90 gives 270/360*4 = 3 and lat 0
        ' gives (1-0)/2*4 = 2; with origin 3, 1 the pixel is 0, 256.
        Dim fX, fY As Double

        'calculate position in tile cell
        fX = (myPos.lonF + 180.0) / 360.0 * powerof2(tile_z)
        fY = (1.0 - Log(Tan(myPos.latF * PI / 180) + 1 / Cos(myPos.latF * PI / 180)) / PI) / 2 * powerof2(tile_z)
        fX -= x
        fY -= y

        'translate to xy position
        xpos = CInt(fX * tileWidth)
        ypos = CInt(fY * tileHeight)
    End Sub


    'local helper function
    Private Function strEscRepl(ByVal inText As String) As String
        ' Decodes &apos; and &amp;, replacing the first of each per pass and looping until a pass
        ' finds neither: Tom&apos;s &amp; Co becomes Tom's & Co. Other entities stay as written.
        Dim sLoop As String
        Dim p As Integer
        Dim tLoop As Boolean

        sLoop = inText
        Do
            tLoop = True
            p = sLoop.IndexOf("&apos;")
            If (p >= 0) Then
                sLoop = sLoop.Substring(0, p) + "'" + sLoop.Substring(p + 6)
                tLoop = False
            End If
            p = sLoop.IndexOf("&amp;")
            If (p >= 0) Then
                sLoop = sLoop.Substring(0, p) + "&" + sLoop.Substring(p + 5)
                tLoop = False
            End If
        Loop While (tLoop = False)

        Return sLoop
    End Function


    'local function of drawIcon() amd drawOsmLayer()
    Private Sub mapIconDraw(ByVal g As Graphics, ByVal iconName As String, _
                            ByVal posX As Integer, ByVal posY As Integer, _
                            ByVal pName As String, ByVal pAttr1 As String)
        ' Draws the icon centred on posX, posY, or a 5 by 5 grey square centred there when the
        ' name is empty, the file is missing or the bitmap cannot load. The label starts 5 px
        ' right of the point and 4 px above it; every pen, brush, font and bitmap is disposed
        ' within the call.
        Dim gpen As New Drawing.Pen(Color.DarkGray, 1)
        Dim gPoint As Drawing.Point, gY As Single
        Dim mImage As Bitmap
        Dim myString As String
        Dim myBrush As New SolidBrush(Color.Blue)
        Dim myFont As New Font("Arial Unicode MS", 8, FontStyle.Regular)

        If (iconName <> "") Then
            Try
                If (File.Exists(iconPath & iconName) = True) Then
                    mImage = New Bitmap(iconPath & iconName)
                    ' Subtracting half the bitmap size centres it: a 32 by 32 icon at 100, 100 is
                    ' drawn from 84, 84.
                    gPoint.X = posX - CInt(mImage.Width / 2)
                    gPoint.Y = posY - CInt(mImage.Height / 2)
                    g.DrawImage(mImage, gPoint.X, gPoint.Y)
                    mImage.Dispose()
                Else
                    iconName = ""
                End If
            Catch ex As Exception
                'cannot create Bitmap, iconName is cleared
                iconName = ""
            End Try
        End If
        If (iconName = "") Then
            g.DrawRectangle(gpen, posX - 2, posY - 2, 5, 5)
        End If

        If (pName <> "") Then
            myString = strEscRepl(pName)
            gY = posY - 4

            g.DrawString(myString, myFont, myBrush, posX + 5, gY)
        End If
        If (pAttr1.StartsWith("opening_hours")) Then
            ' Skips the 14 characters of opening_hours= and keeps only the hours, drawn one 10 px
            ' line below the name.
            myString = pAttr1.Substring(14)
            gY += 10

            g.DrawString(myString, myFont, myBrush, posX + 5, gY)
        End If
        gpen.Dispose()
        myBrush.Dispose()
        myFont.Dispose()

    End Sub


    ''' <summary>
    ''' iconName is ByRef: when empty it is resolved through the tracker= branch with empty.png as
    ''' default, and the resolved name goes back to the caller, so later calls skip resolution.
    ''' </summary>
    Public Sub drawIcon(ByRef g As Graphics, ByRef iconName As String, _
                        ByVal posX As Integer, ByVal posY As Integer, _
                        ByVal pName As String, ByVal pType As String)

        If (iconName = "") Then
            iconName = IconNameResolve("tracker=" & pType, "empty.png")
        End If
        mapIconDraw(g, iconName, posX, posY, pName, "")
    End Sub


    ''' <summary>
    ''' Stores the tile and zoom for osmInfo, then draws only nodes strictly inside the image, which
    ''' leaves out row and column 0.
    ''' </summary>
    Public Sub drawOsmLayer(ByRef g As Graphics, ByVal tileX As Integer, ByVal tileY As Integer, ByVal tileZoom As Integer, _
                            ByVal tileImageWidth As Integer, ByVal tileImageHeight As Integer)
        Dim i As Integer
        Dim p As Drawing.Brush
        p = New SolidBrush(Color.Pink)

        tile_x = tileX
        tile_y = tileY
        tile_z = tileZoom

        Dim ptX, ptY As Integer

        If (Not NodeList Is Nothing) Then
            For i = 0 To NodeList.GetLength(0) - 1
                getXYPosition(NodeList(i).position, tile_x, tile_y, ptX, ptY)
                'draw the points
                If (ptX > 0 And ptY > 0 And ptX < tileImageWidth And ptY < tileImageHeight) Then
                    ' Below zoom 14 each node is a 3 by 3 pink dot with its top-left corner on the
                    ' point; from zoom 14 up it gets its icon and name.
                    If (tileZoom < 14) Then
                        g.FillEllipse(p, ptX, ptY, 3, 3)
                    Else
                        mapIconDraw(g, NodeList(i).iconFile, ptX, ptY, NodeList(i).name, "")
                    End If
                End If
            Next i
        End If
        p.Dispose()

    End Sub


    ''' <summary>
    ''' Returns the name and attributes of a node within 9 px of the spot on both axes. The spot is
    ''' in the pixels that the last drawOsmLayer call drew, counted from its tile's corner, at its
    ''' zoom. If several nodes match, the last one in NodeList wins.
    ''' </summary>
    Public Function osmInfo(ByVal mouseX As Integer, ByVal mouseY As Integer) As String
        Dim i, ii As Integer
        Dim returnString As String
        Dim offX, offY As Integer
        Dim ptX, ptY As Integer

        returnString = ""
        offX = tile_x
        offY = tile_y
        If (Not NodeList Is Nothing) Then
            For i = 0 To NodeList.GetLength(0) - 1
                getXYPosition(NodeList(i).position, offX, offY, ptX, ptY)
                If ((Abs(mouseX - ptX) < 10) And (Abs(mouseY - ptY) < 10)) Then
                    returnString = NodeList(i).name
                    ' The result is the name followed by each attribute on its own line, such as
                    ' Cafe, amenity=restaurant, opening_hours=Mo-Fr 8-18; a named node without a
                    ' category adds an empty line for attributes(0).
                    For ii = 0 To NodeList(i).attributes.GetLength(0) - 1
                        returnString = returnString & vbCrLf & NodeList(i).attributes(ii)
                    Next
                End If
            Next i
        End If

        osmInfo = returnString
    End Function


End Class
