<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLOGICIEL_Loading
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
        Me.lblLogiciel = New System.Windows.Forms.Label()
        Me.lblChargement = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblLogiciel
        '
        Me.lblLogiciel.AutoSize = True
        Me.lblLogiciel.Location = New System.Drawing.Point(20, 20)
        Me.lblLogiciel.Name = "lblLogiciel"
        '
        'lblChargement
        '
        Me.lblChargement.AutoSize = True
        Me.lblChargement.Location = New System.Drawing.Point(20, 50)
        Me.lblChargement.Name = "lblChargement"
        Me.lblChargement.Text = "Chargement…"
        '
        'frmLOGICIEL_Loading
        '
        Me.ClientSize = New System.Drawing.Size(280, 90)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblLogiciel)
        Me.Controls.Add(Me.lblChargement)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmLOGICIEL_Loading"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Allarex-Chèque"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblLogiciel As System.Windows.Forms.Label
    Friend WithEvents lblChargement As System.Windows.Forms.Label
End Class
