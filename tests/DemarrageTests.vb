Imports MimeNex

''' <summary>
''' Démarrage (J1) et configuration enregistrée à la fermeture (J2), sur la base de test.
''' </summary>
Public Class DemarrageTests

    ''' <summary>
    ''' Crée le Mainform avec sa fenêtre, sans l'afficher (Load ouvrirait les dialogues de
    ''' démarrage), et y fait le travail de l'écran de chargement.
    ''' </summary>
    Private Shared Function Charger() As Mainform
        Dim Main As New Mainform
        ' The value is never used; reading Handle is only what creates the form's window.
        Dim Fenetre As IntPtr = Main.Handle
        Dim Chargement As New frmLOGICIEL_Loading
        ' The loading form fills the given Mainform; disposing it afterwards leaves Main alive.
        ' The caller owns Main and must close or dispose it.
        Chargement.Init(Main)
        Chargement.Charger()
        Chargement.Dispose()
        Return Main
    End Function

    ''' <summary>Tout ce que Mainform_FormClosing enregistre, lu sur les contrôles.</summary>
    Private Shared Function Etat(ByVal M As Mainform) As String
        Dim R As usrCHEQUE_Recto = M.usrCHEQUE_Recto_Apercu
        Dim V As usrCHEQUE_Verso = M.UsrCHEQUE_Verso_Apercu
        ' Everything is joined with "|" into one string, so a single Assert.Equal compares the
        ' whole saved state. Colours go in as ARGB integers so that two colours with the same
        ' value match even if only one of them is named.
        Return String.Join("|", M.txtCHEQUE_Ville.Text, M.txtVERSO_Content.Text, M.txtCHEQUE_SECURITE_Caractere.Text, M.txtCHEQUE_BARRE_Texte.Text,
            Police(V.Verso_Police), Police(R.RECTO_Police), Police(R.CHEQUE_BARRE_Police),
            V.Verso_Couleur.ToArgb, R.RECTO_Couleur.ToArgb, R.CHEQUE_BARRE_Couleur.ToArgb,
            M.cmdVERSO_ALIGN_X_Gauche.Checked, M.cmdVERSO_ALIGN_X_Centre.Checked, M.cmdVERSO_ALIGN_X_Droite.Checked,
            M.cmdVERSO_ALIGN_Y_Haut.Checked, M.cmdVERSO_ALIGN_Y_Centre.Checked, M.cmdVERSO_ALIGN_Y_Bas.Checked, V.VERSO_Align_X, V.VERSO_Align_Y,
            M.cmdIMPRIMANTE_Sens_0.Checked, M.cmdIMPRIMANTE_Sens_1.Checked, M.cmdIMPRIMANTE_Sens_2.Checked,
            M.chkVERSO_SIGNATURE_Is.Checked, M.chkUN_CHEQUE_Sauvegarder.Checked, M.chkPLUSIEURS_CHEQUE_VERSO_Unique.Checked,
            M.chkRECTO_SIGNATURE_Is.Checked, M.chkCHEQUE_SECURITE_Is.Checked, M.chkCHEQUE_BARRE_Is.Checked,
            M.cmbEXCEL_CHEQUE_COL_Ordre.Text, M.cmbEXCEL_CHEQUE_COL_Montant.Text, M.cmbEXCEL_CHEQUE_COL_Verso.Text,
            M.upEXCEL_CHEQUE_Ligne_Debut.Value, M.cmbBANQUE_ID.Text)
    End Function

    Private Shared Function Police(ByVal P As Font) As String
        ' For example, Arial at 12 points in bold gives "Arial 12 Bold". The size is written in
        ' the current culture.
        Return P.Name & " " & P.Size & " " & P.Style.ToString
    End Function

    <Fact>
    Public Sub Chargement_Remet_La_Configuration_Et_Peuple_Les_Listes()
        Dim Main As Mainform = Charger()

        Assert.True(Licence.ModLicence.Demo_Is())
        Assert.Equal(Config.Str.ModConfig_Str.Get_Valeur(Config.Str.eID.CHEQUE_Ville), Main.txtCHEQUE_Ville.Text)
        Assert.Equal(Config.Str.ModConfig_Str.Get_Valeur(Config.Str.eID.VERSO_Content), Main.UsrCHEQUE_Verso_Apercu.Verso_Content)
        Assert.Equal(New Font(Config.Str.ModConfig_Str.Get_Valeur(Config.Str.eID.RECTO_Police_Nom), CSng(Config.Dec.ModConfig_Dec.Get_Valeur(Config.Dec.eID.RECTO_Police_Taille)),
                              CType(Config.Int.ModConfig_Int.Get_Valeur(Config.Int.eID.RECTO_Police_Style), FontStyle)), Main.usrCHEQUE_Recto_Apercu.RECTO_Police)
        ' Lettres A à Z, précédées de "Aucune" (-1) pour la colonne du verso.
        Assert.Equal(26, Main.cmbEXCEL_CHEQUE_COL_Ordre.Items.Count)
        ' The verso column list starts with "Aucune" (ID -1) before A to Z, so it holds 27 items
        ' against 26 for the other columns.
        Assert.Equal(-1L, CType(Main.cmbEXCEL_CHEQUE_COL_Verso.Items(0), ClsItem).ID)
        Assert.Equal(CLng(Config.Int.ModConfig_Int.Get_Valeur(Config.Int.eID.EXCEL_CHEQUE_COL_Adossement)), CType(Main.cmbEXCEL_CHEQUE_COL_Verso.SelectedItem, ClsItem).ID)
        Assert.Equal(Imprimante.ModImprimante.Defaut_GetNom(), Main.cmbIMPRIMANTE_Nom.Text)
        Assert.Equal(Main.chkCHEQUE_SECURITE_Is.Checked, Main.txtCHEQUE_SECURITE_Caractere.Enabled)
        Main.Dispose()
    End Sub

    ''' <summary>
    ''' Les réglages changés reviennent au chargement suivant, sauf quand le démarrage a échoué :
    ''' la fermeture n'enregistre alors rien. La configuration de départ est remise à la fin.
    ''' </summary>
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub Fermeture_Enregistre_La_Configuration_Seulement_Apres_Un_Demarrage_Reussi(ByVal Init_Ok As Boolean)
        ' Depart is loaded before anything changes, so its controls keep the starting
        ' configuration: Etat(Depart) is what the reload must show when Init_Ok is False.
        Dim Depart As Mainform = Charger()
        Dim Main As Mainform = Charger()

        ' Now.Ticks makes each text differ from anything an earlier run could have saved.
        Main.txtCHEQUE_Ville.Text = "Ville " & Now.Ticks
        Main.txtVERSO_Content.Text = "Verso " & Now.Ticks
        Main.txtCHEQUE_BARRE_Texte.Text = "Barré " & Now.Ticks
        ' Xor with &HFFFFFF inverts red, green and blue and keeps alpha, so the colour always
        ' changes, e.g. FF000000 becomes FFFFFFFF.
        Main.UsrCHEQUE_Verso_Apercu.Verso_Couleur = Color.FromArgb(Main.UsrCHEQUE_Verso_Apercu.Verso_Couleur.ToArgb Xor &HFFFFFF)
        Main.usrCHEQUE_Recto_Apercu.RECTO_Police = New Font(FontFamily.GenericSerif, Main.usrCHEQUE_Recto_Apercu.RECTO_Police.Size + 1, FontStyle.Bold)
        ' The handler is called with whichever button is not already checked, so the alignment
        ' always moves. The same pattern is used for the vertical alignment.
        Main.cmdVERSO_ALIGN_X_Click(If(Main.cmdVERSO_ALIGN_X_Droite.Checked, Main.cmdVERSO_ALIGN_X_Gauche, Main.cmdVERSO_ALIGN_X_Droite), Nothing)
        Main.cmdVERSO_ALIGN_Y_Click(If(Main.cmdVERSO_ALIGN_Y_Bas.Checked, Main.cmdVERSO_ALIGN_Y_Haut, Main.cmdVERSO_ALIGN_Y_Bas), Nothing)
        ' This flips between Sens_2 and Sens_0 and clears Sens_1, so exactly one direction stays
        ' checked and it differs from the start.
        Dim Sens2 As Boolean = Not Main.cmdIMPRIMANTE_Sens_2.Checked
        Main.cmdIMPRIMANTE_Sens_0.Checked = Not Sens2
        Main.cmdIMPRIMANTE_Sens_1.Checked = False
        Main.cmdIMPRIMANTE_Sens_2.Checked = Sens2
        Main.chkCHEQUE_BARRE_Is.Checked = Not Main.chkCHEQUE_BARRE_Is.Checked
        Main.chkUN_CHEQUE_Sauvegarder.Checked = Not Main.chkUN_CHEQUE_Sauvegarder.Checked
        ' Mod 27 wraps around the 27 verso items, e.g. 24 becomes 2.
        Main.cmbEXCEL_CHEQUE_COL_Verso.SelectedIndex = (Main.cmbEXCEL_CHEQUE_COL_Verso.SelectedIndex + 5) Mod 27
        ' The new value is never the current one: 5 gives 1, 3 gives 4, and it stays between 1 and
        ' 5.
        Main.upEXCEL_CHEQUE_Ligne_Debut.Value = Main.upEXCEL_CHEQUE_Ligne_Debut.Value Mod 5 + 1
        Dim Change As String = Etat(Main)
        ' Setting False makes the form behave as if start-up had failed, before Close triggers the
        ' save.
        Main.Init_Result_Ok = Init_Ok
        Main.Close()

        ' A fresh load reads back whatever the close stored.
        Dim Relu As Mainform = Charger()
        Assert.Equal(If(Init_Ok, Change, Etat(Depart)), Etat(Relu))
        Relu.Dispose()
        Depart.Close()
    End Sub

    ''' <summary>Fichier > Quitter ferme le Mainform, qui enregistre la configuration comme à la fermeture.</summary>
    <Fact>
    Public Sub Quitter_Enregistre_La_Configuration()
        Dim Main As Mainform = Charger()
        Dim Ville As String = "Ville " & Now.Ticks
        Main.txtCHEQUE_Ville.Text = Ville
        ' cmdQuitter_Click is not public, so it is found and invoked through reflection, with the
        ' menu item as sender and no event arguments.
        GetType(Mainform).GetMethod("cmdQuitter_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Main, {Main.cmdQuitter, Nothing})
        ' The stored value is read straight from the configuration, which proves it was saved
        ' during the click.
        Assert.Equal(Ville, Config.Str.ModConfig_Str.Get_Valeur(Config.Str.eID.CHEQUE_Ville))
    End Sub

End Class
