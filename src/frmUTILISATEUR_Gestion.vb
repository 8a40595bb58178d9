Imports MimeNex.Config.Bool

''' <summary>
''' Manages the user list. Init shows the startup identification setting in chkUTILISATEUR_Is and
''' fills tabListing with the active users. Each add, edit or delete goes through
''' UTILISATEUR.ModUtilisateur and is followed by Charger, so the grid shows the table again. Edit
''' and delete act on the current row's UTILISATEUR_ID, which ID_Courant reads, and do nothing while
''' no data row is current.
''' </summary>
Public Class frmUTILISATEUR_Gestion
    Public Sub Init()
        ' If the stored value differs from the box's design state, this raises CheckedChanged,
        ' which writes the same value back through Set_Valeur.
        chkUTILISATEUR_Is.Checked = ModConfig_Bool.Get_Valeur(eID.UTILISATEUR_Is)
        Charger()
    End Sub

    ''' <summary>Liste les utilisateurs actifs par nom.</summary>
    Private Sub Charger()
        Dim DB As New ClsDatabase_Access_2003
        ' Cutting the count back to the fixed (header) rows drops every data row before the reader
        ' appends fresh ones, so a reload never doubles the list.
        tabListing.Rows.Count = tabListing.Rows.Fixed
        DB.SQL = "SELECT UTILISATEUR_ID, UTILISATEUR_Nom, UTILISATEUR_Login FROM UTILISATEUR WHERE UTILISATEUR_Inactif=0 ORDER BY UTILISATEUR_Nom"
        DB.Reader()
        Do While DB.Reader_Next
            tabListing.Rows.Count += 1
            tabListing(tabListing.Rows.Count - 1, "UTILISATEUR_ID") = DB.Read("UTILISATEUR_ID")
            tabListing(tabListing.Rows.Count - 1, "UTILISATEUR_Nom") = DB.Read("UTILISATEUR_Nom")
            tabListing(tabListing.Rows.Count - 1, "UTILISATEUR_Login") = DB.Read("UTILISATEUR_Login")
        Loop
        DB.Reader_Close()
        DB.Dispose() : DB = Nothing
    End Sub

    ''' <summary>ID de la ligne courante, 0 sans ligne.</summary>
    Private Function ID_Courant() As Long
        ' Row is below Fixed on the header row or when no row is current (-1), so 0 means there is
        ' nothing to act on.
        If tabListing.Row < tabListing.Rows.Fixed Then Return 0
        Return CLng(tabListing(tabListing.Row, "UTILISATEUR_ID"))
    End Function

    ''' <summary>L'identification au démarrage (Mainform.Init) suit la case.</summary>
    Private Sub chkUTILISATEUR_Is_CheckedChanged(sender As Object, e As EventArgs) Handles chkUTILISATEUR_Is.CheckedChanged
        ModConfig_Bool.Set_Valeur(eID.UTILISATEUR_Is, chkUTILISATEUR_Is.Checked)
    End Sub

    Private Sub cmdAjouter_Click(sender As Object, e As EventArgs) Handles cmdAjouter.Click
        UTILISATEUR.ModUtilisateur.Ajouter()
        Charger()
    End Sub

    Private Sub cmdModifier_Click(sender As Object, e As EventArgs) Handles cmdModifier.Click, tabListing.DoubleClick
        If ID_Courant() = 0 Then Exit Sub
        UTILISATEUR.ModUtilisateur.Modifier(ID_Courant())
        Charger()
    End Sub

    Private Sub cmdSupprimer_Click(sender As Object, e As EventArgs) Handles cmdSupprimer.Click
        If ID_Courant() = 0 Then Exit Sub
        ' Supprimer returns whether the user was removed; the list is reloaded only then.
        If UTILISATEUR.ModUtilisateur.Supprimer(ID_Courant()) Then Charger()
    End Sub
End Class
