' Part of the stand-in for Microsoft Word (Microsoft.Office.Interop.Word): what Word's
' ExportAsFixedFormat to PDF does here. It writes the given lines of text as a plain PDF
' (A4 pages, Helvetica 10 pt, 60 lines a page).
Imports System.IO
Imports System.Text

Namespace Microsoft.Office.Interop.Word

    Friend Module Pdf
        Friend Sub Write(ByVal Path As String, ByVal Lines As List(Of String))
            Dim wrapped As New List(Of String)
            For Each l As String In Lines
                Do
                    ' Long lines are cut every 100 characters, even mid-word, rather than wrapped
                    ' by layout as Word's PDF export does.
                    wrapped.Add(Left(l, 100))
                    l = Mid(l, 101)
                Loop While l <> ""
            Next
            Dim pageCount As Integer = Math.Max(1, (wrapped.Count + 59) \ 60)
            Dim objs As New List(Of String)
            objs.Add("<< /Type /Catalog /Pages 2 0 R >>")
            objs.Add("<< /Type /Pages /Kids [" & String.Join(" ", Enumerable.Range(0, pageCount).Select(Function(i) (4 + 2 * i) & " 0 R")) & "] /Count " & pageCount & " >>")
            objs.Add("<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>")
            For i As Integer = 0 To pageCount - 1
                Dim content As New StringBuilder("BT /F1 10 Tf 12 TL 40 800 Td" & vbLf)
                For Each l As String In wrapped.Skip(60 * i).Take(60)
                    content.Append("(" & l.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)") & ") Tj T*" & vbLf)
                Next
                content.Append("ET")
                objs.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 3 0 R >> >> /Contents " & (5 + 2 * i) & " 0 R >>")
                objs.Add("<< /Length " & content.Length & " >>" & vbLf & "stream" & vbLf & content.ToString & vbLf & "endstream")
            Next
            ' Latin-1 keeps one byte a character, so string lengths are byte offsets.
            Dim pdf As New StringBuilder("%PDF-1.4" & vbLf)
            Dim offsets As New List(Of Integer)
            For i As Integer = 0 To objs.Count - 1
                offsets.Add(pdf.Length)
                pdf.Append((i + 1) & " 0 obj" & vbLf & objs(i) & vbLf & "endobj" & vbLf)
            Next
            Dim xref As Integer = pdf.Length
            pdf.Append("xref" & vbLf & "0 " & (objs.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
            For Each o As Integer In offsets
                pdf.Append(o.ToString("D10") & " 00000 n " & vbLf)
            Next
            pdf.Append("trailer" & vbLf & "<< /Size " & (objs.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            ' Characters above code 255 are written as "?", and there are no embedded fonts,
            ' unlike Word, whose PDF export keeps Unicode text.
            File.WriteAllBytes(Path, Encoding.GetEncoding(28591).GetBytes(String.Concat(pdf.ToString.Select(Function(ch) If(AscW(ch) > 255, "?"c, ch)))))
        End Sub
    End Module

End Namespace
