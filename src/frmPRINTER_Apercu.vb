''' <summary>
''' Shows a preview of the document already attached to Apercu and lets the user zoom, choose how
''' many pages sit side by side, step through pages, change printer settings and print. The Zoom
''' slider value is a percentage divided by 100. Page buttons shift the zero-based StartPage, and
''' RechargePage then updates the label and redraws. Printing swaps in a status-dialog print
''' controller before Print, then closes the form.
''' </summary>
Public Class frmPRINTER_Apercu
    Public Page_Count As Integer = 0
    Private Sub Zoom_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles Zoom.Scroll
        On Error Resume Next
        ' A slider value of 150 gives a zoom of 1.5.
        Apercu.Zoom = Zoom.Value / 100
    End Sub

    Private Sub frmPRINTER_Apercu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Apercu.Zoom = Zoom.Value / 100
        cmbShowPage.Text = "1"
        Apercu.StartPage = 0
        Call RechargePage()
        Zoom.Focus()
    End Sub
    Private Sub RechargePage()
        ' StartPage counts from zero, so StartPage 2 shows "3".
        lblPage.Text = Apercu.StartPage + 1
        Apercu.Invalidate()
    End Sub
    Private Sub cmbShowPage_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbShowPage.SelectedIndexChanged
        ' Text converts implicitly to Integer; empty text is skipped because it would not convert.
        If cmbShowPage.Text <> "" Then Apercu.Columns = cmbShowPage.Text
    End Sub
    Private Sub cmdConfiguration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConfiguration.Click
        ' The dialog edits the document's own PrinterSettings, so its choices carry into the later
        ' Print.
        PrintDialog.PrinterSettings = Apercu.Document.PrinterSettings
        PrintDialog.ShowDialog()
    End Sub
    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        ' Mono's preview leaves the document on its preview controller, which would print nothing.
        Apercu.Document.PrintController = New PrintControllerWithStatusDialog(New Printing.StandardPrintController)
        Apercu.Document.Print()
        Me.Close()
    End Sub
    Private Sub cmdAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click
        ' Only cancelling sets Cancel; printing closes without setting a result.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub cmdPAGE_Precedent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPAGE_Precedent.Click
        ' Stops StartPage from going below zero.
        If Apercu.StartPage = 0 Then
            Exit Sub
        Else
            Apercu.StartPage -= 1
            Call RechargePage()
        End If
    End Sub

    Private Sub cmdPAGE_Suivant_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPAGE_Suivant.Click
        Apercu.StartPage += 1
        Call RechargePage()
    End Sub
End Class
