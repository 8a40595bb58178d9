Public Class frmUTILISATEUR_Modifier
    ''' <summary>Remplit la feuille avec l'utilisateur ; OK et Annuler ferment avec leur DialogResult.</summary>
    Public Sub Init(ByVal Data As UTILISATEUR.sData)
        txtUTILISATEUR_Nom.Text = Data.UTILISATEUR_Nom
        txtUTILISATEUR_Login.Text = Data.UTILISATEUR_Login
        txtUTILISATEUR_Password.Text = Data.UTILISATEUR_Password
    End Sub
End Class
