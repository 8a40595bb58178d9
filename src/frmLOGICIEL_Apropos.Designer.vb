<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLOGICIEL_Apropos
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblLogiciel_Nom = New Label With {.Location = New Point(12, 12), .AutoSize = True, .Font = New Font("Arial", 12, FontStyle.Bold)}
        Me.lblVersion = New Label With {.Location = New Point(12, 42), .AutoSize = True}
        Me.lblEditeur = New Label With {.Location = New Point(12, 64), .AutoSize = True}
        Me.lnkSite = New LinkLabel With {.Location = New Point(12, 86), .AutoSize = True}
        Me.cmdOK = New Button With {.Text = "OK", .Location = New Point(217, 116), .DialogResult = DialogResult.OK}
        Me.SuspendLayout()
        Me.Controls.AddRange(New Control() {Me.lblLogiciel_Nom, Me.lblVersion, Me.lblEditeur, Me.lnkSite, Me.cmdOK})
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdOK
        Me.ClientSize = New Size(304, 148)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "A propos"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lblLogiciel_Nom As Label
    Friend WithEvents lblVersion As Label
    Friend WithEvents lblEditeur As Label
    Friend WithEvents lnkSite As LinkLabel
    Friend WithEvents cmdOK As Button
End Class
