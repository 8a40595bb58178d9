''' <summary>
''' About box whose Init fills the title, name, version, publisher and link from the general module.
''' Clicking the link opens that address through the internet module.
''' </summary>
Public Class frmLOGICIEL_Apropos
    ''' <summary>Nom, version, éditeur et site du logiciel ; OK ferme.</summary>
    Public Sub Init()
        Me.Text = "A propos de " & General.ModGeneral.Logiciel_Nom
        lblLogiciel_Nom.Text = General.ModGeneral.Logiciel_Nom
        lblVersion.Text = "Version " & General.ModGeneral.Version_Nom
        lblEditeur.Text = "Editeur : " & General.ModGeneral.Logiciel_Editeur
        lnkSite.Text = General.ModGeneral.Site_URL
    End Sub

    Private Sub lnkSite_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkSite.LinkClicked
        Internet.ModInternet.Naviguer(General.ModGeneral.Site_URL)
    End Sub
End Class
