' Stand-in for Microsoft Excel's automation objects (Microsoft.Office.Interop.Excel), made by
' CreateObject("Excel.Application") through its ProgId. It has only the members that MsWords.vb
' calls: a workbook is opened, marked for recalculation and saved under a new name through
' DocumentFormat.OpenXml.
Imports System.IO
Imports System.Runtime.InteropServices
Imports DocumentFormat.OpenXml.Packaging
Imports S = DocumentFormat.OpenXml.Spreadsheet

Namespace Microsoft.Office.Interop.Excel

    <ProgId("Excel.Application")>
    Public Class Application
        Public Property Visible As Boolean
        Public ReadOnly Property Workbooks As New Workbooks
    End Class

    Public Class Workbooks
        ' The workbook is worked on in memory; the file itself is left as it is.
        Public Function Open(ByVal Filename As String) As Workbook
            Dim book As New Workbook With {.Stream = New MemoryStream}
            Dim bytes As Byte() = File.ReadAllBytes(Filename)
            book.Stream.Write(bytes, 0, bytes.Length)
            book.Pkg = SpreadsheetDocument.Open(book.Stream, True)
            Return book
        End Function
    End Class

    Public Class Workbook
        Friend Stream As MemoryStream
        Friend Pkg As SpreadsheetDocument

        ' There is no data source to reach here; the formulas are marked to be worked out afresh
        ' when the workbook is next opened.
        Public Sub RefreshAll()
            Dim book As S.Workbook = Pkg.WorkbookPart.Workbook
            If book.CalculationProperties Is Nothing Then book.CalculationProperties = New S.CalculationProperties
            book.CalculationProperties.FullCalculationOnLoad = True
        End Sub

        Public Sub SaveAs(ByVal Filename As String)
            Pkg.WorkbookPart.Workbook.Save()
            Pkg.Clone(Filename).Dispose()
        End Sub

        Public Sub Close()
            Pkg.Dispose()
        End Sub
    End Class

End Namespace
