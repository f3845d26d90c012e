' Stand-in for Esri's File Geodatabase API (Esri.FileGDB): this module holds the calls into
' Debian's GDAL (libgdal.so.32, C API), whose OpenFileGDB driver reads and writes the .gdb folder.
Namespace Esri.FileGDB
    Friend Module Gdal
        Private Const GdalLib = "libgdal.so.32"
        Friend Const GDAL_OF_UPDATE As Integer = &H1
        Friend Const GDAL_OF_VECTOR As Integer = &H4
        Friend Const OFTInteger As Integer = 0
        Friend Const OFTReal As Integer = 2
        Friend Const OFTDate As Integer = 9
        Friend Const OFTDateTime As Integer = 11
        Friend Const OFSTInt16 As Integer = 2
        Friend Const OFSTFloat32 As Integer = 3
        ' Error codes of FileGDBException when GDAL gives none: the generic HRESULT, and table not found.
        Friend Const E_FAIL As Integer = &H80004005
        Friend Const FGDB_E_TABLE_NOT_FOUND As Integer = &H80040351

        <DllImport(GdalLib)> Friend Sub GDALAllRegister()
        End Sub
        <DllImport(GdalLib)> Friend Function GDALOpenEx(path As String, flags As Integer, drivers As String(), options As IntPtr, siblings As IntPtr) As IntPtr
        End Function
        <DllImport(GdalLib)> Friend Sub GDALClose(ds As IntPtr)
        End Sub
        <DllImport(GdalLib)> Friend Function GDALDatasetGetLayerByName(ds As IntPtr, name As String) As IntPtr
        End Function
        <DllImport(GdalLib)> Friend Function GDALDatasetGetFieldDomainNames(ds As IntPtr, options As IntPtr) As IntPtr
        End Function
        <DllImport(GdalLib)> Friend Function GDALDatasetGetFieldDomain(ds As IntPtr, name As String) As IntPtr
        End Function
        <DllImport(GdalLib)> Friend Function OGR_CodedFldDomain_GetEnumeration(domain As IntPtr) As IntPtr
        End Function
        <DllImport(GdalLib)> Friend Sub CSLDestroy(list As IntPtr)
        End Sub
        <DllImport(GdalLib)> Friend Function CPLGetLastErrorMsg() As IntPtr
        End Function
        <DllImport(GdalLib)> Friend Function CPLGetLastErrorNo() As Integer
        End Function
        <DllImport(GdalLib)> Friend Sub CPLErrorReset()
        End Sub

        <DllImport(GdalLib)> Friend Function OGR_L_GetLayerDefn(layer As IntPtr) As IntPtr
        End Function
        <DllImport(GdalLib)> Friend Function OGR_L_GetFIDColumn(layer As IntPtr) As IntPtr
        End Function
        <DllImport(GdalLib)> Friend Function OGR_L_GetGeometryColumn(layer As IntPtr) As IntPtr
        End Function
        <DllImport(GdalLib)> Friend Function OGR_L_SetAttributeFilter(layer As IntPtr, where As String) As Integer
        End Function
        <DllImport(GdalLib)> Friend Sub OGR_L_SetSpatialFilter(layer As IntPtr, geometry As IntPtr)
        End Sub
        <DllImport(GdalLib)> Friend Sub OGR_L_SetSpatialFilterRect(layer As IntPtr, xMin As Double, yMin As Double, xMax As Double, yMax As Double)
        End Sub
        <DllImport(GdalLib)> Friend Sub OGR_L_ResetReading(layer As IntPtr)
        End Sub
        <DllImport(GdalLib)> Friend Function OGR_L_GetNextFeature(layer As IntPtr) As IntPtr
        End Function
        <DllImport(GdalLib)> Friend Function OGR_L_CreateFeature(layer As IntPtr, feature As IntPtr) As Integer
        End Function
        <DllImport(GdalLib)> Friend Function OGR_L_DeleteFeature(layer As IntPtr, fid As Long) As Integer
        End Function
        <DllImport(GdalLib)> Friend Function OGR_L_SyncToDisk(layer As IntPtr) As Integer
        End Function

        <DllImport(GdalLib)> Friend Function OGR_FD_GetFieldCount(defn As IntPtr) As Integer
        End Function
        <DllImport(GdalLib)> Friend Function OGR_FD_GetFieldDefn(defn As IntPtr, i As Integer) As IntPtr
        End Function
        <DllImport(GdalLib)> Friend Function OGR_FD_GetGeomFieldCount(defn As IntPtr) As Integer
        End Function
        <DllImport(GdalLib)> Friend Function OGR_Fld_GetNameRef(field As IntPtr) As IntPtr
        End Function
        <DllImport(GdalLib)> Friend Function OGR_Fld_GetType(field As IntPtr) As Integer
        End Function
        <DllImport(GdalLib)> Friend Function OGR_Fld_GetSubType(field As IntPtr) As Integer
        End Function

        <DllImport(GdalLib)> Friend Function OGR_F_Create(defn As IntPtr) As IntPtr
        End Function
        <DllImport(GdalLib)> Friend Sub OGR_F_Destroy(feature As IntPtr)
        End Sub
        <DllImport(GdalLib)> Friend Function OGR_F_GetFID(feature As IntPtr) As Long
        End Function
        <DllImport(GdalLib)> Friend Function OGR_F_GetFieldIndex(feature As IntPtr, name As String) As Integer
        End Function
        <DllImport(GdalLib)> Friend Function OGR_F_IsFieldSetAndNotNull(feature As IntPtr, i As Integer) As Integer
        End Function
        <DllImport(GdalLib)> Friend Function OGR_F_GetFieldAsInteger(feature As IntPtr, i As Integer) As Integer
        End Function
        <DllImport(GdalLib)> Friend Function OGR_F_GetFieldAsDouble(feature As IntPtr, i As Integer) As Double
        End Function
        <DllImport(GdalLib)> Friend Function OGR_F_GetFieldAsString(feature As IntPtr, i As Integer) As IntPtr
        End Function
        <DllImport(GdalLib)> Friend Function OGR_F_GetFieldAsDateTimeEx(feature As IntPtr, i As Integer, ByRef year As Integer, ByRef month As Integer, ByRef day As Integer, ByRef hour As Integer, ByRef minute As Integer, ByRef second As Single, ByRef tz As Integer) As Integer
        End Function
        <DllImport(GdalLib)> Friend Sub OGR_F_SetFieldInteger(feature As IntPtr, i As Integer, value As Integer)
        End Sub
        <DllImport(GdalLib)> Friend Sub OGR_F_SetFieldDouble(feature As IntPtr, i As Integer, value As Double)
        End Sub
        <DllImport(GdalLib)> Friend Sub OGR_F_SetFieldString(feature As IntPtr, i As Integer, value As String)
        End Sub
        <DllImport(GdalLib)> Friend Sub OGR_F_SetFieldDateTimeEx(feature As IntPtr, i As Integer, year As Integer, month As Integer, day As Integer, hour As Integer, minute As Integer, second As Single, tz As Integer)
        End Sub
        <DllImport(GdalLib)> Friend Function OGR_F_GetGeometryRef(feature As IntPtr) As IntPtr
        End Function

        <DllImport(GdalLib)> Friend Function OGR_G_GetGeometryType(geometry As IntPtr) As Integer
        End Function
        <DllImport(GdalLib)> Friend Function OGR_GT_Flatten(type As Integer) As Integer
        End Function
        <DllImport(GdalLib)> Friend Function OGR_G_GetGeometryCount(geometry As IntPtr) As Integer
        End Function
        <DllImport(GdalLib)> Friend Function OGR_G_GetGeometryRef(geometry As IntPtr, i As Integer) As IntPtr
        End Function
        <DllImport(GdalLib)> Friend Function OGR_G_GetPointCount(geometry As IntPtr) As Integer
        End Function
        <DllImport(GdalLib)> Friend Function OGR_G_GetX(geometry As IntPtr, i As Integer) As Double
        End Function
        <DllImport(GdalLib)> Friend Function OGR_G_GetY(geometry As IntPtr, i As Integer) As Double
        End Function

        ''' <summary>Text of a const char* that GDAL owns (UTF-8, which Mono's Ansi is on Linux).</summary>
        Friend Function Text(p As IntPtr) As String
            If p = IntPtr.Zero Then Return ""
            Return Marshal.PtrToStringAnsi(p)
        End Function

        ''' <summary>The last GDAL error as a FileGDBException, or the given message when GDAL set none.</summary>
        Friend Function Failure(message As String, code As Integer) As FileGDBException
            ' When GDAL has set a message, the code is GDAL's own CPLErrorNum, a small positive
            ' number, whereas Esri's FileGDBException codes are negative HRESULTs such as
            ' FGDB_E_TABLE_NOT_FOUND. Only the fallback path keeps that HRESULT form.
            If Text(CPLGetLastErrorMsg()) <> "" Then Return New FileGDBException(Text(CPLGetLastErrorMsg()), CPLGetLastErrorNo())
            Return New FileGDBException(message, code)
        End Function
    End Module
End Namespace
