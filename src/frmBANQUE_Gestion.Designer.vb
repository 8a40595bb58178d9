<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBANQUE_Gestion
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabListing = New C1.Win.C1FlexGrid.C1FlexGrid With {.Location = New Point(8, 8), .Size = New Size(300, 280), .AllowEditing = False, _
                            .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox, .ExtendLastCol = True}
        Me.tabListing.Cols.Add.Name = "BANQUE_ID"
        Me.tabListing.Cols("BANQUE_ID").Visible = False
        Me.tabListing.Cols.Add.Name = "BANQUE_Nom"
        Me.tabListing.Cols("BANQUE_Nom").Caption = "Nom"
        Me.cmdAjouter = New Button With {.Text = "Ajouter", .Location = New Point(316, 8), .Width = 90}
        Me.cmdModifier = New Button With {.Text = "Modifier", .Location = New Point(316, 38), .Width = 90}
        Me.cmdDupliquer = New Button With {.Text = "Dupliquer", .Location = New Point(316, 68), .Width = 90}
        Me.cmdSupprimer = New Button With {.Text = "Supprimer", .Location = New Point(316, 98), .Width = 90}
        Me.cmdExporter = New Button With {.Text = "Exporter", .Location = New Point(316, 128), .Width = 90}
        Me.cmdFermer = New Button With {.Text = "Fermer", .Location = New Point(316, 265), .Width = 90, .DialogResult = DialogResult.Cancel}
        Me.SuspendLayout()
        Me.Controls.AddRange(New Control() {Me.tabListing, Me.cmdAjouter, Me.cmdModifier, Me.cmdDupliquer, Me.cmdSupprimer, Me.cmdExporter, Me.cmdFermer})
        Me.CancelButton = Me.cmdFermer
        Me.ClientSize = New Size(414, 296)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Gabarits de banque"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents tabListing As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents cmdAjouter As Button
    Friend WithEvents cmdModifier As Button
    Friend WithEvents cmdDupliquer As Button
    Friend WithEvents cmdSupprimer As Button
    Friend WithEvents cmdExporter As Button
    Friend WithEvents cmdFermer As Button
End Class
