' Runs a repeating import of data. Start arms TimerImport to fire after 5 seconds, and each tick
' calls WMP.ImportData on three folders with a cutoff date, then sets the interval to one hour.
' TimerStop is shared between the buttons and the tick, so pressing Stop during an import keeps
' the timer off once the tick ends.
Imports System.Data.OleDb
Public Class frmWMS_Service
    Private TimerStop As Boolean

    Private Sub TimerImport_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerImport.Tick
        Try
            ' The timer is off while importing so no second tick starts mid-run; Finally turns it
            ' back on unless Stop was pressed meanwhile.
            TimerImport.Enabled = False
            lblTime.Text = Date.Now
            ' After the first 5-second tick, every later tick waits 3600000 ms, which is one hour.
            Me.TimerImport.Interval = 3600000
            Dim objWMP As New WMP
            ' The cutoff is today's date minus eight days, with no time part. It is passed
            ' unchanged to all three imports.
            Dim lastModifiedDate = DateAdd(DateInterval.Day, -8, Date.Today)
            objWMP.ImportData("E:\CloudData\Dropbox\WMP - Data Tracking\1 - Afghanistan", lastModifiedDate, "AF")
            objWMP.ImportData("E:\CloudData\Dropbox\WMP - Data Tracking\2 - Pakistan", lastModifiedDate, "PK")
            objWMP.ImportData("E:\CloudData\Dropbox\WMP - Data Tracking\3 - Tajikistan", lastModifiedDate, "TJ")
            Application.DoEvents()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            TimerImport.Enabled = Not TimerStop
        End Try
    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        Application.DoEvents()
        Me.TimerImport.Interval = 5000
        Me.TimerImport.Enabled = True
        ' TimerStop is cleared so that the Finally block of each tick re-enables the timer.
        TimerStop = False
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        Application.DoEvents()
        Me.TimerImport.Enabled = False
        TimerStop = True
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Application.DoEvents()
        Me.Close()
    End Sub

    Private Sub frmWMS_Service_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

End Class
