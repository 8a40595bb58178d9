''' <summary>
''' Shows the history of printed cheques in a grid whose columns come from the Champs table, and
''' offers print, PDF and Excel output of that grid. Init builds the columns from Champs, then
''' Charger adds one row per active history record. Each field is read by the same name that serves
''' as its column key. Each output button builds a fresh export over the grid as currently loaded.
''' </summary>
Public Class frmHISTORIQUE_Gestion
    ''' <summary>Colonnes de la liste : champ, titre, type et format.</summary>
    Private Shared ReadOnly Champs As String(,) = { _
        {"HISTORIQUE_Date", "Date", "System.DateTime", "g"}, _
        {"HISTORIQUE_Num", "N°", "System.Int32", ""}, _
        {"BANQUE_Nom", "Banque", "System.String", ""}, _
        {"HISTORIQUE_Ordre", "Ordre", "System.String", ""}, _
        {"HISTORIQUE_Montant", "Montant", "System.Decimal", "N2"}, _
        {"UTILISATEUR_Nom", "Utilisateur", "System.String", ""}}

    Public Sub Init()
        ' Columns are added, not replaced, so Init must run only once per form; a second call
        ' would duplicate them. Type.GetType resolves the type names, and the formats are .NET
        ' codes: g gives a short date and time, and N2 gives two decimals.
        For i As Integer = 0 To Champs.GetLength(0) - 1
            Dim Col As C1.Win.C1FlexGrid.Column = tabListing.Cols.Add
            Col.Name = Champs(i, 0)
            Col.Caption = Champs(i, 1)
            Col.DataType = Type.GetType(Champs(i, 2))
            Col.Format = Champs(i, 3)
        Next
        Charger()
    End Sub

    ''' <summary>Liste les chèques imprimés, du plus récent au plus ancien, avec banque et utilisateur.</summary>
    Private Sub Charger()
        Dim DB As New ClsDatabase_Access_2003
        Dim Valeur As Object
        tabListing.Rows.Count = tabListing.Rows.Fixed
        ' The LEFT JOINs keep a history row whose bank or user is absent. The ID sort breaks ties
        ' between cheques with the same date, so the newest comes first.
        DB.SQL = "SELECT HISTORIQUE.HISTORIQUE_Date, HISTORIQUE.HISTORIQUE_Num, BANQUE.BANQUE_Nom, HISTORIQUE.HISTORIQUE_Ordre, " & _
                 "HISTORIQUE.HISTORIQUE_Montant, UTILISATEUR.UTILISATEUR_Nom " & _
                 "FROM (HISTORIQUE LEFT JOIN BANQUE ON HISTORIQUE.BANQUE_ID=BANQUE.BANQUE_ID) " & _
                 "LEFT JOIN UTILISATEUR ON HISTORIQUE.UTILISATEUR_ID=UTILISATEUR.UTILISATEUR_ID " & _
                 "WHERE HISTORIQUE.HISTORIQUE_Inactif=0 ORDER BY HISTORIQUE.HISTORIQUE_Date DESC, HISTORIQUE.HISTORIQUE_ID DESC"
        DB.Reader()
        Do While DB.Reader_Next
            tabListing.Rows.Count += 1
            For i As Integer = 0 To Champs.GetLength(0) - 1
                ' Sans utilisateur connecté (ID 0), la jointure ne rend pas de nom.
                Valeur = DB.Read(Champs(i, 0))
                tabListing(tabListing.Rows.Count - 1, Champs(i, 0)) = IIf(IsDBNull(Valeur), "", Valeur)
            Next
        Loop
        DB.Reader_Close()
        DB.Dispose() : DB = Nothing
        ' Sizing runs after filling, so column widths fit the loaded values.
        tabListing.AutoSizeCols()
    End Sub

    ''' <summary>Export de la liste, en portrait (l'aperçu de Mono ignore le paysage), colonnes calculées d'après la grille.</summary>
    Private Function Export() As clsExport
        Export = New clsExport(tabListing, False, True)
        Export.Titre = "Historique des chèques imprimés"
    End Function

    Private Sub cmdImprimer_Click(sender As Object, e As EventArgs) Handles cmdImprimer.Click
        Export().Imprimer(True)
    End Sub

    Private Sub cmdPDF_Click(sender As Object, e As EventArgs) Handles cmdPDF.Click
        Export().PDF("", True)
    End Sub

    Private Sub cmdExcel_Click(sender As Object, e As EventArgs) Handles cmdExcel.Click
        Export().Excel("", True)
    End Sub

    Private Sub cmdFermer_Click(sender As Object, e As EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub
End Class
