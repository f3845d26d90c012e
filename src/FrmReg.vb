Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' Issues a request key from the current time and a volume serial and checks a typed activation key
''' against it. It stores the registration record as an encrypted, serialized one-row table in a
''' file and in the registry. On load it re-reads that record, recounts the days left, and either
''' opens FrmLogin or shows the request key again.
''' </summary>
Public Class FrmReg

    Private Dset As System.Data.DataSet
    ''' <summary>
    ''' Holds one row with RegKey, SysID, ActKey and DAYLEFT. CreateDset rebuilds it and
    ''' SetRegistrationInfo replaces it with the table read from the file, which is the row OK_Click
    ''' then reads.
    ''' </summary>
    Private RegDT As New DataTable("REG")
    Private EncryptRegKey As String
    ''' <summary>
    ''' CreateSource fills this with twelve digits in the order two-digit year, hour, day, second,
    ''' month, minute, and both parsers read those same positions back.
    ''' </summary>
    Private MyRegTime As Int64 'ddhhmmssMMyy
    ''' <summary>
    ''' Shared scratch fields overwritten by every call to GetRegistrationDate or
    ''' GetRegistrationDays, so their values reflect only the last decode.
    ''' </summary>
    Private MyYrs As Integer
    Private MyMonth As Integer
    Private MyDay As Integer
    Private MyHrs As Integer
    Private MyMin As Integer
    Private MySec As Integer
    ''' <summary>
    ''' Set from the stored SysID in GetRegistrationInfo, while VolumeNo holds the serial read from
    ''' the current machine.
    ''' </summary>
    Private RegVolumeNo As Double
    Private VolumeNo As Double
    Private Declare Function GetVolumeInformation Lib "kernel32" Alias "GetVolumeInformationA" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As String, ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As String, ByVal nFileSystemNameSize As Integer) As Integer
    ''' <summary>
    ''' GetRegistrationDays both validates the typed key and sets MyRegTime, so the steps below that
    ''' use MyRegTime depend on it running first. A zero result means the key matched no accepted
    ''' value.
    ''' </summary>
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Dim MyForm As New FrmLogin
        Dim RegDays As Byte
        Try
            ' CLng throws on non-numeric text, which lands in the Catch below and shows the
            ' exception message.
            RegDays = GetRegistrationDays(CLng(RegDT.Rows(0)("RegKey")), CLng(txtActivationKey.Text))
            If RegDays = 0 Then
                MessageBox.Show("Invalid Activation Key", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                RegDT.Rows(0)("SysID") = GetVolumeSerialNo()
                ' Recomputes the stored key from the decoded time and the serial of this machine.
                RegDT.Rows(0)("RegKey") = (MyRegTime * GetVolumeSerialNo)
                RegDT.Rows(0)("ActKey") = txtActivationKey.Text

                Dim RegDate As Int64
                Dim XDate As Date

                RegDate = GetRegistrationDate(CLng(MyRegTime * GetVolumeSerialNo))
                ' Rearranges the yyyyMMdd digits into dd-MM-yyyy text, which the implicit
                ' conversion to Date parses using the current culture.
                XDate = RegDate.ToString.Substring(6, 2) & "-" & RegDate.ToString.Substring(4, 2) & "-" & RegDate.ToString.Substring(0, 4)
                ' The decoded count is added as months, not days, giving the expiry date.
                XDate = DateAdd(DateInterval.Month, RegDays, XDate)

                ' This count is saved so that the next load can compare against it and detect a
                ' clock that was moved back.
                Dim DayLeft As Int64 = DateDiff(DateInterval.Day, Today.Date, XDate)
                RegDT.Rows(0)("DAYLEFT") = DayLeft

                ' The "ADD" character replacement wraps the serialized table; GetRegistrationInfo
                ' undoes it with "REMOVE" before deserializing the same string from the registry.
                EncryptRegKey = DCommon.ReplaceCharacterIn_EncryptedText(DsetProtect.SerializeDataTable(RegDT, "REG_DATA_KEY"), "ADD")
                DsetProtect.WriteToFile("C:\WINDOWS\system32\XMLReg.sys", EncryptRegKey)
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\CompanyName\ProductName\MyKey", "MyVal", EncryptRegKey)

                MyForm.Show()
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Err", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Dset = Nothing
        Finally
            Dset = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Recovers the time digits by dividing the key by the current serial. Year, day and month are
    ''' read from positions 0, 4 and 8. The result is the number yyyyMMdd, produced by converting
    ''' the concatenated text to Int64.
    ''' </summary>
    Private Function GetRegistrationDate(ByVal RegKey As Int64) As Int64

        ' The division yields a Double, and assigning it to Int64 rounds it. A key made with a
        ' different serial therefore decodes to a different time.
        MyRegTime = RegKey / GetVolumeSerialNo()

        MyYrs = CInt(MyRegTime.ToString.Substring(0, 2)) + 2000
        MyHrs = CInt(MyRegTime.ToString.Substring(2, 2))
        MyDay = CInt(MyRegTime.ToString.Substring(4, 2))
        MySec = CInt(MyRegTime.ToString.Substring(6, 2))
        MyMonth = CInt(MyRegTime.ToString.Substring(8, 2))
        MyMin = CInt(MyRegTime.ToString.Substring(10, 2))

        GetRegistrationDate = Format(MyYrs, "0000") & Format(MyMonth, "00") & Format(MyDay, "00")

    End Function
    ''' <summary>
    ''' WRand is the sum of the six two-digit fields, with the year kept as two digits. A key equal
    ''' to MyRegTime*WRand+n for n from 1 to 6 returns n. For example, fields summing to 100 and a
    ''' key of MyRegTime*100+3 return 3. Any other key returns 0.
    ''' </summary>
    Private Function GetRegistrationDays(ByVal RegKey As Int64, ByVal ActivationKey As Int64) As Int64

        MyRegTime = RegKey / GetVolumeSerialNo()

        MyYrs = MyRegTime.ToString.Substring(0, 2)
        MyHrs = MyRegTime.ToString.Substring(2, 2)
        MyDay = MyRegTime.ToString.Substring(4, 2)
        MySec = MyRegTime.ToString.Substring(6, 2)
        MyMonth = MyRegTime.ToString.Substring(8, 2)
        MyMin = MyRegTime.ToString.Substring(10, 2)

        Dim WRand As Int64 = MyYrs + MyHrs + MyDay + MySec + MyMonth + MyMin
        Dim RegDays As Byte = 0

        ' An exact match with no offset also yields 0, the same as no match.
        If ActivationKey = MyRegTime * WRand Then
            RegDays = 0
        ElseIf ActivationKey = MyRegTime * WRand + 1 Then
            RegDays = 1
        ElseIf ActivationKey = MyRegTime * WRand + 2 Then
            RegDays = 2
        ElseIf ActivationKey = MyRegTime * WRand + 3 Then
            RegDays = 3
        ElseIf ActivationKey = MyRegTime * WRand + 4 Then
            RegDays = 4
        ElseIf ActivationKey = MyRegTime * WRand + 5 Then
            RegDays = 5
        ElseIf ActivationKey = MyRegTime * WRand + 6 Then
            RegDays = 6
        End If

        GetRegistrationDays = RegDays

    End Function

    ''' <summary>
    ''' Closes without writing anything to the file or the registry.
    ''' </summary>
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Maps the .JCMP extension to the JCMP class and its open command to this executable with the
    ''' file path quoted. It then records the first command-line argument in the shared open-file
    ''' flags when the program was started with one.
    ''' </summary>
    Private Function SetAutorunMode() As Boolean

        Using Ext As RegistryKey = My.Computer.Registry.ClassesRoot.CreateSubKey(".JCMP")
            If Ext.GetValue("") Is Nothing Then
                Ext.SetValue("", "JCMP", RegistryValueKind.String)
            End If
        End Using
        Using Cmd As RegistryKey = My.Computer.Registry.ClassesRoot.CreateSubKey("JCMP\shell\open\command")
            If Cmd.GetValue("") Is Nothing Then
                Cmd.SetValue("", Application.ExecutablePath & " ""%l"" ", RegistryValueKind.String)
            End If
            ' Rewrites the command whenever it differs, so moving the executable updates the
            ' association on the next start.
            If Cmd.GetValue("") <> Application.ExecutablePath & " ""%l"" " Then
                Cmd.SetValue("", Application.ExecutablePath & " ""%l"" ", RegistryValueKind.String)
            End If
        End Using
        If My.Application.CommandLineArgs.Count > 0 Then
            DirecFileOpenMode = True
            DirectOpenFilePath = My.Application.CommandLineArgs(0)
        End If

    End Function
    ''' <summary>
    ''' The registration check runs last because it may show the login form and close this one.
    ''' </summary>
    Private Sub FrmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load


        SetAutorunMode()

        Call DateFormat.ChangeDateFormat()

        GetRegistrationInfo()

    End Sub
    ''' <summary>
    ''' A missing registry value, or the "-" written on expiry, sends control to SetRegistrationInfo
    ''' to show a request key. A null ActKey exits and leaves this form open.
    ''' </summary>
    Private Function GetRegistrationInfo() As Boolean

        Dim EncryptString As String
        Dim CfgDataTable As DataTable = Nothing


        EncryptString = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\CompanyName\ProductName\MyKey", "MyVal", Nothing))

        If EncryptString Is Nothing Then
            SetRegistrationInfo()
            Exit Function
        ElseIf EncryptString = "-" Then
            SetRegistrationInfo()
            Exit Function
        End If
        CfgDataTable = DsetProtect.DeserializeDataTable(DCommon.ReplaceCharacterIn_EncryptedText(EncryptString, "REMOVE"), "REG_DATA_KEY")

        If CfgDataTable.Rows(0)("ActKey") Is DBNull.Value Then
            Exit Function
        End If

        With CfgDataTable.Rows(0)
            RegVolumeNo = CInt(.Item("SysID"))
            VolumeNo = GetVolumeSerialNo()
            MyRegTime = .Item("RegKey") / .Item("SysID")

            ' Decoding divides by the serial of the current machine, so a record copied from
            ' another volume does not decode the same way.
            Dim RegDays As Integer = CInt(GetRegistrationDays(CLng(.Item("RegKey")), CLng(.Item("ActKey"))))
            Dim RegDate As Int64 = GetRegistrationDate(CLng(.Item("RegKey")))
            Dim XDate As Date = RegDate.ToString.Substring(6, 2) & "-" & RegDate.ToString.Substring(4, 2) & "-" & RegDate.ToString.Substring(0, 4)
            XDate = DateAdd(DateInterval.Month, RegDays, XDate)

            ' RegDate now holds the expiry in the same form ConvertDateToLong gives for the
            ' current time, for the comparison below.
            RegDate = ConvertDateToLong(CDate(XDate))

            Dim DayLeft As Int64 = DateDiff(DateInterval.Day, Today.Date, XDate)
            ' A larger count than the one saved means the date moved backward since the last save.
            ' For example, a saved 30 against a computed 32 ends the whole application immediately
            ' via End.
            If DayLeft > .Item("DAYLEFT") Then  'the system clock been set back more than 24 hours
                MessageBox.Show("The system clock has been set back more than 24 hours.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            ElseIf DayLeft <> .Item("DAYLEFT") Then
                ' Negative counts are clamped to 0 before saving, so an expired record is handled
                ' by the DayLeft = 0 branch below.
                If DayLeft < 0 Then
                    DayLeft = 0
                End If
                CfgDataTable.Rows(0)("DAYLEFT") = DayLeft
                EncryptRegKey = DCommon.ReplaceCharacterIn_EncryptedText(DsetProtect.SerializeDataTable(CfgDataTable, "REG_DATA_KEY"), "ADD")
                DsetProtect.WriteToFile("C:\WINDOWS\system32\XMLReg.sys", EncryptRegKey)
                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\CompanyName\ProductName\MyKey", "MyVal", EncryptRegKey)

                ' On expiry the registry is marked "-" and the file removed, so
                ' SetRegistrationInfo finds no file and CreateSource issues a new request key.
                If DayLeft = 0 Then
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\CompanyName\ProductName\MyKey", "MyVal", "-")
                    If File.Exists("C:\WINDOWS\system32\XMLReg.sys") Then File.Delete("C:\WINDOWS\system32\XMLReg.sys")
                    SetRegistrationInfo()
                    Exit Function
                End If
            End If

            ' Even when the count matches, reaching the expiry sends control back to the request
            ' screen; otherwise the login form opens.
            If ConvertDateToLong(Date.Now) >= RegDate Then
                SetRegistrationInfo()
            Else
                Dim MyForm As New FrmLogin
                MyForm.Show()
                Me.Close()
            End If
        End With
    End Function
    ''' <summary>
    ''' Builds the time digits from the clock, stores SysID as the serial and RegKey as time times
    ''' serial, with zero ActKey and DAYLEFT. It writes only the file; the registry is written only
    ''' after a successful activation.
    ''' </summary>
    Private Function CreateSource() As Boolean
        MyRegTime = Format(Date.Now.Year - 2000, "00") & Format(Date.Now.Hour, "00") & Format(Date.Now.Day, "00") & Format(Date.Now.Second, "00") & Format(Date.Now.Month, "00") & Format(Date.Now.Minute, "00")
        CreateDset()
        RegDT.Clear()
        Dim Row As DataRow
        Row = RegDT.NewRow
        VolumeNo = GetVolumeSerialNo()
        Row("SysID") = VolumeNo
        Row("RegKey") = MyRegTime * VolumeNo
        Row("ActKey") = 0
        Row("DAYLEFT") = 0
        RegDT.Rows.Add(Row)
        EncryptRegKey = DCommon.ReplaceCharacterIn_EncryptedText(DsetProtect.SerializeDataTable(RegDT, "REG_DATA_KEY"), "ADD")
        DsetProtect.WriteToFile("C:\WINDOWS\system32\XMLReg.sys", EncryptRegKey)

        LblRegKey.Text = Row("RegKey")
        lblSystemID.Text = Row("SysID")
    End Function

    ''' <summary>
    ''' Reuses the saved request key only when its year, month and day equal today and its SysID
    ''' equals the current serial. Otherwise, or when the file is missing, CreateSource issues a new
    ''' key, so a request key lasts only for the day it was made.
    ''' </summary>
    Private Function SetRegistrationInfo() As Boolean

        Dim EncryptString As String


        If File.Exists("C:\WINDOWS\system32\XMLReg.sys") = False Then
            CreateSource()
            Exit Function
        End If

        EncryptString = DsetProtect.ReadFromFile("C:\WINDOWS\system32\XMLReg.sys")
        EncryptRegKey = DCommon.ReplaceCharacterIn_EncryptedText(EncryptString, "REMOVE")
        RegDT = DsetProtect.DeserializeDataTable(EncryptRegKey, "REG_DATA_KEY")

        MyRegTime = RegDT.Rows(0)("RegKey") / RegDT.Rows(0)("SysID")

        ' Digits 0-1 are the year, 8-9 the month and 4-5 the day. Each formatted string is
        ' converted implicitly for the numeric comparison.
        If CInt(MyRegTime.ToString.Substring(0, 2)) = Format(Date.Now.Year - 2000, "00") And CInt(MyRegTime.ToString.Substring(8, 2)) = Format(Date.Now.Month, "00") And CInt(MyRegTime.ToString.Substring(4, 2)) = Format(Date.Now.Day, "00") Then
            If RegDT.Rows(0)("SysID") = GetVolumeSerialNo() Then
                lblSystemID.Text = RegDT.Rows(0)("SysID")
                LblRegKey.Text = RegDT.Rows(0)("RegKey")
            Else
                Call CreateSource()
            End If
        Else
            Call CreateSource()
        End If
    End Function
    ''' <summary>
    ''' The column types set here are the ones the values written in CreateSource and OK_Click are
    ''' converted to.
    ''' </summary>
    Private Function CreateDset() As Boolean
        RegDT = New DataTable("REG")
        Dim DCol As New DataColumn

        DCol.DataType = Type.GetType("System.Int64")
        DCol.ColumnName = "RegKey"
        RegDT.Columns.Add(DCol)

        DCol = New DataColumn
        DCol.DataType = Type.GetType("System.Int64")
        DCol.ColumnName = "SysID"
        RegDT.Columns.Add(DCol)

        DCol = New DataColumn
        DCol.DataType = Type.GetType("System.Double")
        DCol.ColumnName = "ActKey"
        RegDT.Columns.Add(DCol)

        DCol = New DataColumn
        DCol.DataType = Type.GetType("System.Byte")
        DCol.ColumnName = "DAYLEFT"
        RegDT.Columns.Add(DCol)

        Return True

    End Function
    ''' <summary>
    ''' Derives the number from the file system ID of the root mount via Mono.Unix statvfs rather
    ''' than the declared kernel32 function.
    ''' </summary>
    Private Function GetVolumeSerialNo() As Int64
        'Function for retrieving the disk drive serial number
        Dim MSN As Integer
        Dim VolSerial As Int64
        Dim RootPathName As String = "C:\"
        Dim VolumeNameBuffer As String = Space(1024)
        Dim lpMaximumComponentLength As Integer
        Dim lpFileSystemFlags As Integer
        Dim lpFileSystemNameBuffer As String = Space(1024)
        Dim keyReturn As Integer

        'Get the ID of the system volume
        Dim Stat As Mono.Unix.Native.Statvfs
        ' statvfs returns -1 on failure, so adding 1 makes failure show up as 0.
        keyReturn = Mono.Unix.Native.Syscall.statvfs("/", Stat) + 1
        ' Masking to the low 31 bits keeps the value non-negative and within Integer range. The
        ' division by 2011 below then rounds it, for example 5000 becomes about 2.49 and is stored
        ' as 2.
        MSN = CInt(Stat.f_fsid And &H7FFFFFFFUL)
        If keyReturn = 0 Then
            'Something went wrong so tell them and return nothing
            MessageBox.Show("Error getting volume information.", "Error Getting Information", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Nothing converts to 0 for an Int64 return.
            Return Nothing
        End If

        'drop the minus sign from the number (if there is one)
        VolSerial = MSN
        If VolSerial > -1 Then
        Else
            VolSerial = 0 - VolSerial
        End If

        'Change it to a set number
        VolSerial = VolSerial / 2011
        'Set it as the returned value
        Return VolSerial

    End Function

End Class
