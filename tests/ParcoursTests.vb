Imports System.Drawing.Printing
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports MimeNex

''' <summary>
''' Parcours de l'utilisateur dans le Mainform, sans l'afficher : assistant (J3), plusieurs
''' chèques (J6), fichier Excel (J7), impression de tous les chèques (J9), verso imprimé (J10),
''' signature (J12), imprimante et sens (J21). Seuls, comme ImpressionTests : le chargement
''' remplit la liste des imprimantes, qui se remplit mal sous deux fils à la fois.
''' </summary>
<Collection("Seuls")>
Public Class ParcoursTests

    ''' <summary>Le Mainform avec sa fenêtre et le travail de l'écran de chargement, comme DemarrageTests.</summary>
    Private Shared Function Charger() As Mainform
        Dim Main As New Mainform
        Dim Fenetre As IntPtr = Main.Handle
        Dim Chargement As New frmLOGICIEL_Loading
        Chargement.Init(Main) : Chargement.Charger() : Chargement.Dispose()
        Return Main
    End Function

    ''' <summary>Le clic de l'utilisateur : PerformClick ne fait rien sur une fenêtre jamais affichée.</summary>
    Private Shared Sub Cliquer(ByVal Controle As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Controle, {EventArgs.Empty})
    End Sub

    ''' <summary>Bouton Ajouter, puis la saisie : l'ordre dans la cellule ouverte, montant et verso dans la ligne.</summary>
    Private Shared Sub Ligne_Ajouter(ByVal M As Mainform, ByVal Ordre As String, ByVal Montant As Decimal, ByVal Verso As String)
        Dim Grille As C1.Win.C1FlexGrid.C1FlexGrid = M.TabPLUSIEURS_CHEQUE_Listing
        Cliquer(M.cmdPLUSIEURS_CHEQUE_Ajouter)
        Grille.Editor.Text = Ordre
        Grille(Grille.Row, "CHEQUE_Montant") = Montant
        Grille(Grille.Row, "CHEQUE_Verso") = Verso
    End Sub

    ''' <summary>Répond OK à chaque MsgBox ouverte pendant Action ; rend leurs textes.</summary>
    Private Shared Function Messages_Repondre(ByVal Action As Action) As List(Of String)
        Dim Textes As New List(Of String)
        Dim Minuterie As New Timer With {.Interval = 200}
        AddHandler Minuterie.Tick, Sub()
                                       For Each F As Form In Application.OpenForms.Cast(Of Form).ToList
                                           If F.GetType.Name = "MessageBoxForm" AndAlso F.DialogResult = DialogResult.None Then
                                               Textes.Add(CStr(F.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(F)))
                                               F.DialogResult = DialogResult.OK
                                           End If
                                       Next
                                   End Sub
        Minuterie.Start()
        Action()
        Minuterie.Dispose()
        Return Textes
    End Function

    Private Shared Function Teinte(ByVal Img As Image) As Integer
        Return CType(Img, Bitmap).GetPixel(18, 18).ToArgb
    End Function

    ''' <summary>L'étape Index est affichée, son image teintée (_1), les autres au repos (_0).</summary>
    Private Shared Sub Etape_Verifier(ByVal M As Mainform, ByVal Index As Integer)
        Assert.Equal(Index, M.Etapes.SelectedIndex)
        Assert.Equal(Index > 0, M.cmdETAPE_Precedent.Enabled)
        Assert.Equal(Index < 2, M.cmdETAPE_Suivant.Enabled)
        For Each Pic As PictureBox In {M.picETAPE_01, M.picETAPE_02, M.picETAPE_03}
            Dim N As Integer = CInt(Pic.Name.Substring(9))
            Assert.Equal(Teinte(M.imgListEtape.Images("etape_0" & N & If(N = Index + 1, "_1", "_0"))), Teinte(Pic.Image))
        Next
    End Sub

    <Fact>
    Public Sub Assistant_Suivant_Precedent_Et_Images_Des_Etapes()
        Dim Main As Mainform = Charger()
        ' Affichés, les onglets ont leur fenêtre : sans elle, ils ne lèvent pas SelectedIndexChanged.
        Dim Onglets As IntPtr = Main.Etapes.Handle
        Etape_Verifier(Main, 0)
        Cliquer(Main.cmdETAPE_Suivant)
        Etape_Verifier(Main, 1)
        Cliquer(Main.cmdETAPE_Suivant)
        Etape_Verifier(Main, 2)
        Cliquer(Main.cmdETAPE_Precedent)
        Etape_Verifier(Main, 1)
        Cliquer(Main.picETAPE_01)
        Etape_Verifier(Main, 0)
        Main.Dispose()
    End Sub

    ''' <summary>Les lignes ajoutées sont numérotées ; l'aperçu suit la ligne courante, le verso de la ligne sauf verso unique.</summary>
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub Plusieurs_Cheques_Numerotes_Et_Apercu_De_La_Ligne(ByVal Unique As Boolean)
        Dim Main As Mainform = Charger()
        Dim Grille As C1.Win.C1FlexGrid.C1FlexGrid = Main.TabPLUSIEURS_CHEQUE_Listing
        Main.optACTION_Plusieurs_Cheque.Checked = True
        Main.chkPLUSIEURS_CHEQUE_VERSO_Unique.Checked = Unique
        Main.txtVERSO_Content.Text = "Verso commun"
        Ligne_Ajouter(Main, "Durand", 12.5D, "Verso Durand")
        Ligne_Ajouter(Main, "Martin", 40D, "Verso Martin")

        For Each Ligne As Integer In {1, 2, 1}
            Grille.Row = Ligne
            Assert.Equal(Ligne, Grille(Ligne, "LIGNE"))
            Assert.Equal({"Durand", "Martin"}(Ligne - 1), Main.usrCHEQUE_Recto_Apercu.CHEQUE_Ordre)
            Assert.Equal({12.5D, 40D}(Ligne - 1), Main.usrCHEQUE_Recto_Apercu.CHEQUE_Montant)
            Assert.Equal(If(Unique, "Verso commun", {"Verso Durand", "Verso Martin"}(Ligne - 1)), Main.UsrCHEQUE_Verso_Apercu.Verso_Content)
        Next
        ' L'en-tête, deux chèques et la ligne de saisie d'un nouveau.
        Assert.Equal(4, Grille.Rows.Count)
        Main.Dispose()
    End Sub

    <Fact>
    Public Sub Fichier_Excel_Remplit_La_Liste_Et_L_Apercu()
        Dim Fichier As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N") & ".xls")
        Dim Cellules(,) As Object = {{"Ordre", "Verso", "Montant"}, {"Durand", "Merci", 12.5}, {"Martin", "Loyer", 40}}
        Dim Livre As New C1.C1Excel.C1XLBook
        For R As Integer = 0 To 2
            For C As Integer = 0 To 2
                Livre.Sheets(0)(R, C).Value = Cellules(R, C)
            Next
        Next
        Livre.Save(Fichier) : Livre.Dispose()

        Dim Main As Mainform = Charger()
        Main.optACTION_Plusieurs_Excel.Checked = True
        Main.chkEXCEL_CHEQUE_VERSO_Unique.Checked = False
        Main.txtEXCEL_CHEQUE_Fichier.Text = Fichier
        Main.upEXCEL_CHEQUE_Ligne_Debut.Value = 2
        Combo.ModCombo.Selectionner(Main.cmbEXCEL_CHEQUE_COL_Ordre, 0)
        Combo.ModCombo.Selectionner(Main.cmbEXCEL_CHEQUE_COL_Verso, 1)
        Combo.ModCombo.Selectionner(Main.cmbEXCEL_CHEQUE_COL_Montant, 2)
        Cliquer(Main.cmdEXCEL_CHEQUE_Apercu)

        Dim Grille As C1.Win.C1FlexGrid.C1FlexGrid = Main.tabEXCEL_PLUSIEURS_Listing
        Assert.Same(Main.ongPlusieurs_Excel_Apercu, Main.Onglets.SelectedTab)
        Assert.Equal(3, Grille.Rows.Count)
        For Ligne As Integer = 1 To 2
            Assert.Equal(New Object() {Ligne, Cellules(Ligne, 0), CDec(Cellules(Ligne, 2)), Cellules(Ligne, 1)},
                         {Grille(Ligne, "LIGNE"), Grille(Ligne, "CHEQUE_Ordre"), Grille(Ligne, "CHEQUE_Montant"), Grille(Ligne, "CHEQUE_Verso")})
        Next
        Assert.Equal("Durand", Main.usrCHEQUE_Recto_Apercu.CHEQUE_Ordre)
        Grille.Row = 2
        Assert.Equal("Martin", Main.usrCHEQUE_Recto_Apercu.CHEQUE_Ordre)
        Assert.Equal(40D, Main.usrCHEQUE_Recto_Apercu.CHEQUE_Montant)
        Assert.Equal("Loyer", Main.UsrCHEQUE_Verso_Apercu.Verso_Content)
        Main.Dispose()
        File.Delete(Fichier)
    End Sub

    ''' <summary>Mode 0 un chèque, 1 plusieurs (sans la ligne de saisie), 2 fichier Excel.</summary>
    <Theory>
    <InlineData(0, 0, 1)>
    <InlineData(1, 0, 0)>
    <InlineData(1, 2, 2)>
    <InlineData(2, 3, 3)>
    Public Sub Imprimer_Tout_Compte_Les_Cheques_Du_Mode(ByVal Mode As Integer, ByVal Lignes As Integer, ByVal Attendu As Integer)
        Dim Main As Mainform = Charger()
        Select Case Mode
            Case 0 : Main.optACTION_Un_cheque.Checked = True
            Case 1 : Main.optACTION_Plusieurs_Cheque.Checked = True
            Case 2 : Main.optACTION_Plusieurs_Excel.Checked = True
        End Select
        For Ligne As Integer = 1 To Lignes
            If Mode = 1 Then Ligne_Ajouter(Main, "Ordre " & Ligne, Ligne, "") Else Main.tabEXCEL_PLUSIEURS_Listing.Rows.Add()
        Next

        Dim F As New frmCHEQUE_Imprimer
        F.Init(Main)
        Assert.StartsWith(Attendu & " chèque(s) à imprimer", F.lblCHEQUE_Nombre.Text)
        Assert.Equal(Attendu > 0, F.cmdImprimer.Enabled)
        F.Dispose()
        Main.Dispose()
    End Sub

    ''' <summary>Passée en gris, l'image perd les gris clairs (255 - Tolérance à 255) : le fond blanc, et l'orange à tolérance 80.</summary>
    <Theory>
    <InlineData(80, True)>
    <InlineData(50, False)>
    Public Sub Signature_Grise_Sur_Fond_Transparent(ByVal Tolerance As Integer, ByVal Clair_Transparent As Boolean)
        Dim Image As New Bitmap(3, 1)
        Image.SetPixel(0, 0, Color.White)
        Image.SetPixel(1, 0, Color.FromArgb(20, 40, 100))
        Image.SetPixel(2, 0, Color.FromArgb(200, 100, 60))

        Dim Signature As Bitmap = CType(Imagerie.ModImagerie.Transparence_GrayScale_Creer(Image, Tolerance), Bitmap)
        Assert.Equal(0, Signature.GetPixel(0, 0).A)
        Assert.Equal(Color.FromArgb(80, 80, 80).ToArgb, Signature.GetPixel(1, 0).ToArgb)
        Dim Clair As Color = Signature.GetPixel(2, 0)
        If Clair_Transparent Then Assert.Equal(0, Clair.A) Else Assert.Equal(Color.FromArgb(180, 180, 180).ToArgb, Clair.ToArgb)
        Assert.Equal(Color.White.ToArgb, Image.GetPixel(0, 0).ToArgb)
    End Sub

    ''' <summary>
    ''' L'image est lue sans retenir son fichier : ouvert ailleurs en lecture, il se lit ; sans
    ''' image, il se réécrit aussitôt après l'erreur.
    ''' </summary>
    <Fact>
    Public Sub Image_Lue_Sans_Retenir_Son_Fichier()
        Dim Fichier As String = Path.GetTempFileName()
        Using Image As New Bitmap(4, 2)
            Image.Save(Fichier, Imaging.ImageFormat.Png)
        End Using
        Using Ouvert As New FileStream(Fichier, FileMode.Open, FileAccess.Read, FileShare.Read)
            Using Lue As Image = Imagerie.ModImagerie.FichierToImage(Fichier)
                Assert.Equal(New Size(4, 2), Lue.Size)
            End Using
        End Using

        File.WriteAllText(Fichier, "pas une image")
        Assert.ThrowsAny(Of ArgumentException)(Function() Imagerie.ModImagerie.FichierToImage(Fichier))
        File.WriteAllText(Fichier, "réécrit")
        File.Delete(Fichier)
    End Sub

    ''' <summary>Plus allongée que la zone, l'image y tient entière : 400x100 dans 300x50 donne 200x50 entre deux bandes du fond.</summary>
    <Fact>
    Public Sub Image_Redimensionnee_Tient_Dans_La_Zone()
        Dim Source As String = Path.GetTempFileName(), Destination As String = Path.GetTempFileName()
        Using Image As New Bitmap(400, 100)
            Using Dessin As Graphics = Graphics.FromImage(Image)
                Dessin.Clear(Color.Red)
            End Using
            Image.Save(Source, Imaging.ImageFormat.Png)
        End Using

        Imagerie.Dimension.ModImagerie_Dimension.Redimensionner(Source, Destination, 300, 50, Brushes.White, Imaging.ImageFormat.Png)

        Using Resultat As New Bitmap(Destination)
            Assert.Equal(New Size(300, 50), Resultat.Size)
            Assert.Equal(Color.White.ToArgb, Resultat.GetPixel(20, 25).ToArgb)
            Assert.Equal(Color.Red.ToArgb, Resultat.GetPixel(150, 25).ToArgb)
        End Using
        File.Delete(Source) : File.Delete(Destination)
    End Sub

    Private Shared ReadOnly Hasard As New Random

    Private Shared Function Banque_Creer(ByVal Num_Last As Integer) As Long
        Dim B As BANQUE.sData = BANQUE.ModBANQUE.Init()
        B.BANQUE_Nom = "Parcours " & Guid.NewGuid.ToString("N")
        B.BANQUE_CHEQUE_Num_Last = Num_Last
        B.BANQUE_CHEQUE_Largeur = 17.5D : B.BANQUE_CHEQUE_Hauteur = 8D
        B.BANQUE_ORDRE_X = 1D : B.BANQUE_ORDRE_Y = 3.2D : B.BANQUE_ORDRE_Largeur = 11D : B.BANQUE_ORDRE_Hauteur = 0.7D
        Return BANQUE.ModBANQUE.Memoriser(B).BANQUE_ID
    End Function

    ''' <summary>Des chiffres seuls : "ff" ou "fi" sortiraient du PDF en ligature.</summary>
    Private Shared Function Jeton() As String
        Return Hasard.Next(10000000, 100000000).ToString
    End Function

    Private Shared Function Pdfs() As String()
        Dim Dossier As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Return If(Directory.Exists(Dossier), Directory.GetFiles(Dossier, "*.pdf"), New String() {})
    End Function

    ''' <summary>
    ''' Le texte (pdftotext, avec Options) des PDF que cups-pdf a écrits hors de la liste Avant, une
    ''' fois chacun des Mots lu : cups-pdf les écrit quelques secondes après, et d'autres travaux
    ''' de la file peuvent s'y mêler.
    ''' </summary>
    Private Shared Function Pdfs_Lire(ByVal Avant As String(), ByVal Mots As String(), Optional ByVal Options As String = "") As List(Of String)
        Dim Textes As New List(Of String)
        For Essai As Integer = 1 To 60
            Threading.Thread.Sleep(1000)
            Textes.Clear()
            For Each Pdf As String In Pdfs().Except(Avant)
                Dim Lecture As Process = Process.Start(New ProcessStartInfo("pdftotext", Options & " """ & Pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                Textes.Add(Lecture.StandardOutput.ReadToEnd()) : Lecture.WaitForExit()
            Next
            If Mots.All(Function(Mot) Textes.Any(Function(T) T.Contains(Mot))) Then Exit For
        Next
        Return Textes
    End Function

    Private Shared Function Distance(ByVal A As PointF, ByVal B As PointF) As Double
        Return Math.Sqrt((A.X - B.X) ^ 2 + (A.Y - B.Y) ^ 2)
    End Function

    <Fact>
    Public Sub Imprimante_Par_Defaut_Choisie_Dans_La_Liste()
        Dim Liste As New ComboBox
        Imprimante.ModImprimante.Combo_Peupler(Liste)
        Assert.Equal(PrinterSettings.InstalledPrinters.Count, Liste.Items.Count)
        Assert.Equal("PDF", Liste.SelectedItem)
    End Sub

    <Fact>
    Public Sub Imprimer_Tout_Imprime_Les_Deux_Cheques_De_La_Liste()
        Dim ID As Long = Banque_Creer(500)
        Dim Main As Mainform = Charger()
        Combo.ModCombo.Selectionner(Main.cmbBANQUE_ID, ID)
        Main.optACTION_Plusieurs_Cheque.Checked = True
        Dim Ordres() As String = {"Dupont " & Jeton(), "Durand " & Jeton()}
        Ligne_Ajouter(Main, Ordres(0), 10D, "")
        Ligne_Ajouter(Main, Ordres(1), 20D, "")
        ' Quitter la cellule ouverte y écrit l'ordre tapé.
        Main.TabPLUSIEURS_CHEQUE_Listing.Row = 1
        Dim F As New frmCHEQUE_Imprimer
        F.Init(Main)
        F.chkVERSO_Is.Checked = False
        Dim Avant As String() = Pdfs()

        Cliquer(F.cmdImprimer)

        Assert.Equal(502, BANQUE.ModBANQUE.Init(ID).BANQUE_CHEQUE_Num_Last)
        ' Un PDF par chèque.
        Dim Textes As List(Of String) = Pdfs_Lire(Avant, Ordres)
        Assert.Single(Textes, Function(T) T.Contains(Ordres(0)))
        Assert.Single(Textes, Function(T) T.Contains(Ordres(1)))
        Assert.DoesNotContain(Textes, Function(T) T.Contains(Ordres(0)) AndAlso T.Contains(Ordres(1)))
        F.Dispose()
        Main.Dispose()
    End Sub

    ''' <summary>
    ''' Le verso imprimé, tourné d'un quart de tour : le sens 1 garde la position, le sens 0 la
    ''' décale de la moitié de (largeur du papier - hauteur du chèque), le sens 2 de toute la différence.
    ''' </summary>
    <Fact>
    Public Sub Verso_Imprime_Son_Texte_Decale_Selon_Le_Sens()
        Dim ID As Long = Banque_Creer(1)
        Dim Main As Mainform = Charger()
        Combo.ModCombo.Selectionner(Main.cmbBANQUE_ID, ID)
        Main.chkVERSO_SIGNATURE_Is.Checked = False
        Main.cmdVERSO_ALIGN_X_Click(Main.cmdVERSO_ALIGN_X_Gauche, Nothing)
        Main.cmdVERSO_ALIGN_Y_Click(Main.cmdVERSO_ALIGN_Y_Haut, Nothing)
        Dim Mots() As String = {"Verso0", "Verso1", "Verso2"}.Select(Function(M) M & Jeton()).ToArray
        Dim Sens() As C1.Win.C1Command.C1Command = {Main.cmdIMPRIMANTE_Sens_0, Main.cmdIMPRIMANTE_Sens_1, Main.cmdIMPRIMANTE_Sens_2}
        Dim Avant As String() = Pdfs()
        For Choix As Integer = 0 To 2
            For Each Commande As C1.Win.C1Command.C1Command In Sens
                Commande.Checked = Commande Is Sens(Choix)
            Next
            Call New clsCheque_Verso_Imprimer().Imprimer(Mots(Choix), Main)
        Next

        ' cups-pdf tourne la page pour la lecture : on compare les positions du mot, non un axe.
        Dim Textes As String = String.Join("", Pdfs_Lire(Avant, Mots, "-bbox"))
        Dim Coin(2) As PointF
        For Choix As Integer = 0 To 2
            Dim Mot As Match = Regex.Match(Textes, "xMin=""([\d.]+)"" yMin=""([\d.]+)""[^>]*>" & Mots(Choix) & "<")
            Assert.True(Mot.Success, Mots(Choix) & " absent : " & Textes)
            Coin(Choix) = New PointF(Single.Parse(Mot.Groups(1).Value, CultureInfo.InvariantCulture), Single.Parse(Mot.Groups(2).Value, CultureInfo.InvariantCulture))
        Next
        ' En points : A4 (8,27 pouces) moins le chèque de 8 cm.
        Dim Ecart As Double = 827 * 0.72 - 80 / 25.4 * 72
        Assert.InRange(Distance(Coin(1), Coin(2)), Ecart - 1, Ecart + 1)
        Assert.InRange(Distance(Coin(0), New PointF((Coin(1).X + Coin(2).X) / 2, (Coin(1).Y + Coin(2).Y) / 2)), 0, 1)
        Main.Dispose()
    End Sub

    ''' <summary>Sans banque, le recto s'arrête au message de l'étape 2 : ni erreur, ni ligne d'historique.</summary>
    <Fact>
    Public Sub Recto_Sans_Banque_Affiche_Le_Message_Sans_Rien_Ecrire()
        Dim Main As Mainform = Charger()
        Main.cmbBANQUE_ID.Items.Clear()
        Main.txtUN_CHEQUE_Montant.Text = "10"
        Dim Compter As Func(Of Object) = Function()
                                             Dim DB As New ClsDatabase_Access_2003 With {.SQL = "SELECT COUNT(*) FROM HISTORIQUE"}
                                             DB.Reader() : DB.Reader_Next()
                                             Dim Nombre As Object = DB.Read(0)
                                             DB.Dispose()
                                             Return Nombre
                                         End Function
        Dim Lignes As Object = Compter()

        Dim Messages As List(Of String) = Messages_Repondre(Sub() Cliquer(Main.cmdUN_CHEQUE_RECTO_Imprimer))

        Assert.Equal("Veuillez créer une banque à l'étape 2.", Messages.Last)
        Assert.Equal(Lignes, Compter())
        Main.Dispose()
    End Sub

    ''' <summary>Le montant tapé dans la liste passe à l'aperçu comme il se lit : 0 pour un texte qui n'est pas un nombre.</summary>
    <Fact>
    Public Sub Montant_Tape_Dans_La_Liste_Suit_L_Apercu()
        Dim Main As Mainform = Charger()
        Dim Grille As C1.Win.C1FlexGrid.C1FlexGrid = Main.TabPLUSIEURS_CHEQUE_Listing
        Main.optACTION_Plusieurs_Cheque.Checked = True
        Ligne_Ajouter(Main, "Durand", 12.5D, "")
        Grille.StartEditing(1, Grille.Cols("CHEQUE_Montant").Index)
        For Each Saisie As KeyValuePair(Of String, Decimal) In {New KeyValuePair(Of String, Decimal)("12x", 0D), New KeyValuePair(Of String, Decimal)("250,75", 250.75D)}
            Grille.Editor.Text = Saisie.Key
            GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Grille.Editor, {New KeyEventArgs(Keys.X)})
            Assert.Equal(Saisie.Value, Main.usrCHEQUE_Recto_Apercu.CHEQUE_Montant)
        Next
        Main.Dispose()
    End Sub

End Class
