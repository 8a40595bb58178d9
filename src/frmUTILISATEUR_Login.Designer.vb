<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUTILISATEUR_Login
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblLogin = New Label With {.Text = "Identifiant :", .Location = New Point(8, 11), .AutoSize = True}
        Me.txtLogin = New usrTexteBox With {.Location = New Point(110, 8), .Width = 230}
        Me.lblPassword = New Label With {.Text = "Mot de passe :", .Location = New Point(8, 39), .AutoSize = True}
        Me.txtPassword = New usrTexteBox With {.Location = New Point(110, 36), .Width = 230, .UseSystemPasswordChar = True}
        Me.cmdOK = New Button With {.Text = "OK", .Location = New Point(184, 68)}
        Me.cmdAnnuler = New Button With {.Text = "Annuler", .Location = New Point(265, 68), .DialogResult = DialogResult.Cancel}
        Me.SuspendLayout()
        Me.Controls.AddRange(New Control() {Me.lblLogin, Me.txtLogin, Me.lblPassword, Me.txtPassword, Me.cmdOK, Me.cmdAnnuler})
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdAnnuler
        Me.ClientSize = New Size(350, 100)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Identification"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lblLogin As Label
    Friend WithEvents txtLogin As usrTexteBox
    Friend WithEvents lblPassword As Label
    Friend WithEvents txtPassword As usrTexteBox
    Friend WithEvents cmdOK As Button
    Friend WithEvents cmdAnnuler As Button
End Class
