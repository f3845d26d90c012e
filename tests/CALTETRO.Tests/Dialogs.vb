Imports System.Reflection

''' <summary>
''' Answers the message boxes and file dialogs that the forms show while a test drives them: it
''' keeps the text of each message box and closes it with the answer that Answer gives.
''' </summary>
Public Module Dialogs
    Public Messages As New List(Of String)
    Public Answer As Func(Of String, DialogResult) = Function(Text) DialogResult.OK
    Public FileName As String
    Private WithEvents Watch As New Timer With {.Interval = 50}

    Public Sub Reset()
        Messages.Clear()
        Answer = Function(Text) DialogResult.OK
        FileName = Nothing
        Watch.Start()
    End Sub

    Private Sub Watch_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Watch.Tick
        For Each Frm As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Frm.GetType().Name = "MessageBoxForm" AndAlso Frm.Visible Then
                Dim Text As String = Frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Frm)
                Messages.Add(Text)
                Frm.DialogResult = Answer(Text)
            End If
        Next
    End Sub

    ''' <summary>Finds a control of a form by its name.</summary>
    Public Function Ctl(ByVal Frm As Control, ByVal Name As String) As Object
        Return Frm.Controls.Find(Name, True)(0)
    End Function
End Module
