Module DateFormat

    ''' <summary>
    ''' Sets the short date format of this process to dd/MM/yyyy, and only when it differs.
    ''' </summary>
    Public Sub ChangeDateFormat()
        Dim Culture As Globalization.CultureInfo = CType(Threading.Thread.CurrentThread.CurrentCulture.Clone(), Globalization.CultureInfo)

        If Culture.DateTimeFormat.ShortDatePattern <> "dd/MM/yyyy" Then
            Culture.DateTimeFormat.ShortDatePattern = "dd/MM/yyyy"
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            Globalization.CultureInfo.DefaultThreadCurrentCulture = Culture
        End If

    End Sub

End Module
