''' <summary>
''' Lists active bank templates by name in a grid and hands the add, edit, duplicate, delete and
''' export actions to the BANQUE module. The key for single-row actions is the current row's
''' BANQUE_ID, and 0 means the cursor is not on a data row, which stops the action. The grid is
''' rebuilt from the table after add, edit and duplicate, and after a delete only when the module
''' returns True. Export leaves the grid as it is.
''' </summary>
Public Class frmBANQUE_Gestion
    Public Sub Init()
        Charger()
    End Sub

    ''' <summary>Liste les gabarits actifs par nom.</summary>
    Private Sub Charger()
        Dim DB As New ClsDatabase_Access_2003
        ' Setting the count back to the fixed rows drops the previous data rows but keeps the
        ' header, so each reload starts empty.
        tabListing.Rows.Count = tabListing.Rows.Fixed
        DB.SQL = "SELECT BANQUE_ID, BANQUE_Nom FROM BANQUE WHERE BANQUE_Inactif=0 ORDER BY BANQUE_Nom"
        DB.Reader()
        Do While DB.Reader_Next
            tabListing.Rows.Count += 1
            tabListing(tabListing.Rows.Count - 1, "BANQUE_ID") = DB.Read("BANQUE_ID")
            tabListing(tabListing.Rows.Count - 1, "BANQUE_Nom") = DB.Read("BANQUE_Nom")
        Loop
        DB.Reader_Close()
        DB.Dispose() : DB = Nothing
    End Sub

    ''' <summary>ID de la ligne courante, 0 sans ligne.</summary>
    Private Function ID_Courant() As Long
        ' Row is below Fixed when the cursor is on the header or on no row, and both cases give 0.
        If tabListing.Row < tabListing.Rows.Fixed Then Return 0
        Return CLng(tabListing(tabListing.Row, "BANQUE_ID"))
    End Function

    Private Sub cmdAjouter_Click(sender As Object, e As EventArgs) Handles cmdAjouter.Click
        BANQUE.ModBANQUE.Ajouter()
        Charger()
    End Sub

    Private Sub cmdModifier_Click(sender As Object, e As EventArgs) Handles cmdModifier.Click, tabListing.DoubleClick
        If ID_Courant() = 0 Then Exit Sub
        BANQUE.ModBANQUE.Modifier(ID_Courant())
        Charger()
    End Sub

    Private Sub cmdDupliquer_Click(sender As Object, e As EventArgs) Handles cmdDupliquer.Click
        If ID_Courant() = 0 Then Exit Sub
        BANQUE.ModBANQUE.Dupliquer(ID_Courant())
        Charger()
    End Sub

    Private Sub cmdSupprimer_Click(sender As Object, e As EventArgs) Handles cmdSupprimer.Click
        If ID_Courant() = 0 Then Exit Sub
        If BANQUE.ModBANQUE.Supprimer(ID_Courant()) Then Charger()
    End Sub

    ''' <summary>Exporte les gabarits des lignes sélectionnées.</summary>
    Private Sub cmdExporter_Click(sender As Object, e As EventArgs) Handles cmdExporter.Click
        Dim IDs As New List(Of Long)
        For Each Ligne As C1.Win.C1FlexGrid.Row In tabListing.Rows.Selected
            IDs.Add(CLng(tabListing(Ligne.Index, "BANQUE_ID")))
        Next
        ' With no selected rows, no export call is made.
        If IDs.Count = 0 Then Exit Sub
        BANQUE.ModBANQUE.Exporter(IDs.ToArray)
    End Sub
End Class
