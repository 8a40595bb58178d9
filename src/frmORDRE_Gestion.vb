''' <summary>
''' Lists active payees by name and routes add, edit and delete to ModORDRE. Delete goes through
''' ModORDRE.Supprimer, which asks for confirmation. On Yes it sets ORDRE_Inactif to 1, so the
''' reload's ORDRE_Inactif=0 filter drops the row. On No it returns False and the grid is not
''' reloaded. Add and edit always reload.
''' </summary>
Public Class frmORDRE_Gestion
    Public Sub Init()
        Charger()
    End Sub

    ''' <summary>Liste les bénéficiaires actifs par nom.</summary>
    Private Sub Charger()
        Dim DB As New ClsDatabase_Access_2003
        tabListing.Rows.Count = tabListing.Rows.Fixed
        DB.SQL = "SELECT ORDRE_ID, ORDRE_Nom FROM ORDRE WHERE ORDRE_Inactif=0 ORDER BY ORDRE_Nom"
        DB.Reader()
        Do While DB.Reader_Next
            tabListing.Rows.Count += 1
            tabListing(tabListing.Rows.Count - 1, "ORDRE_ID") = DB.Read("ORDRE_ID")
            tabListing(tabListing.Rows.Count - 1, "ORDRE_Nom") = DB.Read("ORDRE_Nom")
        Loop
        DB.Reader_Close()
        DB.Dispose() : DB = Nothing
    End Sub

    ''' <summary>ID de la ligne courante, 0 sans ligne.</summary>
    Private Function ID_Courant() As Long
        ' 0 is also the ID ModORDRE uses for a payee not yet saved, so it serves as the
        ' no-selection value.
        If tabListing.Row < tabListing.Rows.Fixed Then Return 0
        Return CLng(tabListing(tabListing.Row, "ORDRE_ID"))
    End Function

    Private Sub cmdAjouter_Click(sender As Object, e As EventArgs) Handles cmdAjouter.Click
        ' The grid reloads even when the dialog was cancelled, because the result of Ajouter is
        ' not checked.
        ORDRE.ModORDRE.Ajouter()
        Charger()
    End Sub

    Private Sub cmdModifier_Click(sender As Object, e As EventArgs) Handles cmdModifier.Click, tabListing.DoubleClick
        If ID_Courant() = 0 Then Exit Sub
        ORDRE.ModORDRE.Modifier(ID_Courant())
        Charger()
    End Sub

    Private Sub cmdSupprimer_Click(sender As Object, e As EventArgs) Handles cmdSupprimer.Click
        If ID_Courant() = 0 Then Exit Sub
        If ORDRE.ModORDRE.Supprimer(ID_Courant()) Then Charger()
    End Sub
End Class
