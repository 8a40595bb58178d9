<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCHEQUE_Imprimer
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
        Me.lblCHEQUE_Nombre = New System.Windows.Forms.Label()
        Me.chkVERSO_Is = New System.Windows.Forms.CheckBox()
        Me.cmdImprimer = New System.Windows.Forms.Button()
        Me.cmdAnnuler = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblCHEQUE_Nombre
        '
        Me.lblCHEQUE_Nombre.AutoSize = True
        Me.lblCHEQUE_Nombre.Location = New System.Drawing.Point(12, 12)
        Me.lblCHEQUE_Nombre.Name = "lblCHEQUE_Nombre"
        '
        'chkVERSO_Is
        '
        Me.chkVERSO_Is.AutoSize = True
        Me.chkVERSO_Is.Location = New System.Drawing.Point(12, 40)
        Me.chkVERSO_Is.Name = "chkVERSO_Is"
        Me.chkVERSO_Is.Text = "Imprimer aussi le verso de chaque chèque"
        '
        'cmdImprimer
        '
        Me.cmdImprimer.Location = New System.Drawing.Point(176, 76)
        Me.cmdImprimer.Name = "cmdImprimer"
        Me.cmdImprimer.Size = New System.Drawing.Size(90, 26)
        Me.cmdImprimer.Text = "Imprimer"
        '
        'cmdAnnuler
        '
        Me.cmdAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdAnnuler.Location = New System.Drawing.Point(272, 76)
        Me.cmdAnnuler.Name = "cmdAnnuler"
        Me.cmdAnnuler.Size = New System.Drawing.Size(90, 26)
        Me.cmdAnnuler.Text = "Annuler"
        '
        'frmCHEQUE_Imprimer
        '
        Me.AcceptButton = Me.cmdImprimer
        Me.CancelButton = Me.cmdAnnuler
        Me.ClientSize = New System.Drawing.Size(374, 114)
        Me.Controls.Add(Me.lblCHEQUE_Nombre)
        Me.Controls.Add(Me.chkVERSO_Is)
        Me.Controls.Add(Me.cmdImprimer)
        Me.Controls.Add(Me.cmdAnnuler)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCHEQUE_Imprimer"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Imprimer les chèques"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCHEQUE_Nombre As System.Windows.Forms.Label
    Friend WithEvents chkVERSO_Is As System.Windows.Forms.CheckBox
    Friend WithEvents cmdImprimer As System.Windows.Forms.Button
    Friend WithEvents cmdAnnuler As System.Windows.Forms.Button
End Class
