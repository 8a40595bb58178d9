<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDEBRIDAGE_Accueil
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTexte = New System.Windows.Forms.Label()
        Me.lnkSite = New System.Windows.Forms.LinkLabel()
        Me.cmdContinuer = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblTexte
        '
        Me.lblTexte.Location = New System.Drawing.Point(12, 12)
        Me.lblTexte.Name = "lblTexte"
        Me.lblTexte.Size = New System.Drawing.Size(396, 56)
        '
        'lnkSite
        '
        Me.lnkSite.AutoSize = True
        Me.lnkSite.Location = New System.Drawing.Point(12, 72)
        Me.lnkSite.Name = "lnkSite"
        Me.lnkSite.TabIndex = 1
        '
        'cmdContinuer
        '
        Me.cmdContinuer.Location = New System.Drawing.Point(238, 104)
        Me.cmdContinuer.Name = "cmdContinuer"
        Me.cmdContinuer.TabIndex = 0
        Me.cmdContinuer.Size = New System.Drawing.Size(170, 28)
        Me.cmdContinuer.Text = "Continuer l'évaluation"
        '
        'frmDEBRIDAGE_Accueil
        '
        Me.AcceptButton = Me.cmdContinuer
        Me.ClientSize = New System.Drawing.Size(420, 144)
        Me.Controls.Add(Me.lblTexte)
        Me.Controls.Add(Me.lnkSite)
        Me.Controls.Add(Me.cmdContinuer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDEBRIDAGE_Accueil"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Allarex-Chèque - Version d'évaluation"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTexte As System.Windows.Forms.Label
    Friend WithEvents lnkSite As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdContinuer As System.Windows.Forms.Button
End Class
