<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents TS As System.Windows.Forms.ToolStrip
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents Pro As System.Windows.Forms.ToolStripProgressBar

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip
        Me.TS = New System.Windows.Forms.ToolStrip
        Me.StatusStrip = New System.Windows.Forms.StatusStrip
        Me.Pro = New System.Windows.Forms.ToolStripProgressBar
        Me.SuspendLayout()
        Me.MenuStrip.Name = "MenuStrip"
        Me.TS.Name = "TS"
        Me.TS.Visible = False
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Items.Add(New System.Windows.Forms.ToolStripStatusLabel With {.Name = "status", .Spring = True, .TextAlign = System.Drawing.ContentAlignment.MiddleLeft})
        Me.StatusStrip.Items.Add(Me.Pro)
        Me.Pro.Name = "Pro"
        Me.Pro.Visible = False
        Me.ClientSize = New System.Drawing.Size(1024, 700)
        Me.Controls.Add(Me.TS)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "FrmMain"
        Me.Text = "CALTETRO"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
