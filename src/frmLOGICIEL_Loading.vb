Imports MimeNex.Impression

''' <summary>
''' Startup splash. The main window passes itself to Init, then showing this form triggers Charger,
''' which fills the main window's controls from the database and the saved configuration.
''' </summary>
Public Class frmLOGICIEL_Loading

    ''' <summary>
    ''' Set by Init and used by every step of the load, so Init must run before the form is shown.
    ''' </summary>
    Private Main As Mainform

    ''' <summary>
    ''' Retient le Mainform à préparer ; le chargement se fait à l'affichage de l'écran.
    ''' </summary>
    Public Sub Init(ByVal Mainform As Mainform)
        Main = Mainform
        lblLogiciel.Text = "Allarex-Chèque " & General.ModGeneral.Version_Nom
    End Sub

    ''' <summary>
    ''' Charge puis se ferme. Une erreur est signalée et marque le démarrage comme échoué, ce qui
    ''' arrête Mainform.Init et empêche la sauvegarde de la configuration à la fermeture.
    ''' </summary>
    Private Sub frmLOGICIEL_Loading_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The load runs on the UI thread inside Shown. Processing pending messages first lets the
        ' splash paint before the wait.
        Application.DoEvents()
        Cursor.Current = Cursors.WaitCursor
        Try
            Charger()
        Catch ex As Exception
            Main.Init_Result_Ok = False
            MsgBox("Une erreur s'est produite lors du chargement du logiciel : " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Allarex-Chèque")
        End Try
        Cursor.Current = Cursors.Default
        ' Closing in both the success and error paths hands control back to whoever showed the
        ' splash. The flag set in the catch is what marks a failed load.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Peuple les listes du Mainform et y remet la configuration que Mainform_FormClosing a
    ''' enregistrée. Les textes passent avant les cases à cocher, dont les gestionnaires sont
    ''' appelés pour que les contrôles liés et les aperçus suivent même sans changement d'état.
    ''' </summary>
    Public Sub Charger()
        ' One connection serves every lookup below and is disposed at the end.
        Dim Db As New ClsDatabase_Access_2003

        'Listes
        Combo.ModCombo.Peupler(Main.cmbBANQUE_ID, "BANQUE", Db, Combo.ModCombo.eGenre.Feminin, False, False, False)
        ' The stored bank ID is selected only after the list is filled, because selection needs
        ' the items to be present.
        Combo.ModCombo.Selectionner(Main.cmbBANQUE_ID, Config.Int.ModConfig_Int.Get_Valeur(Config.Int.eID.BANQUE_ID, Db))
        ' The payee list is filled from the ORDRE table.
        Combo.ModCombo.Peupler(Main.cmbUN_CHEQUE_Ordre, "ORDRE", Db, Combo.ModCombo.eGenre.Masculin, False, False, False)

        ' Column-letter lists used to map spreadsheet columns to payee and amount.
        Excel.ModExcel.Lettre_Combo_Peupler(Main.cmbEXCEL_CHEQUE_COL_Ordre)
        Excel.ModExcel.Lettre_Combo_Peupler(Main.cmbEXCEL_CHEQUE_COL_Montant)
        ' "Aucune" (-1) : pas de colonne pour le verso.
        Excel.ModExcel.Lettre_Combo_Peupler(Main.cmbEXCEL_CHEQUE_COL_Verso, True)
        ' Each column choice is restored after all three lists exist. The back column takes the
        ' setting stored under EXCEL_CHEQUE_COL_Adossement.
        Combo.ModCombo.Selectionner(Main.cmbEXCEL_CHEQUE_COL_Ordre, Config.Int.ModConfig_Int.Get_Valeur(Config.Int.eID.EXCEL_CHEQUE_COL_Ordre, Db))
        Combo.ModCombo.Selectionner(Main.cmbEXCEL_CHEQUE_COL_Montant, Config.Int.ModConfig_Int.Get_Valeur(Config.Int.eID.EXCEL_CHEQUE_COL_Montant, Db))
        Combo.ModCombo.Selectionner(Main.cmbEXCEL_CHEQUE_COL_Verso, Config.Int.ModConfig_Int.Get_Valeur(Config.Int.eID.EXCEL_CHEQUE_COL_Adossement, Db))
        Main.upEXCEL_CHEQUE_Ligne_Debut.Value = Config.Int.ModConfig_Int.Get_Valeur(Config.Int.eID.EXCEL_CHEQUE_Ligne_Debut, Db)

        Imprimante.ModImprimante.Combo_Peupler(Main.cmbIMPRIMANTE_Nom)
        ' A stored value of 0, 1 or 2 checks exactly one of the three orientation buttons. Any
        ' other value leaves all three unchecked.
        Dim Sens As Integer = Config.Int.ModConfig_Int.Get_Valeur(Config.Int.eID.IMPRIMANTE_Sens, Db)
        Main.cmdIMPRIMANTE_Sens_0.Checked = (Sens = 0)
        Main.cmdIMPRIMANTE_Sens_1.Checked = (Sens = 1)
        Main.cmdIMPRIMANTE_Sens_2.Checked = (Sens = 2)

        'Verso : police, couleur, texte, alignements et signature, comme un modèle de verso
        Dim Modele As VERSO.ModVERSO.sData = VERSO.ModVERSO.Init()
        ' The back settings are collected in a model that starts from VERSO.ModVERSO.Init
        ' defaults, then applied to the main window in one ToMainform call.
        Modele.VERSO_Content = Config.Str.ModConfig_Str.Get_Valeur(Config.Str.eID.VERSO_Content, Db)
        ' Alignments and font style are stored as integers and cast back to their enums. FontStyle
        ' is a flags enum, so a stored 3 gives Bold plus Italic.
        Modele.VERSO_Align_X = CType(Config.Int.ModConfig_Int.Get_Valeur(Config.Int.eID.VERSO_Align_X, Db), eAlign_X)
        Modele.VERSO_Align_Y = CType(Config.Int.ModConfig_Int.Get_Valeur(Config.Int.eID.VERSO_Align_Y, Db), eAlign_Y)
        Modele.VERSO_Police_Nom = Config.Str.ModConfig_Str.Get_Valeur(Config.Str.eID.VERSO_Police_Nom, Db)
        ' Font sizes are stored as decimals and narrowed to Single for the font constructors.
        Modele.VERSO_Police_Taille = CSng(Config.Dec.ModConfig_Dec.Get_Valeur(Config.Dec.eID.VERSO_Police_Taille, Db))
        Modele.VERSO_Police_Style = CType(Config.Int.ModConfig_Int.Get_Valeur(Config.Int.eID.VERSO_Police_Style, Db), FontStyle)
        ' Colours are stored as HTML-style strings and converted back to colours here.
        Modele.VERSO_Couleur = Couleurs.HTML.ModCouleur_Html.ToColor(Config.Str.ModConfig_Str.Get_Valeur(Config.Str.eID.VERSO_Couleur, Db))
        Modele.VERSO_Signature_Is = Config.Bool.ModConfig_Bool.Get_Valeur(Config.Bool.eID.VERSO_SIGNATURE_Is, Db)
        VERSO.ModVERSO.ToMainform(Main, Modele)

        'Recto
        Main.usrCHEQUE_Recto_Apercu.RECTO_Police = New Font(Config.Str.ModConfig_Str.Get_Valeur(Config.Str.eID.RECTO_Police_Nom, Db), CSng(Config.Dec.ModConfig_Dec.Get_Valeur(Config.Dec.eID.RECTO_Police_Taille, Db)), CType(Config.Int.ModConfig_Int.Get_Valeur(Config.Int.eID.RECTO_Police_Style, Db), FontStyle))
        ' The recto preview takes the font built just above, and its colour is converted the same
        ' way as the back colour.
        Main.usrCHEQUE_Recto_Apercu.RECTO_Couleur = Couleurs.HTML.ModCouleur_Html.ToColor(Config.Str.ModConfig_Str.Get_Valeur(Config.Str.eID.RECTO_Couleur, Db))
        ' The crossing text has its own font and colour, built the same way as the recto ones.
        Main.usrCHEQUE_Recto_Apercu.CHEQUE_BARRE_Police = New Font(Config.Str.ModConfig_Str.Get_Valeur(Config.Str.eID.CHEQUE_BARRE_Police_Nom, Db), CSng(Config.Dec.ModConfig_Dec.Get_Valeur(Config.Dec.eID.CHEQUE_BARRE_Police_Taille, Db)), CType(Config.Int.ModConfig_Int.Get_Valeur(Config.Int.eID.CHEQUE_BARRE_Police_Style, Db), FontStyle))
        Main.usrCHEQUE_Recto_Apercu.CHEQUE_BARRE_Couleur = Couleurs.HTML.ModCouleur_Html.ToColor(Config.Str.ModConfig_Str.Get_Valeur(Config.Str.eID.CHEQUE_BARRE_Couleur, Db))
        ' The city, security character and crossing text go straight into the main window's boxes.
        Main.txtCHEQUE_Ville.Text = Config.Str.ModConfig_Str.Get_Valeur(Config.Str.eID.CHEQUE_Ville, Db)
        Main.txtCHEQUE_SECURITE_Caractere.Text = Config.Str.ModConfig_Str.Get_Valeur(Config.Str.eID.CHEQUE_SECURITE_Caractere, Db)
        Main.txtCHEQUE_BARRE_Texte.Text = Config.Str.ModConfig_Str.Get_Valeur(Config.Str.eID.CHEQUE_BARRE_Content, Db)

        'Cases à cocher
        Main.chkUN_CHEQUE_Sauvegarder.Checked = Config.Bool.ModConfig_Bool.Get_Valeur(Config.Bool.eID.SAUVEGARDE_ORDRE_Auto, Db)
        ' frmCHEQUE_Imprimer reads this box to decide whether the cheques in the list share one
        ' back text.
        Main.chkPLUSIEURS_CHEQUE_VERSO_Unique.Checked = Config.Bool.ModConfig_Bool.Get_Valeur(Config.Bool.eID.VERSO_Unique, Db)
        Main.chkRECTO_SIGNATURE_Is.Checked = Config.Bool.ModConfig_Bool.Get_Valeur(Config.Bool.eID.RECTO_SIGNATURE_Is, Db)
        Main.chkCHEQUE_SECURITE_Is.Checked = Config.Bool.ModConfig_Bool.Get_Valeur(Config.Bool.eID.CHEQUE_SECURITE_Is, Db)
        Main.chkCHEQUE_BARRE_Is.Checked = Config.Bool.ModConfig_Bool.Get_Valeur(Config.Bool.eID.CHEQUE_BARRE_Is, Db)
        ' These handlers are called from another class, so Mainform must declare them with access
        ' wider than Private. The back-signature handler is also called, although its box is not
        ' set in this block.
        Main.chkSAUVEGARDE_ORDRE_Auto_CheckedChanged(Main.chkUN_CHEQUE_Sauvegarder, EventArgs.Empty)
        Main.chkVERSO_Unique_CheckedChanged(Main.chkPLUSIEURS_CHEQUE_VERSO_Unique, EventArgs.Empty)
        Main.chkVERSO_SIGNATURE_Is_CheckedChanged(Main.chkVERSO_SIGNATURE_Is, EventArgs.Empty)
        Main.chkRECTO_SIGNATURE_Is_CheckedChanged(Main.chkRECTO_SIGNATURE_Is, EventArgs.Empty)
        Main.chkCHEQUE_SECURITE_Is_CheckedChanged(Main.chkCHEQUE_SECURITE_Is, EventArgs.Empty)
        Main.chkCHEQUE_BARRE_Is_CheckedChanged(Main.chkCHEQUE_BARRE_Is, EventArgs.Empty)

        'Signature commune aux deux aperçus, affichée selon leurs cases à cocher
        Dim Fichier As String = Fichiers.ModFichier.DataFolderGet() & Variables.ModVariables.SIGNATURE_Path
        ' Without a saved signature file, both previews keep whatever image they already had.
        If IO.File.Exists(Fichier) Then
            Dim Img As Image = Imagerie.ModImagerie.FichierToImage(Fichier)
            ' The one loaded image is handed to both previews.
            Main.usrCHEQUE_Recto_Apercu.RECTO_SIGNATURE_Image = Img
            Main.UsrCHEQUE_Verso_Apercu.Verso_SIGNATURE_Image = Img
        End If

        Db.Dispose()
        Db = Nothing
    End Sub

End Class
