' Stand-in for Esri's File Geodatabase API (Esri.FileGDB): a Row is a GDAL OGR feature; its values,
' its nulls and its geometry (as an Esri shape buffer) are read from GDAL and set through it.
Namespace Esri.FileGDB
    Public Class Row
        Friend ReadOnly Handle As IntPtr
        Public ReadOnly Property FieldInformation As FieldInfo

        Friend Sub New(feature As IntPtr, fields As FieldInfo)
            Handle = feature
            FieldInformation = fields
        End Sub

        Protected Overrides Sub Finalize()
            OGR_F_Destroy(Handle)
            MyBase.Finalize()
        End Sub

        Public Function IsNull(name As String) As Boolean
            Select Case FieldInformation.GetFieldType(name)
                Case FieldType.esriFieldTypeOID
                    Return False
                Case FieldType.esriFieldTypeGeometry
                    Return OGR_F_GetGeometryRef(Handle) = IntPtr.Zero
            End Select
            Return OGR_F_IsFieldSetAndNotNull(Handle, Index(name)) = 0
        End Function

        ''' <summary>The value in the .NET type of the field (OID Integer, SmallInteger Short, Date Date...).</summary>
        Default Public ReadOnly Property Item(name As String) As Object
            Get
                If IsNull(name) Then Return DBNull.Value
                Select Case FieldInformation.GetFieldType(name)
                    Case FieldType.esriFieldTypeOID
                        Return CInt(OGR_F_GetFID(Handle))
                    Case FieldType.esriFieldTypeGeometry
                        Return GetGeometry().shapeBuffer
                    Case FieldType.esriFieldTypeSmallInteger
                        Return CShort(OGR_F_GetFieldAsInteger(Handle, Index(name)))
                    Case FieldType.esriFieldTypeInteger
                        Return OGR_F_GetFieldAsInteger(Handle, Index(name))
                    Case FieldType.esriFieldTypeSingle
                        Return CSng(OGR_F_GetFieldAsDouble(Handle, Index(name)))
                    Case FieldType.esriFieldTypeDouble
                        Return OGR_F_GetFieldAsDouble(Handle, Index(name))
                    Case FieldType.esriFieldTypeDate
                        Dim year, month, day, hour, minute, tz As Integer
                        Dim second As Single
                        OGR_F_GetFieldAsDateTimeEx(Handle, Index(name), year, month, day, hour, minute, second, tz)
                        Return New Date(year, month, day, hour, minute, 0).AddSeconds(second)
                End Select
                Return Text(OGR_F_GetFieldAsString(Handle, Index(name)))
            End Get
        End Property

        Public Function GetGeometry() As ShapeBuffer
            Return New ShapeBuffer(OGR_F_GetGeometryRef(Handle))
        End Function

        Public Sub SetDate(name As String, value As Date)
            OGR_F_SetFieldDateTimeEx(Handle, Index(name), value.Year, value.Month, value.Day, value.Hour, value.Minute, CSng(value.Second + value.Millisecond / 1000), 0)
        End Sub

        Public Sub SetInteger(name As String, value As Integer)
            OGR_F_SetFieldInteger(Handle, Index(name), value)
        End Sub

        Public Sub SetShort(name As String, value As Short)
            OGR_F_SetFieldInteger(Handle, Index(name), value)
        End Sub

        Public Sub SetFloat(name As String, value As Single)
            OGR_F_SetFieldDouble(Handle, Index(name), value)
        End Sub

        Public Sub SetString(name As String, value As String)
            OGR_F_SetFieldString(Handle, Index(name), value)
        End Sub

        Public Sub SetDouble(name As String, value As Double)
            OGR_F_SetFieldDouble(Handle, Index(name), value)
        End Sub

        ' GDAL finds the attribute field whatever the case of the name; OID and geometry are not among them.
        Private Function Index(name As String) As Integer
            Dim i As Integer = OGR_F_GetFieldIndex(Handle, name)
            If i < 0 Then Throw New FileGDBException("The field was not found: " & name, E_FAIL)
            Return i
        End Function
    End Class

    ''' <summary>
    ''' A geometry as Esri's shape buffer: the shapefile record of a 2D point (1), multipoint (8),
    ''' polyline (3) or polygon (5), that is type, box, part and point counts, part starts, points.
    ''' </summary>
    Public Class ShapeBuffer
        Public ReadOnly Property geometryType As GeometryType
        Public ReadOnly Property shapeBuffer As Byte()

        Friend Sub New(geometry As IntPtr)
            Dim shapeType As Integer = 0
            Dim points As New List(Of Double)
            Dim starts As New List(Of Integer)
            Me.geometryType = Esri.FileGDB.GeometryType.esriGeometryNull
            If geometry <> IntPtr.Zero Then
                Collect(geometry, points, starts)
                ' Z and M values are dropped here. OGR_GT_Flatten turns a 3D or measured type into
                ' its 2D type, and Collect reads only X and Y, so the buffer only ever holds a
                ' plain 2D shape type. Esri's API, by contrast, puts the Z and M values into the
                ' shape buffer of a feature class that has them.
                Select Case OGR_GT_Flatten(OGR_G_GetGeometryType(geometry))
                    Case 1
                        Me.geometryType = Esri.FileGDB.GeometryType.esriGeometryPoint
                        shapeType = 1
                    Case 4
                        Me.geometryType = Esri.FileGDB.GeometryType.esriGeometryMultipoint
                        shapeType = 8
                    Case 2, 5
                        Me.geometryType = Esri.FileGDB.GeometryType.esriGeometryPolyline
                        shapeType = 3
                    Case 3, 6
                        Me.geometryType = Esri.FileGDB.GeometryType.esriGeometryPolygon
                        shapeType = 5
                End Select
            End If
            Dim stream As New IO.MemoryStream
            Dim writer As New IO.BinaryWriter(stream)
            writer.Write(shapeType)
            If shapeType = 1 Then
                writer.Write(points(0))
                writer.Write(points(1))
            ElseIf shapeType <> 0 Then
                Dim xs = points.Where(Function(v, k) k Mod 2 = 0)
                Dim ys = points.Where(Function(v, k) k Mod 2 = 1)
                writer.Write(xs.Min())
                writer.Write(ys.Min())
                writer.Write(xs.Max())
                writer.Write(ys.Max())
                If shapeType <> 8 Then writer.Write(starts.Count)
                writer.Write(points.Count \ 2)
                If shapeType <> 8 Then starts.ForEach(Sub(s) writer.Write(s))
                points.ForEach(Sub(v) writer.Write(v))
            End If
            Me.shapeBuffer = stream.ToArray()
        End Sub

        ' Each line string or ring is a part; collections and polygons are walked down to them.
        Private Shared Sub Collect(geometry As IntPtr, points As List(Of Double), starts As List(Of Integer))
            If OGR_G_GetGeometryCount(geometry) = 0 Then
                starts.Add(points.Count \ 2)
                For i As Integer = 0 To OGR_G_GetPointCount(geometry) - 1
                    points.Add(OGR_G_GetX(geometry, i))
                    points.Add(OGR_G_GetY(geometry, i))
                Next
            Else
                For i As Integer = 0 To OGR_G_GetGeometryCount(geometry) - 1
                    Collect(OGR_G_GetGeometryRef(geometry, i), points, starts)
                Next
            End If
        End Sub
    End Class
End Namespace
