<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHISTORIQUE_Gestion
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabListing = New C1.Win.C1FlexGrid.C1FlexGrid With {.Location = New Point(8, 8), .Size = New Size(620, 330), .AllowEditing = False, _
                            .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row, .ExtendLastCol = True}
        Me.cmdImprimer = New Button With {.Text = "Imprimer", .Location = New Point(8, 346), .Width = 90}
        Me.cmdPDF = New Button With {.Text = "PDF", .Location = New Point(104, 346), .Width = 90}
        Me.cmdExcel = New Button With {.Text = "Excel", .Location = New Point(200, 346), .Width = 90}
        Me.cmdFermer = New Button With {.Text = "Fermer", .Location = New Point(538, 346), .Width = 90, .DialogResult = DialogResult.Cancel}
        Me.SuspendLayout()
        Me.Controls.AddRange(New Control() {Me.tabListing, Me.cmdImprimer, Me.cmdPDF, Me.cmdExcel, Me.cmdFermer})
        Me.CancelButton = Me.cmdFermer
        Me.ClientSize = New Size(636, 378)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Historique des chèques imprimés"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents tabListing As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents cmdImprimer As Button
    Friend WithEvents cmdPDF As Button
    Friend WithEvents cmdExcel As Button
    Friend WithEvents cmdFermer As Button
End Class
