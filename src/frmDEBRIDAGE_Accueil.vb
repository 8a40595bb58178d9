''' <summary>
''' Evaluation-version welcome screen. Init takes the main window's icon and fills the text and link
''' from the general module, the link opens that same address through the internet module, and
''' Continue closes the dialog with OK.
''' </summary>
Public Class frmDEBRIDAGE_Accueil

    ''' <summary>
    ''' Prépare l'écran d'accueil de la version d'évaluation, avec l'icône du Mainform.
    ''' </summary>
    Public Sub Init(ByVal Main As Mainform)
        Me.Icon = Main.Icon
        lblTexte.Text = "Vous utilisez la version d'évaluation d'Allarex-Chèque " & General.ModGeneral.Version_Nom & "." & vbCrLf & vbCrLf _
                      & "Pour acquérir le logiciel, rendez-vous sur notre site :"
        lnkSite.Text = General.ModGeneral.Site_URL
    End Sub

    Private Sub lnkSite_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSite.LinkClicked
        Internet.ModInternet.Naviguer(General.ModGeneral.Site_URL)
    End Sub

    Private Sub cmdContinuer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdContinuer.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
