' Stand-in for Esri's File Geodatabase API (Esri.FileGDB): the envelope, enumerations and exception
' that the callers use with the classes that hand on to GDAL.
Namespace Esri.FileGDB
    Public Class Envelope
        Public Property xMin As Double
        Public Property yMin As Double
        Public Property xMax As Double
        Public Property yMax As Double
    End Class

    Public Enum FieldType
        esriFieldTypeSmallInteger
        esriFieldTypeInteger
        esriFieldTypeSingle
        esriFieldTypeDouble
        esriFieldTypeString
        esriFieldTypeDate
        esriFieldTypeOID
        esriFieldTypeGeometry
        esriFieldTypeGlobalID
    End Enum

    Public Enum GeometryType
        esriGeometryNull
        esriGeometryPoint
        esriGeometryMultipoint
        esriGeometryPolyline
        esriGeometryPolygon
    End Enum

    Public Enum RowInstance
        RowInstanceRecycling
    End Enum

    Public Class FileGDBException
        Inherits Exception
        Public ReadOnly Property ErrorCode As Integer

        Public Sub New(message As String, errorCode As Integer)
            MyBase.New(message)
            Me.ErrorCode = errorCode
        End Sub
    End Class
End Namespace
