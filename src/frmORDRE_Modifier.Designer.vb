<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmORDRE_Modifier
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblORDRE_Nom = New Label With {.Text = "Nom :", .Location = New Point(8, 11), .AutoSize = True}
        Me.txtORDRE_Nom = New usrTexteBox With {.Location = New Point(80, 8), .Width = 260}
        Me.cmdOK = New Button With {.Text = "OK", .Location = New Point(184, 40), .DialogResult = DialogResult.OK}
        Me.cmdAnnuler = New Button With {.Text = "Annuler", .Location = New Point(265, 40), .DialogResult = DialogResult.Cancel}
        Me.SuspendLayout()
        Me.Controls.AddRange(New Control() {Me.lblORDRE_Nom, Me.txtORDRE_Nom, Me.cmdOK, Me.cmdAnnuler})
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdAnnuler
        Me.ClientSize = New Size(350, 72)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Bénéficiaire"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents lblORDRE_Nom As Label
    Friend WithEvents txtORDRE_Nom As usrTexteBox
    Friend WithEvents cmdOK As Button
    Friend WithEvents cmdAnnuler As Button
End Class
