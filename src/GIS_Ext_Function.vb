' Looks up driving distance, driving time and place details from Google Maps web services, stores
' pair results in database tables through DCommon, and keeps each raw directions reply as an XML
' file. FetchJKToJKDistances first calls GetDataFromHDisk to merge earlier reply files into the
' database. It then walks pairs of JK rows, calling GetDistance with retries, adding rows through
' AddDataInto_Datatable and saving each reply as "from-to.xml". GetDataFromHDisk later reads those
' same files back, using Manage_Distance to tag rows with the pair id and convert encoded
' polylines to LINESTRING text. The folder on disk is the only state shared between writing and
' reading, and the file names must match between them.
Imports System.Math
Imports System.IO

Module GIS_Ext_Function
    ''' <summary>
    ''' One decoded polyline point in degrees; Lon is written before Lat when turned into LINESTRING
    ''' text.
    ''' </summary>
    Structure LatLng
        Dim Lat As Double
        Dim Lon As Double
    End Structure

    ''' <summary>
    ''' Sends one synchronous directions request and fills Distance and DrivingTime from the reply.
    ''' On success it also points xml at the parsed reply; otherwise the caller's document is left
    ''' as it was. The return value is CDbl of whatever Distance holds at the end, so "1234" returns
    ''' 1234.0.
    ''' </summary>
    Public Function GetDistance(ByVal FrmLat As Double, ByVal FrmLong As Double, ByVal ToLat As Double, ByVal ToLong As Double, ByRef Distance As String, ByRef DrivingTime As String, ByRef xml As MSXML2.DOMDocument60) As Double
        Dim From_Location, To_Location As String
        Dim node_listd, node_listdu As MSXML2.IXMLDOMNodeList
        Dim ktn As Long
        From_Location = FrmLat & "," & FrmLong
        To_Location = ToLat & "," & ToLong 'http://maps.googleapis.com/maps/api/directions/xml?origin=19.791061,80.435751&destination=19.798429,80.439566&sensor=false

        'Use MSXML object to connect to directions api

        Dim xmlHTTP As New MSXML2.XMLHTTP60
        ' The False argument makes the request synchronous, so send blocks until the reply arrives
        ' and responseText is ready for loadXML.
        xmlHTTP.open("GET", "http://maps.googleapis.com/maps/api/directions/xml?origin=" & From_Location & "&destination=" & To_Location & "&sensor=false", False)
        xmlHTTP.send()

        Dim xmlNew As New MSXML2.DOMDocument60
        xmlNew.loadXML(xmlHTTP.responseText)

        'Working code
        node_listd = xmlNew.selectNodes("//distance/value")

        ' A reply can hold many distance and duration nodes; the code keeps the last one in
        ' document order.
        If node_listd.length >= 1 Then
            ktn = node_listd.length
            Distance = node_listd(ktn - 1).text

            node_listdu = xmlNew.selectNodes("//duration/value")
            ktn = node_listdu.length
            DrivingTime = node_listdu(ktn - 1).text
            xml = xmlNew

        Else
            ' Only a quota reply or an empty reply forces both outputs to 0. Any other failure
            ' leaves them as the caller passed them, so callers set them to 0 first, and the retry
            ' checks in FetchJKToJKDistances compare against "0".
            If xmlNew.xml.Contains("OVER_QUERY_LIMIT") Or xmlNew.xml = "" Then
                ' Assigning 0 to a String stores "0", which is the exact text the retry checks in
                ' FetchJKToJKDistances test for.
                Distance = 0
                DrivingTime = 0
            End If
        End If
        'Driving time in seconds and distance in meters

        node_listd = Nothing
        node_listdu = Nothing
        xmlNew = Nothing
        xmlHTTP = Nothing
        Return CDbl(Distance)

    End Function

    ''' <summary>
    ''' Makes two chained lookups: an autocomplete query for the name, then a details query for the
    ''' first place_id it returns. The results come back only through the ByRef arguments. The
    ''' returned DataSet is always new and empty, except that it is Nothing when the last reply is
    ''' empty or reports OVER_QUERY_LIMIT.
    ''' </summary>
    Public Function GetPlaceDetails(Place_Name As String, ByRef Type1 As String, ByRef Type2 As String, ByRef Admin0 As String, ByRef Admin1 As String, ByRef Admin2 As String, ByRef LocationName As String, ByRef AreaName As String, ByRef VicinityName As String, ByRef Latitude As Double, ByRef Longitude As Double, ByRef PinCode As String, ByRef Place_ID As String) As DataSet
        Dim xmlHTTP1 As MSXML2.XMLHTTP60
        Dim XMLDOM1 As MSXML2.DOMDocument60
        Dim Nodes_List As MSXML2.IXMLDOMNodeList
        Dim ktn As Short
        Dim XMLDataset As DataSet

        XMLDataset = New DataSet

        'This section Reply Quiries from Lat-Long of Place Name
        xmlHTTP1 = New MSXML2.XMLHTTP60

        'Below Paramenter contains Empty-Field for JSON output if possible than try with JSON as it have reply string format is more faster plus easy to read by making Tree and it is compact in less code
        xmlHTTP1.open("GET", "https://maps.googleapis.com/maps/api/place/queryautocomplete/xml?&key=YOUR_GOOGLE_API_KEY&input=" & Uri.EscapeDataString(Place_Name), False)

        ''=============== XML PARSE  ============================
        xmlHTTP1.send() ' 'This is the line that actually sends the request to GoogleServer

        XMLDOM1 = New MSXML2.DOMDocument60
        XMLDOM1.loadXML(xmlHTTP1.responseText)

        Nodes_List = XMLDOM1.selectNodes("//place_id") 'Selected all values from reply string for particular attribute and store into XMlNode list object
        If Nodes_List.length >= 1 Then
            ' Index 0 and index 1 are read without a count check, so the reply must hold at least
            ' two term values.
            LocationName = XMLDOM1.selectNodes("//term/value")(0).text
            AreaName = XMLDOM1.selectNodes("//term/value")(1).text

            'This Section reply quiries are Details for respected Place_ID captured above
            xmlHTTP1.open("GET", "https://maps.googleapis.com/maps/api/place/details/xml?placeid=" & XMLDOM1.selectNodes("//place_id")(0).text & "&key=YOUR_GOOGLE_API_KEY", False)

            ''=============== XML PARSE  ============================
            xmlHTTP1.send() ' 'This is the line that actually sends the request to GoogleServer

            ' The details reply replaces the autocomplete reply. If no place_id was found, the
            ' checks below run against the autocomplete reply instead.
            XMLDOM1 = New MSXML2.DOMDocument60
            XMLDOM1.loadXML(xmlHTTP1.responseText)
        End If

        Nodes_List = XMLDOM1.selectNodes("//long_name") 'Selected all values from reply string for particular attribute and store into XMlNode list object

        If Nodes_List.length >= 1 Then
            Type1 = XMLDOM1.selectNodes("//type")(0).text
            Type2 = XMLDOM1.selectNodes("//type")(1).text

            ' Address parts are taken from the end of the list: with 6 long_name nodes ktn is 6,
            ' so PinCode is index 5, Admin0 4, Admin1 3, Admin2 2 and VicinityName 1. Fewer than 5
            ' nodes would give a negative index.
            ktn = XMLDOM1.selectNodes("//address_component/long_name").length
            PinCode = XMLDOM1.selectNodes("//address_component/long_name")(ktn - 1).text
            Admin0 = XMLDOM1.selectNodes("//address_component/long_name")(ktn - 2).text
            Admin1 = XMLDOM1.selectNodes("//address_component/long_name")(ktn - 3).text
            Admin2 = XMLDOM1.selectNodes("//address_component/long_name")(ktn - 4).text
            VicinityName = XMLDOM1.selectNodes("//address_component/long_name")(ktn - 5).text

            ' The node text is converted to Double by Visual Basic's implicit String-to-Double
            ' conversion.
            Latitude = XMLDOM1.selectNodes("//geometry/location/lat")(0).text
            Longitude = XMLDOM1.selectNodes("//geometry/location/lng")(0).text

            Place_ID = XMLDOM1.selectNodes("//place_id")(0).text
        Else
            If XMLDOM1.xml.Contains("OVER_QUERY_LIMIT") Or XMLDOM1.xml = "" Then
                XMLDataset = Nothing
            End If
        End If

        Nodes_List = Nothing
        XMLDOM1 = Nothing
        xmlHTTP1 = Nothing
        Return XMLDataset
    End Function

    ''' <summary>
    ''' Decodes an encoded polyline string into points. Each character minus 63 gives a 6-bit chunk;
    ''' the low 5 bits are data and bit 0x20 means another chunk follows. Chunks are joined
    ''' low-first in steps of 5 bits. An empty string gives an empty list.
    ''' </summary>
    Public Function DecodePolylineTo_List(ByRef encoded As String) As List(Of LatLng)
        Dim poly As List(Of LatLng) = New List(Of LatLng)
        Dim index As Integer = 0
        Dim lat As Integer = 0
        Dim lng As Integer = 0
        Dim len As Integer = encoded.Length()
        While (index < len)
            Dim result As Integer = 0
            Dim shift As Integer = 0
            Dim b As Integer
            Do
                ' Example: "A" is 65, so b = 2; it is below 0x20, so this single chunk ends the
                ' value with result = 2.
                b = AscW(encoded(index)) - 63
                index += 1
                result = result Or ((b And 31) << shift)
                shift += 5
            Loop While (b >= &H20)
            Dim dlat As Integer
            ' The low bit carries the sign. With result = 2, dlat is 1; with result = 1 (character
            ' "@"), dlat is Not 0, which is -1.
            If ((result And 1) <> 0) Then
                dlat = Not (result >> 1)
            Else
                dlat = (result >> 1)
            End If

            ' Values are deltas from the previous point, so lat and lng are running totals and the
            ' order of points matters.
            lat += dlat

            shift = 0
            result = 0
            Do
                b = (AscW(encoded(index)) - 63)
                index += 1
                result = result Or ((b And &H1F) << shift)
                shift += 5
            Loop While (b >= &H20)
            Dim dlng As Integer
            If ((result And 1) <> 0) Then
                dlng = Not (result >> 1)
            Else
                dlng = (result >> 1)
            End If
            lng += dlng
            Dim p As LatLng = New LatLng()
            ' Integer division with / yields a Double, giving five decimal places: a total of 1
            ' becomes 0.00001.
            p.Lat = lat / 100000
            p.Lon = lng / 100000
            poly.Add(p)
        End While

        Return poly
    End Function

    ''' <summary>
    ''' Joins points as "lon lat" pairs separated by commas, which is the X Y order of WKT. For
    ''' example, (lat 1, lon 2) and (lat 3, lon 4) give "2 1,4 3". An empty list makes Substring
    ''' receive length -1, which throws ArgumentOutOfRangeException.
    ''' </summary>
    Private Function ListToString(List As List(Of LatLng)) As String
        Dim listofstrings = String.Empty
        For i = 0 To List.Count - 1
            listofstrings += List.Item(i).Lon & " " & List.Item(i).Lat & ","
        Next
        Return listofstrings.Substring(0, listofstrings.Length - 1) 'Trailing comma remove
    End Function

    ''' <summary>
    ''' Adds id columns to the tables that ReadXml inferred from one directions reply, then stamps
    ''' every row that has the column. The same DataSet is changed in place and returned. step_id is
    ''' added here but not filled.
    ''' </summary>
    Public Function Manage_Distance(ByVal id As String, ByVal RNDset As DataSet) As DataSet
        DCommon.AddField_InDataSet(RNDset.Tables("distance"), "route_id", "System.String", "", "")
        DCommon.AddField_InDataSet(RNDset.Tables("distance"), "leg_id", "System.String", "", "")
        DCommon.AddField_InDataSet(RNDset.Tables("distance"), "step_id", "System.Double", "", "")

        DCommon.AddField_InDataSet(RNDset.Tables("duration"), "route_id", "System.String", "", "")
        DCommon.AddField_InDataSet(RNDset.Tables("duration"), "leg_id", "System.String", "", "")
        DCommon.AddField_InDataSet(RNDset.Tables("duration"), "step_id", "System.Double", "", "")

        DCommon.AddField_InDataSet(RNDset.Tables("end_location"), "route_id", "System.String", "", "")
        DCommon.AddField_InDataSet(RNDset.Tables("end_location"), "leg_id", "System.String", "", "")
        DCommon.AddField_InDataSet(RNDset.Tables("end_location"), "step_id", "System.Double", "", "")

        DCommon.AddField_InDataSet(RNDset.Tables("start_location"), "route_id", "System.String", "", "")
        DCommon.AddField_InDataSet(RNDset.Tables("start_location"), "leg_id", "System.String", "", "")
        DCommon.AddField_InDataSet(RNDset.Tables("start_location"), "step_id", "System.Double", "", "")

        DCommon.AddField_InDataSet(RNDset.Tables("leg"), "route_id", "System.String", "", "")
        DCommon.AddField_InDataSet(RNDset.Tables("leg"), "leg_id", "System.String", "", "")

        DCommon.AddField_InDataSet(RNDset.Tables("overview_polyline"), "route_id", "System.String", "", "")
        DCommon.AddField_InDataSet(RNDset.Tables("polyline"), "route_id", "System.String", "", "")
        DCommon.AddField_InDataSet(RNDset.Tables("polyline"), "step_id", "System.Double", "", "")

        DCommon.AddField_InDataSet(RNDset.Tables("route"), "route_id", "System.String", "", "")
        DCommon.AddField_InDataSet(RNDset.Tables("step"), "route_id", "System.String", "", "")
        DCommon.AddField_InDataSet(RNDset.Tables("step"), "leg_id", "System.String", "", "")
        DCommon.AddField_InDataSet(RNDset.Tables("step"), "step_id", "System.Double", "", "")

        For Each theTable As DataTable In RNDset.Tables
            For Each tblRow As DataRow In theTable.Rows
                If tblRow.Table.Columns("route_id") IsNot Nothing Then
                    ' The hyphen is dropped, so a pair id "123-345" is stored as "123345" in both
                    ' route_id and leg_id.
                    tblRow("route_id") = id.Replace("-", "")
                End If
                If tblRow.Table.Columns("leg_id") IsNot Nothing Then
                    tblRow("leg_id") = id.Replace("-", "")
                End If
                ' Both polyline tables must have a "points" column holding the encoded string. It
                ' is overwritten with text such as "LINESTRING(2 1,4 3)".
                If theTable.TableName = "polyline" Or theTable.TableName = "overview_polyline" Then
                    tblRow("points") = "LINESTRING(" & ListToString(DecodePolylineTo_List(tblRow("points"))) & ")"
                End If
            Next
        Next

        Return RNDset
    End Function

    ''' <summary>
    ''' Strips relations, keys, auto-increment and unique flags so that rows from many reply files
    ''' can be imported into one DataSet. Without this, the repeated key values that ReadXml infers
    ''' for each file would clash.
    ''' </summary>
    Private Function RemoveConstraintsFromDataset(dset As DataSet) As DataSet
        Dim tindx, indx As Integer
        Dim Dtble As DataTable
        Dim DColm As DataColumn

        ' Relations are removed first because a unique constraint still used by a relation cannot
        ' be removed. The loops run backwards because RemoveAt shifts the later items down.
        For indx = dset.Relations.Count - 1 To 0 Step -1
            dset.Relations.RemoveAt(indx)
        Next

        'Remove the Uniq key and Primary Key from all the tables
        For tindx = dset.Tables.Count - 1 To 0 Step -1
            For Each DColm In dset.Tables(tindx).Columns
                If DColm.AutoIncrement = True Then DColm.AutoIncrement = False
            Next
            dset.Tables(tindx).PrimaryKey = Nothing
            For indx = dset.Tables(tindx).Constraints.Count - 1 To 0 Step -1
                dset.Tables(tindx).Constraints.RemoveAt(indx)
            Next
        Next

        For Each Dtble In dset.Tables
            For Each DColm In Dtble.Columns
                If DColm.Unique = True Then DColm.Unique = False
            Next
        Next


        Return dset
    End Function

    ''' <summary>
    ''' Reads the saved reply files named "from-to.xml" for every pair in JK_to_JK_Distance, merges
    ''' them into one DataSet and saves it through DCommon. Pairs without a file, or with the empty
    ''' file that a failed lookup leaves, are skipped.
    ''' </summary>
    Private Function GetDataFromHDisk()
        Dim tblPairs = New DataTable
        Dim XML_JK_JK_Distances = New DataSet("ABC")

        tblPairs = DCommon.OpenDataTable("JK_to_JK_Distance", "select * from JK_to_JK_Distance", Nothing)

        Dim fstr As String
        Dim tmpDset As DataSet
        For Each rw As DataRow In tblPairs.Rows
            tmpDset = New DataSet

            fstr = rw.Item("frmJK_Ncode") & "-" & rw.Item("toJK_Ncode")
            If File.Exists("C:\GoogleRoadNetwork\" & fstr & ".xml") = True AndAlso New FileInfo("C:\GoogleRoadNetwork\" & fstr & ".xml").Length > 0 Then

                tmpDset.ReadXml("C:\GoogleRoadNetwork\" & fstr & ".xml")
                ' The first readable file sets the schema: its processed DataSet replaces the
                ' empty one named "ABC", and its constraints are then removed in place.
                If XML_JK_JK_Distances.Tables.Count = 0 Then
                    XML_JK_JK_Distances = Manage_Distance(fstr, tmpDset)
                    RemoveConstraintsFromDataset(XML_JK_JK_Distances)

                Else
                    For Each dt As DataTable In Manage_Distance(fstr, tmpDset).Tables
                        ' Later files add rows only to tables that already exist in the merged
                        ' set; a table that first appears in a later file is dropped. ImportRow
                        ' matches columns by name.
                        If XML_JK_JK_Distances.Tables(dt.TableName) IsNot Nothing Then
                            For Each drXML As DataRow In dt.Rows
                                XML_JK_JK_Distances.Tables(dt.TableName).ImportRow(drXML)
                            Next
                        End If
                    Next
                End If
            End If
        Next
        ' All merged rows are written in one call after every pair has been read.
        DCommon.UpdateDataSet(XML_JK_JK_Distances, "", "", False)
        Return Nothing
    End Function

    ''' <summary>
    ''' Writes distance rows for pairs of JK codes. dtstBL is opened with a condition that matches
    ''' no rows, so it works only as a buffer for new rows. Saved reply files are merged first
    ''' through GetDataFromHDisk.
    ''' </summary>
    Public Function FetchJKToJKDistances() As Boolean
        Dim dtstBL As New DataTable
        Dim tblJK As DataTable
        Dim drFrmJK, drtoJK As DataRow
        GetDataFromHDisk()


        dtstBL = DCommon.OpenDataTable("JK_to_JK_Distance", "select * from JK_to_JK_Distance where frmJK_NCode is null", Nothing)
        dtstBL.Columns("ID").AutoIncrement = True
        dtstBL.Columns("ID").AutoIncrementStep = 1

        ' Geom.STY supplies the latitude and Geom.STX the longitude used in the request
        ' coordinates.
        tblJK = DCommon.OpenDataTable("tJKs", "select RC,LC,VC_Name,JK_NCode,JK_Name, Geom.STY lat,Geom.STX long from v_JK_Details_Qry order by JK_NCode", Nothing)

        'File Str = frmJK_Ncode + "-" + ToJK_Nocde + ".xml" Like "123-345.xml"
        Dim mydrs() As DataRow = tblJK.Select("JK_NCode>=64091")

        '======== A to BC ==========
        For Each drFrmJK In mydrs
            Dim JKCntr As Integer = 0

            Dim MyToDrs() As DataRow = tblJK.Select("JK_NCode>=1")
            For Each drtoJK In MyToDrs

                ' Only destinations with a code greater than or equal to the origin are visited,
                ' so each unordered pair is fetched once.
                If drtoJK("JK_NCode") >= drFrmJK("JK_NCode") Then
                    Dim Distance, DrivingTime As String
                    ' Both outputs start as "0", because GetDistance leaves them untouched on some
                    ' failures and the checks below rely on that text.
                    Distance = 0
                    DrivingTime = 0

                    Dim xml As MSXML2.DOMDocument60
                    xml = New MSXML2.DOMDocument60

                    If drFrmJK("JK_NCode") = drtoJK("JK_NCode") Then
                        ' A JK paired with itself gets a single row with zero distance and time,
                        ' with no request and no file.
                        dtstBL = AddDataInto_Datatable(dtstBL, drFrmJK("JK_NCode"), drtoJK("JK_NCode"), 0, 0)
                    Else
                        GetDistance(drFrmJK("Lat"), drFrmJK("Long"), drtoJK("Lat"), drtoJK("Long"), Distance, DrivingTime, xml)

                        'With retry, you're trying some code to see if it works.
                        'If it doesn't work first time, you try it again with a hope that it will.
                        'And you do this a few more times.

                        If Distance = "0" Then
                            System.Threading.Thread.Sleep(500)
                            GetDistance(drFrmJK("Lat"), drFrmJK("Long"), drtoJK("Lat"), drtoJK("Long"), Distance, DrivingTime, xml)
                        End If
                        If Distance = "0" Then
                            System.Threading.Thread.Sleep(800)
                            GetDistance(drFrmJK("Lat"), drFrmJK("Long"), drtoJK("Lat"), drtoJK("Long"), Distance, DrivingTime, xml)
                        End If

                        If Distance = "0" Then
                            System.Threading.Thread.Sleep(1000)
                            GetDistance(drFrmJK("Lat"), drFrmJK("Long"), drtoJK("Lat"), drtoJK("Long"), Distance, DrivingTime, xml)
                        End If

                        If Distance = "0" Then
                            System.Threading.Thread.Sleep(2000) '2second
                            GetDistance(drFrmJK("Lat"), drFrmJK("Long"), drtoJK("Lat"), drtoJK("Long"), Distance, DrivingTime, xml)
                        End If

                        ' One lookup fills both directions, so A-to-B and B-to-A get the same
                        ' distance and time.
                        dtstBL = AddDataInto_Datatable(dtstBL, drFrmJK("JK_NCode"), drtoJK("JK_NCode"), Distance, DrivingTime)
                        dtstBL = AddDataInto_Datatable(dtstBL, drtoJK("JK_NCode"), drFrmJK("JK_NCode"), Distance, DrivingTime)
                        ' The name "from-to.xml" must match what GetDataFromHDisk builds. The file
                        ' holds the reply on success and otherwise the empty document created
                        ' above.
                        xml.save("C:\GoogleRoadNetwork\" & drFrmJK("JK_NCode") & "-" & drtoJK("JK_NCode") & ".xml")

                    End If

                    ' A pause of 200 ms follows every visited pair, including self-pairs.
                    System.Threading.Thread.Sleep(200)

                End If
            Next

            ' Rows are saved once per origin, so an interruption loses at most the current
            ' origin's pairs.
            DCommon.UpdateDataTable(dtstBL, "")
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Appends one pair row to the given table and returns that same table. The ID value is left to
    ''' the auto-increment settings made by the caller.
    ''' </summary>
    Private Function AddDataInto_Datatable(ByVal Data_table As DataTable, FromID As Long, ToID As Long, Distance As String, TravelTime As String) As DataTable
        Dim dRow As DataRow
        dRow = Data_table.NewRow
        dRow("frmJK_NCode") = FromID
        dRow("toJK_NCode") = ToID
        dRow("Distances") = Distance
        dRow("DrivingTime") = TravelTime

        Data_table.Rows.Add(dRow)

        Return Data_table
    End Function

    ''' <summary>
    ''' Fetches one-direction distances between JKs that share an LC, limited to the LC values
    ''' chosen by the literal in the first query. Unlike FetchJKToJKDistances there is no retry, and
    ''' no reply file is written.
    ''' </summary>
    Public Function FetchJKDistancesByLC() As Boolean
        Dim tblLC As DataTable
        Dim dtsBL As New DataTable
        Dim drFrmJK, drLC As DataRow
        Dim tblJK As DataTable

        tblLC = DCommon.OpenDataTable("LC", "select RC, LC from JK_Details_NewRC a where LC in ('South Mumbai & Goa       ') group by RC, LC", Nothing)

        dtsBL = DCommon.OpenDataTable("JK_Distance_RCNew", "select * from JK_Distance_RCNew", Nothing)
        dtsBL.Columns("ID").AutoIncrement = True
        dtsBL.Columns("ID").AutoIncrementStep = 1
        ' The seed continues after the current highest ID reported by GetNextAutoNo, so new rows
        ' do not reuse existing IDs.
        dtsBL.Columns("ID").AutoIncrementSeed = DCommon.GetNextAutoNo("JK_Distance_RCNew", "ID", "") + 1

        For Each drLC In tblLC.Rows
            ' Single quotes in the LC value are doubled so the value stays inside the SQL string
            ' literal.
            tblJK = DCommon.OpenDataTable("tJKs", "select RC,LC,VC_Name,JK_NCode,JK_Name, Geom.STY lat,Geom.STX long from JK_Details_NewRC where LC='" & drLC("LC").ToString().Replace("'", "''") & "' order by JK_NCode", Nothing)

            For Each drFrmJK In tblJK.Rows
                For Each JKDrs As DataRow In tblJK.Rows
                    ' The strict > skips self-pairs and the reverse direction, so each unordered
                    ' pair gets exactly one row.
                    If JKDrs("JK_NCode") > drFrmJK("JK_NCode") Then
                        Dim Distance, DrivingTime As String
                        Distance = 0
                        DrivingTime = 0

                        Dim drTo As DataRow
                        Dim xml As MSXML2.DOMDocument60 = Nothing

                        ' xml is Nothing and is only replaced on success, so the parsed reply is
                        ' simply discarded.
                        GetDistance(drFrmJK("Lat"), drFrmJK("Long"), JKDrs("Lat"), JKDrs("Long"), Distance, DrivingTime, xml)
                        drTo = dtsBL.NewRow()
                        drTo("frmJK_NCode") = drFrmJK("JK_NCode")
                        drTo("toJK_NCode") = JKDrs("JK_NCode")
                        drTo("Distances") = Distance
                        drTo("DrivingTime") = DrivingTime
                        dtsBL.Rows.Add(drTo)

                        If Distance = "0" Then
                            Distance = 0
                        End If

                        'It's suggested you add delay after each 1000 requests
                        System.Threading.Thread.Sleep(1200)
                    End If
                Next
            Next

            ' New rows are saved once per LC, after all of its pairs have been fetched.
            DCommon.UpdateDataTable(dtsBL, "")

        Next

        Return Nothing

    End Function

End Module
