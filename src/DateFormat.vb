Module DateFormat

    Private Declare Function GetSystemDefaultLCID Lib "kernel32" () As Integer
    Private Declare Function GetLocaleInfo Lib "kernel32" Alias "GetLocaleInfoA" (ByVal Locale As Integer, ByVal LCType As Integer, ByVal lpLCData As String, ByVal cchData As Integer) As Integer
    Private Declare Function SetLocaleInfo Lib "kernel32" Alias "SetLocaleInfoA" (ByVal Locale As Integer, ByVal LCType As Integer, ByVal lpLCData As String) As Integer

    Private Const LOCALE_SSHORTDATE As Short = &H1F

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
