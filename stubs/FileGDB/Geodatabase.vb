' Stand-in for Esri's File Geodatabase API (Esri.FileGDB): Geodatabase opens a .gdb folder through
' GDAL's OpenFileGDB driver and hands out its tables and its coded-value domains.
Namespace Esri.FileGDB
    Public Class Geodatabase
        Private ReadOnly Handle As IntPtr

        Private Sub New(handle As IntPtr)
            Me.Handle = handle
        End Sub

        ''' <summary>
        ''' Opens the .gdb folder for reading and writing, through the OpenFileGDB driver only, so
        ''' that another folder GDAL could read is refused. A backslash in the path is a folder
        ''' separator, as on Windows (MONO_IOMAP does not reach GDAL).
        ''' </summary>
        Public Shared Function Open(path As String) As Geodatabase
            GDALAllRegister()
            CPLErrorReset()
            Dim ds As IntPtr = GDALOpenEx(path.Replace("\"c, "/"c), GDAL_OF_VECTOR Or GDAL_OF_UPDATE, {"OpenFileGDB", Nothing}, IntPtr.Zero, IntPtr.Zero)
            If ds = IntPtr.Zero Then Throw Failure("The geodatabase could not be opened: " & path, E_FAIL)
            Return New Geodatabase(ds)
        End Function

        ''' <summary>Closes the .gdb folder, with its tables; it is not used afterwards.</summary>
        Public Sub Close()
            GDALClose(Handle)
        End Sub

        ''' <summary>
        ''' The table or feature class of that name, which may start with backslashes ("\\Adm0").
        ''' The case of the name does not matter. A missing table throws FileGDBException.
        ''' </summary>
        Public Function OpenTable(path As String) As Table
            Dim layer As IntPtr = GDALDatasetGetLayerByName(Handle, path.TrimStart("\"c))
            If layer = IntPtr.Zero Then Throw New FileGDBException("The table was not found.", FGDB_E_TABLE_NOT_FOUND)
            Return New Table(layer)
        End Function

        ''' <summary>
        ''' The XML definition of a coded-value domain (the case of its name does not matter). Its
        ''' CodedValues hold one CodedValue (Name, Code) per value, which DataSet.ReadXml reads as
        ''' table CodedValue.
        ''' </summary>
        Public Function GetDomainDefinition(domainName As String) As String
            Dim names As IntPtr = GDALDatasetGetFieldDomainNames(Handle, IntPtr.Zero)
            Dim name As String = ""
            Dim i As Integer = 0
            Do While names <> IntPtr.Zero AndAlso Marshal.ReadIntPtr(names, i * IntPtr.Size) <> IntPtr.Zero
                Dim listed As String = Text(Marshal.ReadIntPtr(names, i * IntPtr.Size))
                If String.Equals(listed, domainName, StringComparison.OrdinalIgnoreCase) Then name = listed
                i += 1
            Loop
            CSLDestroy(names)
            If name = "" Then Throw New FileGDBException("The domain was not found.", E_FAIL)

            ' GDAL lists the values as pairs of pointers (code, name), ended by a null code.
            Dim values As New List(Of XElement)
            Dim p As IntPtr = OGR_CodedFldDomain_GetEnumeration(GDALDatasetGetFieldDomain(Handle, name))
            Do While p <> IntPtr.Zero AndAlso Marshal.ReadIntPtr(p) <> IntPtr.Zero
                values.Add(<CodedValue><Name><%= Text(Marshal.ReadIntPtr(p, IntPtr.Size)) %></Name><Code><%= Text(Marshal.ReadIntPtr(p)) %></Code></CodedValue>)
                p = IntPtr.Add(p, 2 * IntPtr.Size)
            Loop
            Return (<esri:Domain xmlns:esri="http://www.esri.com/schemas/ArcGIS/10.1"><DomainName><%= name %></DomainName><CodedValues><%= values %></CodedValues></esri:Domain>).ToString()
        End Function

        Public Class GeoDBClass
            ''' <summary>"x,y" of the point of a row of a point feature class.</summary>
            Public Function GetLatLong(row As Row) As String
                Dim point As IntPtr = OGR_F_GetGeometryRef(row.Handle)
                Return OGR_G_GetX(point, 0).ToString("R", Globalization.CultureInfo.InvariantCulture) & "," & OGR_G_GetY(point, 0).ToString("R", Globalization.CultureInfo.InvariantCulture)
            End Function
        End Class
    End Class
End Namespace
