''' <summary>
''' Lists the active verso models by name in tabListing. OK or a double-click closes the dialog with
''' OK only while a data row is current. Supprimer deletes the current model through VERSO.ModVERSO
''' and reloads the list when that call reports success.
''' </summary>
Public Class frmVERSO_Ouvrir
    Public Sub Init()
        Charger()
    End Sub

    ''' <summary>Liste les modèles actifs par nom.</summary>
    Private Sub Charger()
        Dim DB As New ClsDatabase_Access_2003
        ' Back to the header rows only, so reloading after a delete leaves no stale lines.
        tabListing.Rows.Count = tabListing.Rows.Fixed
        DB.SQL = "SELECT VERSO_ID, VERSO_Nom FROM VERSO WHERE VERSO_Inactif=0 ORDER BY VERSO_Nom"
        DB.Reader()
        Do While DB.Reader_Next
            tabListing.Rows.Count += 1
            tabListing(tabListing.Rows.Count - 1, "VERSO_ID") = DB.Read("VERSO_ID")
            tabListing(tabListing.Rows.Count - 1, "VERSO_Nom") = DB.Read("VERSO_Nom")
        Loop
        DB.Reader_Close()
        DB.Dispose() : DB = Nothing
    End Sub

    ''' <summary>ModVERSO.Ouvrir lit le modèle de la ligne courante ; sans ligne, la feuille reste ouverte.</summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click, tabListing.DoubleClick
        If tabListing.Row < tabListing.Rows.Fixed Then Exit Sub
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdSupprimer_Click(sender As Object, e As EventArgs) Handles cmdSupprimer.Click
        If tabListing.Row < tabListing.Rows.Fixed Then Exit Sub
        If VERSO.ModVERSO.Supprimer(CLng(tabListing(tabListing.Row, "VERSO_ID"))) Then Charger()
    End Sub
End Class
