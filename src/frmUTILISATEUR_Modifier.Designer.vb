<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUTILISATEUR_Modifier
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblUTILISATEUR_Nom = New Label With {.Text = "Nom :", .Location = New Point(8, 11), .AutoSize = True}
        Me.txtUTILISATEUR_Nom = New usrTexteBox With {.Location = New Point(110, 8), .Width = 230}
        Me.lblUTILISATEUR_Login = New Label With {.Text = "Identifiant :", .Location = New Point(8, 39), .AutoSize = True}
        Me.txtUTILISATEUR_Login = New usrTexteBox With {.Location = New Point(110, 36), .Width = 230}
        Me.lblUTILISATEUR_Password = New Label With {.Text = "Mot de passe :", .Location = New Point(8, 67), .AutoSize = True}
        Me.txtUTILISATEUR_Password = New usrTexteBox With {.Location = New Point(110, 64), .Width = 230, .UseSystemPasswordChar = True}
        Me.cmdOK = New Button With {.Text = "OK", .Location = New Point(184, 96), .DialogResult = DialogResult.OK}
        Me.cmdAnnuler = New Button With {.Text = "Annuler", .Location = New Point(265, 96), .DialogResult = DialogResult.Cancel}
        Me.SuspendLayout()
        Me.Controls.AddRange(New Control() {Me.lblUTILISATEUR_Nom, Me.txtUTILISATEUR_Nom, Me.lblUTILISATEUR_Login, Me.txtUTILISATEUR_Login, _
                                            Me.lblUTILISATEUR_Password, Me.txtUTILISATEUR_Password, Me.cmdOK, Me.cmdAnnuler})
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdAnnuler
        Me.ClientSize = New Size(350, 128)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Utilisateur"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lblUTILISATEUR_Nom As Label
    Friend WithEvents txtUTILISATEUR_Nom As usrTexteBox
    Friend WithEvents lblUTILISATEUR_Login As Label
    Friend WithEvents txtUTILISATEUR_Login As usrTexteBox
    Friend WithEvents lblUTILISATEUR_Password As Label
    Friend WithEvents txtUTILISATEUR_Password As usrTexteBox
    Friend WithEvents cmdOK As Button
    Friend WithEvents cmdAnnuler As Button
End Class
