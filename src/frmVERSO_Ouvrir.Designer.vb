<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVERSO_Ouvrir
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabListing = New C1.Win.C1FlexGrid.C1FlexGrid With {.Location = New Point(8, 8), .Size = New Size(300, 280), .AllowEditing = False, _
                            .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row, .ExtendLastCol = True}
        Me.tabListing.Cols.Add.Name = "VERSO_ID"
        Me.tabListing.Cols("VERSO_ID").Visible = False
        Me.tabListing.Cols.Add.Name = "VERSO_Nom"
        Me.tabListing.Cols("VERSO_Nom").Caption = "Nom"
        Me.cmdOK = New Button With {.Text = "OK", .Location = New Point(316, 8), .Width = 90}
        Me.cmdSupprimer = New Button With {.Text = "Supprimer", .Location = New Point(316, 38), .Width = 90}
        Me.cmdAnnuler = New Button With {.Text = "Annuler", .Location = New Point(316, 265), .Width = 90, .DialogResult = DialogResult.Cancel}
        Me.SuspendLayout()
        Me.Controls.AddRange(New Control() {Me.tabListing, Me.cmdOK, Me.cmdSupprimer, Me.cmdAnnuler})
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdAnnuler
        Me.ClientSize = New Size(414, 296)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Ouvrir un modèle de verso"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents tabListing As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents cmdOK As Button
    Friend WithEvents cmdSupprimer As Button
    Friend WithEvents cmdAnnuler As Button
End Class
