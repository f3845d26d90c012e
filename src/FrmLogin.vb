''' <summary>
''' Checks the typed ID and password against the User_Master rows, which are loaded into the shared
''' MDset through the Jet database in the startup folder, and accepts only a row whose ActiveFlag is
''' true. A match stores the user's two codes for the session. In direct file mode it also opens the
''' chosen protected file, whose first row holds four nested encrypted data sets; the previous-data
''' set is skipped when empty. It then shows FrmMain and closes itself. No match reports an error
''' and returns focus to the password box, and any exception is shown as a message.
''' </summary>
Public Class FrmLogin

    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        Try
            GenerateConStr(Application.StartupPath & "\caltetro.db", "Access")
            OpenDataSet("User_Master", "Select * from User_Master", MDset)
            For Each DR As DataRow In MDset.Tables("User_Master").Rows
                If DR("User_ACode") = TxtUserID.Text.Trim AndAlso DR("Passwords") = TxtPassword.Text AndAlso CBool(DR("ActiveFlag")) Then
                    User_ACodes = DR("User_ACode")
                    User_NCodes = DR("User_NCode")
                    If DirecFileOpenMode Then
                        GeoDBMode = False
                        GeoDsetPath = DirectOpenFilePath
                        MainDset = DsetProtect.Open_XML_File(GeoDsetPath, CALTETRO_File_Password)
                        With MainDset.Tables(0).Rows(0)
                            GeoDsetOrg = DsetProtect.Deserialize(.Item("OrgData"), CALTETRO_File_Password)
                            GeoDsetUpd = DsetProtect.Deserialize(.Item("UpdData"), CALTETRO_File_Password)
                            If .Item("PreData") <> "" Then GeoDsetPre = DsetProtect.Deserialize(.Item("PreData"), CALTETRO_File_Password)
                            DBManageDset = DsetProtect.Deserialize(.Item("MasterDB"), CALTETRO_File_Password)
                        End With
                    End If
                    FrmMain.Show()
                    Me.Close()
                    Exit Sub
                End If
            Next
            MessageBox.Show("Invalid User ID or Password", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TxtPassword.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Me.Close()
    End Sub
End Class
