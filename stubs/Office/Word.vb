' Stand-in for Microsoft Word's automation objects (Microsoft.Office.Interop.Word), made by
' CreateObject("Word.Application") through its ProgId. It has only the members that MsWords.vb
' calls. Documents are opened, filled and saved as real .docx files through DocumentFormat.OpenXml;
' ExportAsFixedFormat writes the document's text as a plain PDF.
Imports System.IO
Imports System.Runtime.InteropServices
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing

Namespace Microsoft.Office.Interop.Word

    Public Enum WdGoToItem
        wdGoToBookmark = -1
        wdGoToPage = 1
        wdGoToTable = 2
    End Enum

    Public Enum WdExportFormat
        wdExportFormatPDF = 17
    End Enum

    Public Enum WdColor
        wdColorGray125 = 14737632
    End Enum

    Public Enum WdCellVerticalAlignment
        wdCellAlignVerticalCenter = 1
    End Enum

    Public Enum WdParagraphAlignment
        wdAlignParagraphRight = 2
    End Enum

    Public Enum WdProtectionType
        wdNoProtection = -1
    End Enum

    Public Enum WdExportOptimizeFor
        wdExportOptimizeForOnScreen = 1
    End Enum

    Public Enum WdExportRange
        wdExportAllDocument = 0
    End Enum

    Public Enum WdExportItem
        wdExportDocumentContent = 0
    End Enum

    Public Enum WdExportCreateBookmarks
        wdExportCreateNoBookmarks = 0
    End Enum

    <ProgId("Word.Application")>
    Public Class Application
        Public Property Visible As Boolean
        Public ReadOnly Property Documents As Documents
        Public ReadOnly Property Selection As Selection
        Friend ActiveDocument As Document

        Public Sub New()
            Documents = New Documents With {.App = Me}
            Selection = New Selection With {.App = Me}
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        ' Word quits without saving what was not saved.
        Public Sub Quit()
            ' Only the most recently opened document is tracked and closed; Word's Quit closes
            ' every open document.
            If ActiveDocument IsNot Nothing Then ActiveDocument.Close()
        End Sub
    End Class

    Public Class Documents
        Friend App As Application

        ' The password opens an encrypted file in Word; the files here are not encrypted, so it is not needed.
        Public Function Open(ByVal FileName As String, Optional ByVal ConfirmConversions As Object = Nothing, Optional ByVal [ReadOnly] As Object = Nothing, Optional ByVal AddToRecentFiles As Object = Nothing, Optional ByVal PasswordDocument As Object = Nothing) As Document
            ' ConfirmConversions, ReadOnly and AddToRecentFiles are ignored, and only .docx
            ' packages can be read; Word also opens other formats, and a read-only document opened
            ' there cannot be saved over.
            Dim doc As New Document With {.App = App, .Path = FileName, .Stream = New MemoryStream}
            Dim bytes As Byte() = File.ReadAllBytes(FileName)
            doc.Stream.Write(bytes, 0, bytes.Length)
            doc.Pkg = WordprocessingDocument.Open(doc.Stream, True)
            App.ActiveDocument = doc
            Return doc
        End Function
    End Class

    Public Class Document
        Friend App As Application
        Friend Path As String
        Friend Stream As MemoryStream
        Friend Pkg As WordprocessingDocument

        Friend ReadOnly Property Body As W.Body
            Get
                Return Pkg.MainDocumentPart.Document.Body
            End Get
        End Property

        Public ReadOnly Property Tables(ByVal Index As Integer) As Table
            Get
                ' A missing index throws ArgumentOutOfRangeException from ElementAt here, where
                ' Word raises a COM error.
                Return New Table With {.Xml = Body.Elements(Of W.Table)().ElementAt(Index - 1)}
            End Get
        End Property

        ' Only wdNoProtection is asked for: it lifts any editing protection.
        Public Sub Protect(ByVal Type As WdProtectionType)
            ' The Type argument is ignored, so any value removes protection; in Word, Protect
            ' applies the given protection.
            If Pkg.MainDocumentPart.DocumentSettingsPart Is Nothing Then Return
            For Each p As W.DocumentProtection In Pkg.MainDocumentPart.DocumentSettingsPart.Settings.Elements(Of W.DocumentProtection)().ToList
                p.Remove()
            Next
        End Sub

        ' An empty password lifts the write reservation.
        Public WriteOnly Property WritePassword As String
            Set(ByVal value As String)
                ' A non-empty password is ignored here, whereas Word sets it as the write
                ' password.
                If value <> "" OrElse Pkg.MainDocumentPart.DocumentSettingsPart Is Nothing Then Return
                For Each p As W.WriteProtection In Pkg.MainDocumentPart.DocumentSettingsPart.Settings.Elements(Of W.WriteProtection)().ToList
                    p.Remove()
                Next
            End Set
        End Property

        Public Sub Save()
            Pkg.MainDocumentPart.Document.Save()
            If Pkg.MainDocumentPart.DocumentSettingsPart IsNot Nothing Then Pkg.MainDocumentPart.DocumentSettingsPart.Settings.Save()
            Pkg.Clone(Path).Dispose()
        End Sub

        Public Sub Close()
            ' Edits that were not saved are dropped without any prompt, and there is no
            ' SaveChanges argument as Word has.
            Pkg.Dispose()
            If App.ActiveDocument Is Me Then App.ActiveDocument = Nothing
        End Sub

        ' Writes the text of the document, paragraph by paragraph and table row by table row, as a PDF.
        Public Sub ExportAsFixedFormat(ByVal OutputFileName As String, ByVal ExportFormat As WdExportFormat, ByVal OpenAfterExport As Boolean, ByVal OptimizeFor As WdExportOptimizeFor, ByVal Range As WdExportRange, ByVal From As Integer, ByVal [To] As Integer, ByVal Item As WdExportItem, ByVal IncludeDocProps As Boolean, ByVal KeepIRM As Boolean, ByVal CreateBookmarks As WdExportCreateBookmarks, ByVal DocStructureTags As Boolean, ByVal BitmapMissingFonts As Boolean, ByVal UseISO19005_1 As Boolean)
            ' ExportFormat, OptimizeFor, Range, From, To, Item, IncludeDocProps, KeepIRM,
            ' CreateBookmarks, DocStructureTags, BitmapMissingFonts and UseISO19005_1 are all
            ' ignored; the whole text always goes to a PDF without layout or images.
            Dim lines As New List(Of String)
            For Each el As OpenXmlElement In Body.Elements
                If TypeOf el Is W.Paragraph Then lines.AddRange(ParagraphText(el).Split(CChar(vbLf)))
                If TypeOf el Is W.Table Then
                    For Each row As W.TableRow In el.Elements(Of W.TableRow)()
                        lines.Add(String.Join(" | ", row.Elements(Of W.TableCell)().Select(Function(c) String.Join(" ", c.Elements(Of W.Paragraph)().Select(Function(p) ParagraphText(p).Replace(vbLf, " "))))))
                    Next
                End If
            Next
            Pdf.Write(OutputFileName, lines)
            If OpenAfterExport Then Diagnostics.Process.Start(OutputFileName)
        End Sub

        Private Shared Function ParagraphText(ByVal p As OpenXmlElement) As String
            Return String.Concat(p.Descendants().Select(Function(d) If(TypeOf d Is W.Break, vbLf, If(TypeOf d Is W.Text, d.InnerText, ""))))
        End Function
    End Class

    ' The insertion point: after element After in paragraph Para (at the paragraph's start when After is Nothing).
    Public Class Selection
        Friend App As Application
        Friend Para As W.Paragraph
        Friend After As OpenXmlElement
        Public ReadOnly Property Font As New Font

        ''' <summary>
        ''' Which and Count are not used; Word picks the table or page by Count, while here the
        ''' table number is taken from Name.
        ''' </summary>
        Public Sub [GoTo](Optional ByVal What As WdGoToItem = WdGoToItem.wdGoToPage, Optional ByVal Which As Object = Nothing, Optional ByVal Count As Object = Nothing, Optional ByVal Name As Object = Nothing)
            Dim body As W.Body = App.ActiveDocument.Body
            Select Case What
                Case WdGoToItem.wdGoToBookmark
                    Dim mark As W.BookmarkStart = body.Descendants(Of W.BookmarkStart)().FirstOrDefault(Function(b) String.Equals(b.Name.Value, CStr(Name), StringComparison.OrdinalIgnoreCase))
                    If mark Is Nothing Then Throw New COMException("This bookmark does not exist.")
                    Para = mark.Ancestors(Of W.Paragraph)().First
                    After = mark
                Case WdGoToItem.wdGoToTable
                    Para = body.Elements(Of W.Table)().ElementAt(System.Math.Max(CInt(Name), 1) - 1).Descendants(Of W.Paragraph)().First
                    After = Nothing
                Case Else
                    ' A page request always lands at the document's first paragraph, whatever page
                    ' number is asked for.
                    Para = body.Descendants(Of W.Paragraph)().First
                    After = Nothing
            End Select
        End Sub

        Public Sub TypeText(ByVal Text As String)
            Dim props As New W.RunProperties
            If Font.Bold Then props.Bold = New W.Bold
            ' Any nonzero Underline gives a single line, whereas Word draws the underline style
            ' the value names.
            If Font.Underline <> 0 Then props.Underline = New W.Underline With {.Val = W.UnderlineValues.Single}
            Dim run As W.Run = NewRun(Text, props)
            If After IsNot Nothing Then
                After.InsertAfterSelf(run)
            ElseIf Para.ParagraphProperties IsNot Nothing Then
                Para.ParagraphProperties.InsertAfterSelf(run)
            Else
                Para.PrependChild(run)
            End If
            After = run
        End Sub

        ' A run holding the text, with line breaks where the text has new lines.
        Friend Shared Function NewRun(ByVal Text As String, ByVal Props As W.RunProperties) As W.Run
            Dim run As New W.Run
            If Props IsNot Nothing Then run.Append(Props.CloneNode(True))
            ' A new line becomes a line break inside the run; in Word, TypeText with a carriage
            ' return starts a new paragraph.
            Dim lines As String() = Text.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(CChar(vbLf))
            For i As Integer = 0 To lines.Length - 1
                If i > 0 Then run.Append(New W.Break)
                run.Append(New W.Text(lines(i)) With {.Space = SpaceProcessingModeValues.Preserve})
            Next
            Return run
        End Function
    End Class

    ' The Selection's font is kept for the next TypeText; a cell range's font is set on its runs at once.
    Public Class Font
        Friend Cell As W.TableCell
        Private mBold As Boolean

        Public Property Bold As Boolean
            Get
                Return mBold
            End Get
            Set(ByVal value As Boolean)
                mBold = value
                If Cell Is Nothing Then Return
                ' An empty cell gets an empty run, so text written later keeps the bold.
                If Not Cell.Descendants(Of W.Run)().Any Then Cell.Elements(Of W.Paragraph)().First.Append(New W.Run)
                For Each run As W.Run In Cell.Descendants(Of W.Run)()
                    If run.RunProperties Is Nothing Then run.PrependChild(New W.RunProperties)
                    run.RunProperties.Bold = If(value, New W.Bold, Nothing)
                Next
            End Set
        End Property

        ''' <summary>
        ''' Setting this on a cell range's Font has no effect on the cell, because each Range.Font
        ''' call returns a new Font object; in Word it underlines the range.
        ''' </summary>
        Public Property Underline As Integer
    End Class

    Public Class Table
        Friend Xml As W.Table

        ' Like Word, a row or column that the table does not have throws.
        Public Function Cell(ByVal Row As Integer, ByVal Column As Integer) As Cell
            Dim rows As List(Of W.TableRow) = Xml.Elements(Of W.TableRow)().ToList
            If Row < 1 OrElse Row > rows.Count Then Throw New COMException("The requested member of the collection does not exist.")
            Dim cells As List(Of W.TableCell) = rows(Row - 1).Elements(Of W.TableCell)().ToList
            If Column < 1 OrElse Column > cells.Count Then Throw New COMException("The requested member of the collection does not exist.")
            Return New Cell With {.Xml = cells(Column - 1)}
        End Function

        Public ReadOnly Property Rows As Rows
            Get
                Return New Rows With {.Table = Xml}
            End Get
        End Property

        Public ReadOnly Property Columns As Columns
            Get
                Return New Columns With {.Table = Xml}
            End Get
        End Property
    End Class

    Public Class Rows
        Friend Table As W.Table

        Public ReadOnly Property Count As Integer
            Get
                Return Table.Elements(Of W.TableRow)().Count
            End Get
        End Property

        ' Appends an empty row shaped and formatted like the last one.
        Public Sub Add()
            ' Word's Rows.Add accepts a BeforeRow to insert ahead of; here the new row always goes
            ' at the end.
            Dim last As W.TableRow = Table.Elements(Of W.TableRow)().Last
            Dim row As W.TableRow = last.CloneNode(True)
            For Each c As W.TableCell In row.Elements(Of W.TableCell)()
                If c.TableCellProperties IsNot Nothing Then c.TableCellProperties.VerticalMerge = Nothing
                For Each p As W.Paragraph In c.Elements(Of W.Paragraph)().Skip(1).ToList
                    p.Remove()
                Next
                For Each t As OpenXmlElement In c.Descendants().Where(Function(d) TypeOf d Is W.Text OrElse TypeOf d Is W.Break).ToList
                    t.Remove()
                Next
            Next
            last.InsertAfterSelf(row)
        End Sub
    End Class

    Public Class Columns
        Friend Table As W.Table

        Public ReadOnly Property Count As Integer
            Get
                Return Table.GetFirstChild(Of W.TableGrid)().Elements(Of W.GridColumn)().Count
            End Get
        End Property
    End Class

    Public Class Cell
        Friend Xml As W.TableCell

        Public ReadOnly Property Range As Range
            Get
                Return New Range With {.Cell = Xml}
            End Get
        End Property

        Public ReadOnly Property Shading As Shading
            Get
                Return New Shading With {.Xml = Xml}
            End Get
        End Property

        Public WriteOnly Property VerticalAlignment As WdCellVerticalAlignment
            Set(ByVal value As WdCellVerticalAlignment)
                Dim values As W.TableVerticalAlignmentValues() = {W.TableVerticalAlignmentValues.Top, W.TableVerticalAlignmentValues.Center, W.TableVerticalAlignmentValues.Bottom, W.TableVerticalAlignmentValues.Bottom}
                Props(Xml).TableCellVerticalAlignment = New W.TableCellVerticalAlignment With {.Val = values(value)}
            End Set
        End Property

        ' Joins the cells from this one to MergeTo, along the row or down the column. The merged cell
        ' is the first one and takes the text of the others.
        Public Sub Merge(ByVal MergeTo As Cell)
            Dim row As W.TableRow = Xml.Parent
            Dim rowTo As W.TableRow = MergeTo.Xml.Parent
            If row Is rowTo Then
                Dim cells As List(Of W.TableCell) = row.Elements(Of W.TableCell)().ToList
                Dim a As Integer = System.Math.Min(cells.IndexOf(Xml), cells.IndexOf(MergeTo.Xml))
                Dim b As Integer = System.Math.Max(cells.IndexOf(Xml), cells.IndexOf(MergeTo.Xml))
                Dim span As Integer = 0
                For i As Integer = a To b
                    span += If(cells(i).TableCellProperties Is Nothing OrElse cells(i).TableCellProperties.GridSpan Is Nothing, 1, cells(i).TableCellProperties.GridSpan.Val.Value)
                    If i > a Then
                        MoveText(cells(i), cells(a))
                        cells(i).Remove()
                    End If
                Next
                Props(cells(a)).GridSpan = New W.GridSpan With {.Val = span}
            Else
                ' For cells in different rows, only this cell's column index is used and MergeTo's
                ' column is ignored; Word merges the whole rectangle between the two cells.
                Dim rows As List(Of W.TableRow) = row.Parent.Elements(Of W.TableRow)().ToList
                Dim col As Integer = row.Elements(Of W.TableCell)().ToList.IndexOf(Xml)
                Dim a As Integer = System.Math.Min(rows.IndexOf(row), rows.IndexOf(rowTo))
                Dim b As Integer = System.Math.Max(rows.IndexOf(row), rows.IndexOf(rowTo))
                Dim top As W.TableCell = rows(a).Elements(Of W.TableCell)().ElementAt(col)
                Props(top).VerticalMerge = New W.VerticalMerge With {.Val = W.MergedCellValues.Restart}
                For i As Integer = a + 1 To b
                    Dim c As W.TableCell = rows(i).Elements(Of W.TableCell)().ElementAt(col)
                    MoveText(c, top)
                    c.Append(New W.Paragraph)
                    Props(c).VerticalMerge = New W.VerticalMerge
                Next
            End If
        End Sub

        Private Shared Sub MoveText(ByVal source As W.TableCell, ByVal target As W.TableCell)
            For Each p As W.Paragraph In source.Elements(Of W.Paragraph)().ToList
                p.Remove()
                If p.InnerText <> "" Then target.Append(p)
            Next
        End Sub

        Friend Shared Function Props(ByVal c As W.TableCell) As W.TableCellProperties
            If c.TableCellProperties Is Nothing Then c.PrependChild(New W.TableCellProperties)
            Return c.TableCellProperties
        End Function
    End Class

    Public Class Range
        Friend Cell As W.TableCell

        ' Setting the text replaces the cell's paragraphs with one, keeping the first paragraph's
        ' and first run's formatting.
        Public Property Text As String
            Get
                ' Word's cell text ends with the end-of-cell marker (carriage return and Chr(7));
                ' this text does not.
                Return String.Join(vbCr, Cell.Elements(Of W.Paragraph)().Select(Function(p) p.InnerText))
            End Get
            Set(ByVal value As String)
                Dim first As W.Paragraph = Cell.Elements(Of W.Paragraph)().First
                Dim oldRun As W.Run = first.Elements(Of W.Run)().FirstOrDefault
                Dim para As New W.Paragraph
                If first.ParagraphProperties IsNot Nothing Then para.Append(first.ParagraphProperties.CloneNode(True))
                para.Append(Selection.NewRun(value, If(oldRun Is Nothing, Nothing, oldRun.RunProperties)))
                For Each p As W.Paragraph In Cell.Elements(Of W.Paragraph)().ToList
                    p.Remove()
                Next
                Cell.Append(para)
            End Set
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font With {.Cell = Cell}
            End Get
        End Property

        Public ReadOnly Property ParagraphFormat As ParagraphFormat
            Get
                Return New ParagraphFormat With {.Cell = Cell}
            End Get
        End Property
    End Class

    Public Class ParagraphFormat
        Friend Cell As W.TableCell

        Public WriteOnly Property Alignment As WdParagraphAlignment
            Set(ByVal value As WdParagraphAlignment)
                Dim values As W.JustificationValues() = {W.JustificationValues.Left, W.JustificationValues.Center, W.JustificationValues.Right, W.JustificationValues.Both}
                For Each p As W.Paragraph In Cell.Elements(Of W.Paragraph)()
                    If p.ParagraphProperties Is Nothing Then p.PrependChild(New W.ParagraphProperties)
                    p.ParagraphProperties.Justification = New W.Justification With {.Val = values(value)}
                Next
            End Set
        End Property
    End Class

    Public Class Shading
        Friend Xml As W.TableCell

        ' Word's colours are BGR numbers; the file keeps them as RRGGBB.
        Public WriteOnly Property BackgroundPatternColor As WdColor
            Set(ByVal value As WdColor)
                Dim c As Integer = value
                Dim fill As String = String.Format("{0:X2}{1:X2}{2:X2}", c And &HFF, (c >> 8) And &HFF, (c >> 16) And &HFF)
                Cell.Props(Xml).Shading = New W.Shading With {.Val = W.ShadingPatternValues.Clear, .Color = "auto", .Fill = fill}
            End Set
        End Property
    End Class

End Namespace
