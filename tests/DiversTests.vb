Imports System.IO
Imports System.Reflection
Imports C1.Win.C1FlexGrid

''' <summary>
''' These tests carry no Collection attribute, so xUnit may run them alongside other test classes.
''' The bank names below get a Guid token so that they stay apart from rows written by other runs.
''' </summary>
Public Class DiversTests

    <Fact>
    Public Sub Historique_Memoriser_puis_Init_rend_la_ligne()
        ' The test relies on Memoriser filling Data.HISTORIQUE_ID, because the reload below looks
        ' the row up by that ID.
        Dim Data As HISTORIQUE.sData = HISTORIQUE.ModHISTORIQUE.Init()
        Data.BANQUE_ID = 7 : Data.UTILISATEUR_ID = 3 : Data.HISTORIQUE_Num = 1234567
        Data.HISTORIQUE_Date = New Date(2024, 5, 17, 10, 30, 0)
        ' The apostrophe and the accented letters check that quoted and non-ASCII text comes back
        ' unchanged. The two-decimal amount checks that a Decimal value makes the round trip.
        Data.HISTORIQUE_Ordre = "Dupont l'Aîné" : Data.HISTORIQUE_Montant = 1234.56D
        HISTORIQUE.ModHISTORIQUE.Memoriser(Data)

        ' With an ID, Init reads the stored row and sets Result to OK when the row is found. For
        ' an unknown ID it gives Cancel, as the last assert shows.
        Dim Lu As HISTORIQUE.sData = HISTORIQUE.ModHISTORIQUE.Init(Data.HISTORIQUE_ID)
        Assert.Equal(DialogResult.OK, Lu.Result)
        Assert.Equal(Data.HISTORIQUE_ID, Lu.HISTORIQUE_ID)
        Assert.Equal(7L, Lu.BANQUE_ID) : Assert.Equal(3L, Lu.UTILISATEUR_ID)
        Assert.Equal(Data.HISTORIQUE_Date, Lu.HISTORIQUE_Date)
        Assert.Equal(1234567, Lu.HISTORIQUE_Num)
        Assert.Equal("Dupont l'Aîné", Lu.HISTORIQUE_Ordre)
        Assert.Equal(1234.56D, Lu.HISTORIQUE_Montant)
        ' Nothing here sets the inactive flag, so the stored row must read back as active.
        Assert.False(Lu.HISTORIQUE_Inactif)
        ' Un ID inconnu rend la structure vide, Result à Cancel.
        Assert.Equal(DialogResult.Cancel, HISTORIQUE.ModHISTORIQUE.Init(-1).Result)
    End Sub

    <Fact>
    Public Sub Pop_up_filtre_puis_selectionne_une_banque()
        ' The first 8 hex characters of a new Guid make both names unique to this run. The filter
        ' below can then match exactly one bank, even if banks from earlier runs are still in the
        ' table.
        Dim Jeton As String = Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim Ids(1) As Long
        For i As Integer = 0 To 1
            Dim Donnee As BANQUE.sData = BANQUE.ModBANQUE.Init()
            ' The two names begin with different words, so "zèbre" plus the token can match only
            ' the first bank.
            Donnee.BANQUE_Nom = {"Zèbre ", "Yack "}(i) & Jeton
            Ids(i) = BANQUE.ModBANQUE.Memoriser(Donnee).BANQUE_ID
        Next
        ' The search form writes the chosen name into Text and the chosen ID, as a string, into
        ' Tag. The asserts after Enter check both.
        Dim Lien As New LinkLabel With {.Text = "", .Tag = ""}
        Dim F As New frmLINKLABEL_Search
        ' The second argument here is a table name. Later in this test a full SELECT is passed
        ' instead, so Init takes either form.
        F.Init(Lien, "BANQUE")
        ' Find with searchAll True also searches nested containers, and index 0 takes the first
        ' match. If no control has that name, the index throws.
        Dim Grille As C1FlexGrid = CType(F.Controls.Find("TabData", True)(0), C1FlexGrid)
        Dim Saisie As Control = F.Controls.Find("txtRechercher", True)(0)

        ' Lower-case text against the stored "Zèbre" checks that the filter ignores case,
        ' including on the accented letter.
        Saisie.Text = "zèbre " & Jeton
        ' The key is never added to the text. Only KeyUp is raised, so the form filters on the
        ' text already set.
        Taper(Saisie, Keys.E)
        Dim Visibles As Integer = 0
        ' Rows hidden by the filter are left out of the count. A count of 1 means only the zèbre
        ' bank matched.
        For r As Integer = 0 To Grille.Rows.Count - 1
            If Grille.Rows(r).Visible Then Visibles += 1
        Next
        Assert.Equal(1, Visibles)

        ' Enter picks the remaining row, fills the link label, and sets Result to Selection.
        Taper(Saisie, Keys.Enter)
        Assert.Equal("Zèbre " & Jeton, Lien.Text)
        Assert.Equal(CStr(Ids(0)), Lien.Tag)
        Assert.Equal(LinkSearch.eResult.Selection, F.Result)
        F.Dispose()

        ' Une colonne vide dans la requête : le filtre passe la cellule sans tomber.
        F = New frmLINKLABEL_Search
        ' The NULL column gives cells with no value, which the filter must pass over while it
        ' scans each row.
        F.Init(Lien, "SELECT BANQUE_ID, BANQUE_Nom, NULL AS Note FROM BANQUE")
        Saisie = F.Controls.Find("txtRechercher", True)(0)
        Saisie.Text = "yack " & Jeton
        Taper(Saisie, Keys.K)
        Taper(Saisie, Keys.Enter)
        ' The Tag must now hold the ID of the second bank saved, the Yack one.
        Assert.Equal(CStr(Ids(1)), Lien.Tag)
        F.Dispose()
    End Sub

    ''' <summary>Lève KeyUp sur la zone de saisie, comme une touche relâchée.</summary>
    Private Sub Taper(ByVal Saisie As Control, ByVal Touche As Keys)
        ' The form is never shown, so no keyboard events reach the control. Calling the protected
        ' OnKeyUp through reflection runs the KeyUp handlers directly.
        GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Saisie, {New KeyEventArgs(Touche)})
    End Sub

End Class

''' <summary>
''' Ces tests passent seuls, après les autres : la restauration réécrit base.mdb, et la liste des
''' imprimantes de Mono (PrintingServicesUnix) se remplit mal sous deux fils à la fois.
''' </summary>
<CollectionDefinition("Seuls", DisableParallelization:=True)>
Public Class SeulsCollection
End Class

''' <summary>
''' This class shares the "Seuls" collection with ImpressionTests and ParcoursTests, so none of them
''' runs in parallel with another.
''' </summary>
<Collection("Seuls")>
Public Class SeulsTests

    <Fact>
    Public Sub Export_PDF_et_Excel_ecrivent_les_lignes()
        Dim Grille As New C1FlexGrid With {.Size = New Size(400, 200)}
        Dim Col As Column = Grille.Cols.Add : Col.Name = "Ordre" : Col.Caption = "Ordre"
        Col = Grille.Cols.Add : Col.Name = "Montant" : Col.Caption = "Montant" : Col.DataType = GetType(Decimal)
        ' Rows.Fixed counts the header rows. Adding 2 gives two data rows, at Fixed and at Fixed +
        ' 1.
        Grille.Rows.Count = Grille.Rows.Fixed + 2
        Grille(Grille.Rows.Fixed, "Ordre") = "Durand" : Grille(Grille.Rows.Fixed, "Montant") = 12.5D
        Grille(Grille.Rows.Fixed + 1, "Ordre") = "Martin" : Grille(Grille.Rows.Fixed + 1, "Montant") = 40D
        Dim Export As New clsExport(Grille, False, True)
        Export.Titre = "Historique"
        Dim Pdf As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & ".pdf")
        Dim Xls As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & ".xls")

        Export.PDF(Pdf, False)
        ' Only the PDF header signature is checked, not the content.
        Assert.StartsWith("%PDF", File.ReadAllText(Pdf))

        Export.Excel(Xls, False)
        Dim Classeur As New C1.C1Excel.C1XLBook
        Classeur.Load(Xls)
        Dim Textes As New List(Of String)
        ' The cells in rows 0 to 6 of columns 0 and 1 are collected, and the checks use Contains.
        ' This way the title, headers and data are found wherever the export places them.
        For r As Integer = 0 To 6
            For c As Integer = 0 To 1
                Textes.Add(CStr(Classeur.Sheets(0)(r, c).Value))
            Next
        Next
        Assert.Contains("Historique", Textes) : Assert.Contains("Montant", Textes)
        Assert.Contains("Durand", Textes) : Assert.Contains("Martin", Textes) : Assert.Contains("40", Textes)
        File.Delete(Pdf) : File.Delete(Xls)
    End Sub

    <Fact>
    Public Sub Sauvegarde_puis_Restauration_rend_le_dossier_des_donnees()
        ' The marker file sits in the live data folder, so the restore has to overwrite it.
        Dim Dossier As String = Fichiers.ModFichier.DataFolderGet()
        Dim Temoin As String = Dossier & "\temoin.txt"
        Dim Fichier As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & "." & Variables.ModVariables.SAUVEGARDE_Extension)
        File.WriteAllText(Temoin, "avant")

        Sauvegarde.ModSauvegarde.Sauvegarder(Fichier)
        File.WriteAllText(Temoin, "après")
        ' The restore must bring back "avant", which proves it replaces the newer file in the data
        ' folder.
        Sauvegarde.ModSauvegarde.Restaurer(Fichier)
        Assert.Equal("avant", File.ReadAllText(Temoin))

        ' Tout le dossier est dans la sauvegarde, chiffré par le mot de passe.
        Dim Zip As New ICSharpCode.SharpZipLib.Zip.ZipFile(Fichier)
        Assert.NotNull(Zip.GetEntry("base.mdb"))
        Assert.True(Zip.GetEntry("base.mdb").IsCrypted)
        Zip.Close()
        File.Delete(Temoin) : File.Delete(Fichier)
    End Sub

    <Fact>
    Public Sub Export_Excel_garde_toutes_les_colonnes_d_un_entete_fusionne()
        Dim Grille As New C1FlexGrid With {.Size = New Size(400, 200)}
        For Each Nom As String In {"Nom", "Prenom", "Ville"}
            Dim Col As Column = Grille.Cols.Add : Col.Name = Nom : Col.Caption = Nom
        Next
        ' Row 0, columns 0 to 1 is merged, which joins the Nom and Prenom headers and leaves Ville
        ' apart.
        Grille.MergedRanges.Add(New CellRange With {.r1 = 0, .c1 = 0, .r2 = 0, .c2 = 1})
        Grille.Rows.Count = Grille.Rows.Fixed + 1
        ' Row 1 is the first data row because the grid keeps its default single fixed row.
        Grille(1, "Nom") = "Durand" : Grille(1, "Prenom") = "Paul" : Grille(1, "Ville") = "Lyon"
        Dim Xls As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & ".xls")

        Dim Export As New clsExport(Grille, False, True)
        Export.Excel(Xls, False)
        ' NPOI's HSSF reader opens the binary .xls file and exposes its merged regions.
        Dim Classeur As NPOI.SS.UserModel.IWorkbook
        Using Flux As New FileStream(Xls, FileMode.Open, FileAccess.Read)
            Classeur = New NPOI.HSSF.UserModel.HSSFWorkbook(Flux)
        End Using
        Dim Feuille As NPOI.SS.UserModel.ISheet = Classeur.GetSheetAt(0)
        ' The data is on the last row and the headers on the row above it, whatever rows the title
        ' takes.
        Dim Ligne As NPOI.SS.UserModel.IRow = Feuille.GetRow(Feuille.LastRowNum)
        Assert.Equal({"Durand", "Paul", "Lyon"}, {0, 1, 2}.Select(Function(c) Ligne.GetCell(c).StringCellValue))
        ' L'entête fusionné couvre ses deux colonnes, pas celle de Ville.
        Assert.Equal(1, Feuille.NumMergedRegions)
        Assert.Equal(0, Feuille.GetMergedRegion(0).FirstColumn)
        Assert.Equal(1, Feuille.GetMergedRegion(0).LastColumn)
        Assert.Equal("Ville", Feuille.GetRow(Feuille.LastRowNum - 1).GetCell(2).StringCellValue)
        Classeur.Close()
        File.Delete(Xls)
    End Sub

    <Fact>
    Public Sub Sauvegarde_d_un_fichier_manquant_signale_l_erreur()
        Dim Fichier As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & ".zip")
        ' AddFile records a path that does not exist. The failure is expected from CreateZip, not
        ' from AddFile.
        Dim Zip As New clsZip(Fichier, "mdp")
        Zip.AddFile(Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & ".txt"), "absent.txt")
        Assert.ThrowsAny(Of Exception)(Sub() Zip.CreateZip())
        ' The archive is deleted in case CreateZip left a partial file. File.Delete does nothing
        ' if the file is absent.
        File.Delete(Fichier)
    End Sub

    <Fact>
    Public Sub Restauration_d_une_archive_a_sous_dossier_cree_le_sous_dossier()
        Dim Dossier As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)
        Dim Fichier As String = Dossier & ".zip"
        Using Sortie As New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(File.Create(Fichier))
            ' A directory entry with a trailing slash comes before the file inside it. ExtractAll
            ' must handle that entry and still write the file into the subfolder.
            Sortie.PutNextEntry(New ICSharpCode.SharpZipLib.Zip.ZipEntry("sous/"))
            Sortie.PutNextEntry(New ICSharpCode.SharpZipLib.Zip.ZipEntry("sous/a.txt"))
            Sortie.Write({65, 66}, 0, 2)
        End Using
        ' Only the root folder exists before extraction; the extraction itself must create "sous".
        Directory.CreateDirectory(Dossier)

        Dim Zip As New clsZip(Fichier)
        Zip.ExtractAll(Dossier)
        Assert.Equal("AB", File.ReadAllText(Path.Combine(Dossier, "sous", "a.txt")))
        Directory.Delete(Dossier, True) : File.Delete(Fichier)
    End Sub

    <Fact>
    Public Sub Extraction_d_un_chemin_qui_repete_un_dossier()
        Dim Dossier As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)
        Dim Fichier As String = Dossier & ".zip"
        Using Sortie As New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(File.Create(Fichier))
            ' The folder name "a" appears twice in the path. The file must land under a/b/a, with
            ' the second "a" nested below "b".
            Sortie.PutNextEntry(New ICSharpCode.SharpZipLib.Zip.ZipEntry("a/b/a/f.txt"))
            Sortie.Write({65}, 0, 1)
        End Using
        Directory.CreateDirectory(Dossier)

        Dim Zip As New clsZip(Fichier)
        ' Extract takes the entry name and the target root, and rebuilds the entry's relative path
        ' under that root.
        Zip.Extract("a/b/a/f.txt", Dossier)
        Assert.Equal("A", File.ReadAllText(Path.Combine(Dossier, "a", "b", "a", "f.txt")))
        Directory.Delete(Dossier, True) : File.Delete(Fichier)
    End Sub

End Class
