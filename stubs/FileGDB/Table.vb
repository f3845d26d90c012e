' Stand-in for Esri's File Geodatabase API (Esri.FileGDB): Table, RowCollection and FieldInfo hand
' on to a GDAL OpenFileGDB layer (OGR's SQL where-clauses, spatial filter, create and delete).
Namespace Esri.FileGDB
    Public Class Table
        Private ReadOnly Layer As IntPtr
        Public ReadOnly Property FieldInformation As FieldInfo

        Friend Sub New(layer As IntPtr)
            Me.Layer = layer
            FieldInformation = New FieldInfo(layer)
        End Sub

        Public Function Search(subfields As String, whereClause As String, recycling As RowInstance) As RowCollection
            Return Search(subfields, whereClause, Nothing, recycling)
        End Function

        ''' <summary>
        ''' The rows that fit the where-clause and touch the envelope, with the fields named in
        ''' subfields ("*" for all). A table without geometry is not limited by the envelope.
        ''' </summary>
        Public Function Search(subfields As String, whereClause As String, envelope As Envelope, recycling As RowInstance) As RowCollection
            CPLErrorReset()
            If OGR_L_SetAttributeFilter(Layer, If(String.IsNullOrEmpty(whereClause), Nothing, whereClause)) <> 0 Then Throw Failure("The where clause is not valid: " & whereClause, E_FAIL)
            If envelope Is Nothing OrElse OGR_FD_GetGeomFieldCount(OGR_L_GetLayerDefn(Layer)) = 0 Then
                OGR_L_SetSpatialFilter(Layer, IntPtr.Zero)
            Else
                OGR_L_SetSpatialFilterRect(Layer, envelope.xMin, envelope.yMin, envelope.xMax, envelope.yMax)
            End If
            ' All rows are read at once, so that rows can be deleted while the collection is walked.
            Dim fields As FieldInfo = FieldInformation.Subset(subfields)
            Dim rows As New List(Of Row)
            OGR_L_ResetReading(Layer)
            Dim feature As IntPtr = OGR_L_GetNextFeature(Layer)
            Do While feature <> IntPtr.Zero
                ' The recycling argument is ignored, so each feature gets a new Row. Esri's API
                ' with RowInstance.Recycle instead hands back one reused Row object for every
                ' fetched row.
                rows.Add(New Row(feature, fields))
                feature = OGR_L_GetNextFeature(Layer)
            Loop
            Return New RowCollection(rows)
        End Function

        Public Function CreateRowObject() As Row
            Return New Row(OGR_F_Create(OGR_L_GetLayerDefn(Layer)), FieldInformation)
        End Function

        Public Sub Insert(row As Row)
            CPLErrorReset()
            If OGR_L_CreateFeature(Layer, row.Handle) <> 0 Then Throw Failure("The row could not be inserted.", E_FAIL)
            OGR_L_SyncToDisk(Layer)
        End Sub

        ''' <summary>Nothing to release: a GDAL layer belongs to the geodatabase and closes with it.</summary>
        Public Sub Close()
        End Sub

        Public Sub Delete(row As Row)
            CPLErrorReset()
            If OGR_L_DeleteFeature(Layer, OGR_F_GetFID(row.Handle)) <> 0 Then Throw Failure("The row could not be deleted.", E_FAIL)
            OGR_L_SyncToDisk(Layer)
        End Sub
    End Class

    Public Class RowCollection
        Implements IEnumerable(Of Row)
        Private ReadOnly Rows As List(Of Row)

        Friend Sub New(rows As List(Of Row))
            Me.Rows = rows
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of Row) Implements IEnumerable(Of Row).GetEnumerator
            Return Rows.GetEnumerator()
        End Function

        Private Function GetEnumeratorOfObjects() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Rows.GetEnumerator()
        End Function
    End Class

    Public Class FieldInfo
        Private ReadOnly Names As New List(Of String)
        Private ReadOnly Types As New List(Of FieldType)

        Private Sub New()
        End Sub

        ''' <summary>The fields of a layer: the OID, the geometry, then the others in their order.</summary>
        Friend Sub New(layer As IntPtr)
            Dim defn As IntPtr = OGR_L_GetLayerDefn(layer)
            If Text(OGR_L_GetFIDColumn(layer)) <> "" Then Add(Text(OGR_L_GetFIDColumn(layer)), FieldType.esriFieldTypeOID)
            If OGR_FD_GetGeomFieldCount(defn) > 0 Then Add(Text(OGR_L_GetGeometryColumn(layer)), FieldType.esriFieldTypeGeometry)
            For i As Integer = 0 To OGR_FD_GetFieldCount(defn) - 1
                Dim field As IntPtr = OGR_FD_GetFieldDefn(defn, i)
                ' Any GDAL type other than integer, real, date and date-time is reported as
                ' esriFieldTypeString, including GUID text and binary data. So the separate field
                ' types that Esri's API has for GUID, GlobalID and Blob fields never appear in
                ' this FieldInfo.
                Dim type As FieldType = FieldType.esriFieldTypeString
                Select Case OGR_Fld_GetType(field)
                    Case OFTInteger
                        type = If(OGR_Fld_GetSubType(field) = OFSTInt16, FieldType.esriFieldTypeSmallInteger, FieldType.esriFieldTypeInteger)
                    Case OFTReal
                        type = If(OGR_Fld_GetSubType(field) = OFSTFloat32, FieldType.esriFieldTypeSingle, FieldType.esriFieldTypeDouble)
                    Case OFTDate, OFTDateTime
                        type = FieldType.esriFieldTypeDate
                End Select
                Add(Text(OGR_Fld_GetNameRef(field)), type)
            Next
        End Sub

        Private Sub Add(name As String, type As FieldType)
            Names.Add(name)
            Types.Add(type)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Names.Count
            End Get
        End Property

        Public Function GetFieldName(i As Integer) As String
            Return Names(i)
        End Function

        Public Function GetFieldType(i As Integer) As FieldType
            Return Types(i)
        End Function

        Public Function GetFieldType(name As String) As FieldType
            Dim i As Integer = Names.FindIndex(Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
            If i < 0 Then Throw New FileGDBException("The field was not found: " & name, E_FAIL)
            Return Types(i)
        End Function

        ''' <summary>The fields named in a comma-separated list (spaces allowed), or all for "*".</summary>
        Friend Function Subset(subfields As String) As FieldInfo
            If subfields.Trim() = "*" Then Return Me
            Dim wanted As String() = subfields.Split(","c).Select(Function(s) s.Trim()).ToArray()
            Dim result As New FieldInfo
            For i As Integer = 0 To Names.Count - 1
                If wanted.Contains(Names(i), StringComparer.OrdinalIgnoreCase) Then result.Add(Names(i), Types(i))
            Next
            Return result
        End Function
    End Class
End Namespace
