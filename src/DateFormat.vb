Module DateFormat

    Private Declare Function GetSystemDefaultLCID Lib "kernel32" () As Integer
    Private Declare Function GetLocaleInfo Lib "kernel32" Alias "GetLocaleInfoA" (ByVal Locale As Integer, ByVal LCType As Integer, ByVal lpLCData As String, ByVal cchData As Integer) As Integer
    Private Declare Function SetLocaleInfo Lib "kernel32" Alias "SetLocaleInfoA" (ByVal Locale As Integer, ByVal LCType As Integer, ByVal lpLCData As String) As Integer

    Private Const LOCALE_SSHORTDATE As Short = &H1F

    ''' <summary>
    ''' Sets the short date format of the system default locale to dd/MM/yyyy, and only when it
    ''' differs. The setting is system-wide, so it outlasts this process.
    ''' </summary>
    Public Sub ChangeDateFormat()
        Dim sShortDateFormat As String = String.Empty
        Dim iLang As Integer
        Dim rResult As Integer

        'Call WinAPI to get the DEFAULT system locale
        iLang = GetSystemDefaultLCID()

        'Get the system short date format
        rResult = GetLocaleInfo(iLang, LOCALE_SSHORTDATE, sShortDateFormat, Len(sShortDateFormat))

        ' The first call passes a zero-length buffer, so it returns the required size, including
        ' the terminating null.
        If rResult <> 0 Then
            'Adjust the length of the buffer
            sShortDateFormat = Space$(rResult)

            'Call the function a second time to get the actual short date format setting
            rResult = GetLocaleInfo(iLang, LOCALE_SSHORTDATE, sShortDateFormat, sShortDateFormat.Length)

            ' rResult counts the terminating null. For example, "M/d/yyyy" returns 9, and
            ' Left(..., 8) yields the format itself.
            If rResult <> 0 Then
                'Remove last null character
                If Left(sShortDateFormat, rResult - 1) <> "dd/MM/yyyy" Then
                    SetLocaleInfo(iLang, LOCALE_SSHORTDATE, "dd/MM/yyyy")
                End If
            End If
        End If

    End Sub

End Module
