' Holds the event handlers of the main wizard window that prepares and prints cheques. On load it
' runs Init, sizes the step tabs and shows the tabs for the chosen mode. On close it writes each
' setting back to the typed configuration stores through one database connection. Three option
' buttons choose between one cheque, a list of cheques and an Excel import, and
' optACTION_CheckedChanged refreshes the recto and verso previews by calling other handlers
' directly. Several groups of toolbar commands act as radio groups whose Checked flags are read
' back at closing, and Init_Result_Ok controls both load and close.
Partial Public Class Mainform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saving is skipped when initialisation failed, so a form that never loaded its settings
    ''' cannot write its empty or default control values over the stored ones.
    ''' </summary>
    Private Sub Mainform_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Init_Result_Ok = False Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        ' One connection serves every Set_Valeur call that follows and is disposed once they are
        ' all done.
        Dim Db As New ClsDatabase_Access_2003

        'Enregistrement de la configuration a la sortie du Mainform
        Config.Str.ModConfig_Str.Set_Valeur(Config.Str.eID.VERSO_Police_Nom, UsrCHEQUE_Verso_Apercu.Verso_Police.Name, Db)
        ' Colours are stored as HTML strings through FromColor. Each font is split across three
        ' stores: its name as a string, its style as an integer and its size as a decimal.
        Config.Str.ModConfig_Str.Set_Valeur(Config.Str.eID.VERSO_Couleur, Couleurs.HTML.ModCouleur_Html.FromColor(UsrCHEQUE_Verso_Apercu.Verso_Couleur), Db)
        Config.Str.ModConfig_Str.Set_Valeur(Config.Str.eID.CHEQUE_Ville, txtCHEQUE_Ville.Text, Db)
        Config.Str.ModConfig_Str.Set_Valeur(Config.Str.eID.RECTO_Police_Nom, usrCHEQUE_Recto_Apercu.RECTO_Police.Name, Db)
        Config.Str.ModConfig_Str.Set_Valeur(Config.Str.eID.RECTO_Couleur, Couleurs.HTML.ModCouleur_Html.FromColor(usrCHEQUE_Recto_Apercu.RECTO_Couleur), Db)
        Config.Str.ModConfig_Str.Set_Valeur(Config.Str.eID.CHEQUE_SECURITE_Caractere, txtCHEQUE_SECURITE_Caractere.Text, Db)
        Config.Str.ModConfig_Str.Set_Valeur(Config.Str.eID.CHEQUE_BARRE_Police_Nom, usrCHEQUE_Recto_Apercu.CHEQUE_BARRE_Police.Name, Db)
        Config.Str.ModConfig_Str.Set_Valeur(Config.Str.eID.CHEQUE_BARRE_Couleur, Couleurs.HTML.ModCouleur_Html.FromColor(usrCHEQUE_Recto_Apercu.CHEQUE_BARRE_Couleur), Db)
        Config.Str.ModConfig_Str.Set_Valeur(Config.Str.eID.VERSO_Content, txtVERSO_Content.Text, Db)
        Config.Str.ModConfig_Str.Set_Valeur(Config.Str.eID.CHEQUE_BARRE_Content, txtCHEQUE_BARRE_Texte.Text, Db)
        ' Only a checked command writes a value. After any click, cmdVERSO_ALIGN_X_Click leaves
        ' just one command of the group checked, so there is one write per axis; if none is
        ' checked, the stored value keeps its previous content.
        If cmdVERSO_ALIGN_X_Gauche.Checked = True Then Config.Int.ModConfig_Int.Set_Valeur(Config.Int.eID.VERSO_Align_X, Impression.ModImpression.eAlign_X.Gauche, Db)
        If cmdVERSO_ALIGN_X_Centre.Checked = True Then Config.Int.ModConfig_Int.Set_Valeur(Config.Int.eID.VERSO_Align_X, Impression.ModImpression.eAlign_X.Centre, Db)
        If cmdVERSO_ALIGN_X_Droite.Checked = True Then Config.Int.ModConfig_Int.Set_Valeur(Config.Int.eID.VERSO_Align_X, Impression.ModImpression.eAlign_X.Droite, Db)
        If cmdVERSO_ALIGN_Y_Haut.Checked = True Then Config.Int.ModConfig_Int.Set_Valeur(Config.Int.eID.VERSO_Align_Y, Impression.ModImpression.eAlign_Y.Haut, Db)
        If cmdVERSO_ALIGN_Y_Centre.Checked = True Then Config.Int.ModConfig_Int.Set_Valeur(Config.Int.eID.VERSO_Align_Y, Impression.ModImpression.eAlign_Y.Centre, Db)
        If cmdVERSO_ALIGN_Y_Bas.Checked = True Then Config.Int.ModConfig_Int.Set_Valeur(Config.Int.eID.VERSO_Align_Y, Impression.ModImpression.eAlign_Y.Bas, Db)
        Config.Int.ModConfig_Int.Set_Valeur(Config.Int.eID.VERSO_Police_Style, UsrCHEQUE_Verso_Apercu.Verso_Police.Style, Db)

        ' These three combos hold ClsItem objects and the item ID is stored. Unlike the bank combo
        ' below, they are read without a Nothing check, so each one is expected to have a
        ' selection when the form closes.
        Config.Int.ModConfig_Int.Set_Valeur(Config.Int.eID.EXCEL_CHEQUE_COL_Ordre, CType(cmbEXCEL_CHEQUE_COL_Ordre.SelectedItem, ClsItem).ID, Db)
        Config.Int.ModConfig_Int.Set_Valeur(Config.Int.eID.EXCEL_CHEQUE_COL_Montant, CType(cmbEXCEL_CHEQUE_COL_Montant.SelectedItem, ClsItem).ID, Db)
        Config.Int.ModConfig_Int.Set_Valeur(Config.Int.eID.EXCEL_CHEQUE_COL_Adossement, CType(cmbEXCEL_CHEQUE_COL_Verso.SelectedItem, ClsItem).ID, Db)

        Config.Int.ModConfig_Int.Set_Valeur(Config.Int.eID.EXCEL_CHEQUE_Ligne_Debut, upEXCEL_CHEQUE_Ligne_Debut.Value, Db)

        ' The bank is saved only when one is selected; otherwise the stored bank ID keeps its
        ' previous value.
        If IsNothing(cmbBANQUE_ID.SelectedItem) = False Then Config.Int.ModConfig_Int.Set_Valeur(Config.Int.eID.BANQUE_ID, CType(cmbBANQUE_ID.SelectedItem, ClsItem).ID, Db)

        Config.Int.ModConfig_Int.Set_Valeur(Config.Int.eID.RECTO_Police_Style, usrCHEQUE_Recto_Apercu.RECTO_Police.Style, Db)
        Config.Int.ModConfig_Int.Set_Valeur(Config.Int.eID.CHEQUE_BARRE_Police_Style, usrCHEQUE_Recto_Apercu.CHEQUE_BARRE_Police.Style, Db)
        ' The print direction is stored as 0, 1 or 2, according to which of the three commands
        ' that cmdIMPRIMANTE_Sens_Click keeps exclusive is checked.
        If cmdIMPRIMANTE_Sens_0.Checked = True Then Config.Int.ModConfig_Int.Set_Valeur(Config.Int.eID.IMPRIMANTE_Sens, 0, Db)
        If cmdIMPRIMANTE_Sens_1.Checked = True Then Config.Int.ModConfig_Int.Set_Valeur(Config.Int.eID.IMPRIMANTE_Sens, 1, Db)
        If cmdIMPRIMANTE_Sens_2.Checked = True Then Config.Int.ModConfig_Int.Set_Valeur(Config.Int.eID.IMPRIMANTE_Sens, 2, Db)

        ' Font.Size is a Single, so CDec converts it for the decimal store.
        Config.Dec.ModConfig_Dec.Set_Valeur(Config.Dec.eID.VERSO_Police_Taille, CDec(UsrCHEQUE_Verso_Apercu.Verso_Police.Size), Db)
        Config.Dec.ModConfig_Dec.Set_Valeur(Config.Dec.eID.RECTO_Police_Taille, CDec(usrCHEQUE_Recto_Apercu.RECTO_Police.Size), Db)
        Config.Dec.ModConfig_Dec.Set_Valeur(Config.Dec.eID.CHEQUE_BARRE_Police_Taille, CDec(usrCHEQUE_Recto_Apercu.CHEQUE_BARRE_Police.Size), Db)

        Config.Bool.ModConfig_Bool.Set_Valeur(Config.Bool.eID.VERSO_SIGNATURE_Is, chkVERSO_SIGNATURE_Is.Checked, Db)
        ' Only chkUN_CHEQUE_Sauvegarder is read. This is enough because
        ' chkSAUVEGARDE_ORDRE_Auto_CheckedChanged keeps the three save checkboxes equal.
        Config.Bool.ModConfig_Bool.Set_Valeur(Config.Bool.eID.SAUVEGARDE_ORDRE_Auto, chkUN_CHEQUE_Sauvegarder.Checked, Db)

        ' Reading the one checkbox is enough, because chkVERSO_Unique_CheckedChanged keeps both
        ' "unique verso" checkboxes equal.
        Config.Bool.ModConfig_Bool.Set_Valeur(Config.Bool.eID.VERSO_Unique, chkPLUSIEURS_CHEQUE_VERSO_Unique.Checked, Db)
        Config.Bool.ModConfig_Bool.Set_Valeur(Config.Bool.eID.RECTO_SIGNATURE_Is, chkRECTO_SIGNATURE_Is.Checked, Db)
        Config.Bool.ModConfig_Bool.Set_Valeur(Config.Bool.eID.CHEQUE_SECURITE_Is, chkCHEQUE_SECURITE_Is.Checked, Db)
        Config.Bool.ModConfig_Bool.Set_Valeur(Config.Bool.eID.CHEQUE_BARRE_Is, chkCHEQUE_BARRE_Is.Checked, Db)

        Db.Dispose()
        Db = Nothing

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Init runs first, and Init_Result_Ok, read right after it, decides whether the window opens
    ''' or the application exits.
    ''' </summary>
    Private Sub Mainform_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Init()

        ' Sizes come from the panel minus fixed margins. For example, a 600 by 400 panel gives
        ' Etapes 586 by 359 and the first step page 586 by 335.
        Etapes.Size = New Size(UsrPanel1.Width - 14, UsrPanel1.Height - 41)
        ongETAPE_01.Size = New Size(UsrPanel1.Width - 14, UsrPanel1.Height - 65)


        If Init_Result_Ok = True Then
            ' The tab headers are hidden once step 0 is selected, so the user moves between steps
            ' only through the step pictures and the Previous and Next buttons.
            Etapes.SelectedIndex = 0
            Etapes.ShowTabs = False

            'Simule cette etape juste pour etre sur que tous les onglets soient bien caches !
            optACTION_CheckedChanged(sender, e)

            Flexgrid.ModFlexgrid.RowHeader_Hide(TabPLUSIEURS_CHEQUE_Listing, False)
            Flexgrid.ModFlexgrid.RowHeader_Hide(tabEXCEL_PLUSIEURS_Listing, True)

            cmbUN_CHEQUE_Ordre.Focus()
        Else
            ' Application.Exit raises FormClosing, and because Init_Result_Ok is False there,
            ' nothing is saved.
            Application.Exit()
        End If
    End Sub

    ''' <summary>
    ''' Shared by the three options. It may run more than once per switch, since both the option
    ''' being left and the one being chosen raise CheckedChanged. It acts only on whichever option
    ''' is checked at that moment, and it does nothing when none is.
    ''' </summary>
    Private Sub optACTION_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optACTION_Plusieurs_Excel.CheckedChanged, optACTION_Plusieurs_Cheque.CheckedChanged, optACTION_Un_cheque.CheckedChanged
        If optACTION_Un_cheque.Checked = True Then
            ongUn_cheque.TabVisible = True
            ongPlusieurs_Cheque.TabVisible = False
            ongPlusieurs_Excel.TabVisible = False
            ongPlusieurs_Excel_Apercu.TabVisible = False

            Onglets.SelectedTab = ongUn_cheque

            ' Calling the text handlers directly pushes the current payee and amount into the
            ' preview without waiting for an edit.
            cmbUN_CHEQUE_Ordre_TextChanged(sender, e)
            txtUN_CHEQUE_Montant_TextChanged(sender, e)

            ' A single cheque always has its own verso text, so the editor is enabled whatever the
            ' "unique verso" checkbox used by the other modes says.
            txtVERSO_Content.Enabled = True
            UsrCHEQUE_Verso_Apercu.Verso_Content = txtVERSO_Content.Text
        ElseIf optACTION_Plusieurs_Cheque.Checked = True Then
            ongUn_cheque.TabVisible = False
            ongPlusieurs_Cheque.TabVisible = True
            ongPlusieurs_Excel.TabVisible = False
            ongPlusieurs_Excel_Apercu.TabVisible = False

            Onglets.SelectedTab = ongPlusieurs_Cheque

            ' The mode's own checkbox is passed as sender because chkVERSO_Unique_CheckedChanged
            ' copies the sender's Checked state to both boxes. The row handler then loads the
            ' current grid row into the previews.
            chkVERSO_Unique_CheckedChanged(chkPLUSIEURS_CHEQUE_VERSO_Unique, e)
            TabPLUSIEURS_CHEQUE_Listing_RowColChange(sender, e)
        ElseIf optACTION_Plusieurs_Excel.Checked = True Then
            ongUn_cheque.TabVisible = False
            ongPlusieurs_Cheque.TabVisible = False
            ongPlusieurs_Excel.TabVisible = True
            ' The Excel mode is the only one that shows two tabs: the import settings and its
            ' preview.
            ongPlusieurs_Excel_Apercu.TabVisible = True

            Onglets.SelectedTab = ongPlusieurs_Excel

            chkVERSO_Unique_CheckedChanged(chkEXCEL_CHEQUE_VERSO_Unique, e)
            tabEXCEL_PLUSIEURS_Listing_RowColChange(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Clearing all three commands and then checking the sender makes the group behave like radio
    ''' buttons; the preview's horizontal alignment then follows the checked one. The sender must be
    ''' a C1Command, or the CType fails.
    ''' </summary>
    Friend Sub cmdVERSO_ALIGN_X_Click(ByVal sender As Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles cmdVERSO_ALIGN_X_Centre.Click, cmdVERSO_ALIGN_X_Droite.Click, cmdVERSO_ALIGN_X_Gauche.Click
        cmdVERSO_ALIGN_X_Gauche.Checked = False
        cmdVERSO_ALIGN_X_Centre.Checked = False
        cmdVERSO_ALIGN_X_Droite.Checked = False
        CType(sender, C1.Win.C1Command.C1Command).Checked = True

        If cmdVERSO_ALIGN_X_Gauche.Checked = True Then
            UsrCHEQUE_Verso_Apercu.VERSO_Align_X = Impression.ModImpression.eAlign_X.Gauche
        ElseIf cmdVERSO_ALIGN_X_Centre.Checked = True Then
            UsrCHEQUE_Verso_Apercu.VERSO_Align_X = Impression.ModImpression.eAlign_X.Centre
        ElseIf cmdVERSO_ALIGN_X_Droite.Checked = True Then
            UsrCHEQUE_Verso_Apercu.VERSO_Align_X = Impression.ModImpression.eAlign_X.Droite
        End If
    End Sub

    ''' <summary>
    ''' Same radio-group pattern as the horizontal group, driving the preview's vertical alignment.
    ''' </summary>
    Friend Sub cmdVERSO_ALIGN_Y_Click(ByVal sender As Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles cmdVERSO_ALIGN_Y_Haut.Click, cmdVERSO_ALIGN_Y_Centre.Click, cmdVERSO_ALIGN_Y_Bas.Click
        cmdVERSO_ALIGN_Y_Haut.Checked = False
        cmdVERSO_ALIGN_Y_Centre.Checked = False
        cmdVERSO_ALIGN_Y_Bas.Checked = False
        CType(sender, C1.Win.C1Command.C1Command).Checked = True

        If cmdVERSO_ALIGN_Y_Haut.Checked = True Then
            UsrCHEQUE_Verso_Apercu.VERSO_Align_Y = Impression.ModImpression.eAlign_Y.Haut
        ElseIf cmdVERSO_ALIGN_Y_Centre.Checked = True Then
            UsrCHEQUE_Verso_Apercu.VERSO_Align_Y = Impression.ModImpression.eAlign_Y.Centre
        ElseIf cmdVERSO_ALIGN_Y_Bas.Checked = True Then
            UsrCHEQUE_Verso_Apercu.VERSO_Align_Y = Impression.ModImpression.eAlign_Y.Bas
        End If
    End Sub

    Private Sub cmdVERSO_Police_Click(ByVal sender As Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles cmdVERSO_Police.Click
        ' The current font is passed as the starting value, and the preview takes whatever the
        ' selector returns.
        UsrCHEQUE_Verso_Apercu.Verso_Police = Polices.ModPolice.Selecteur(UsrCHEQUE_Verso_Apercu.Verso_Police)
    End Sub
    Private Sub cmdVERSO_Couleur_Click(ByVal sender As Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles cmdVERSO_Couleur.Click
        UsrCHEQUE_Verso_Apercu.Verso_Couleur = Couleurs.ModCouleur.Selecteur(UsrCHEQUE_Verso_Apercu.Verso_Couleur)
    End Sub
    ''' <summary>
    ''' Only the Checked flags change here. The direction is read from them, and saved, when the
    ''' form closes.
    ''' </summary>
    Private Sub cmdIMPRIMANTE_Sens_Click(ByVal sender As Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles cmdIMPRIMANTE_Sens_0.Click, cmdIMPRIMANTE_Sens_1.Click, cmdIMPRIMANTE_Sens_2.Click
        cmdIMPRIMANTE_Sens_0.Checked = False
        cmdIMPRIMANTE_Sens_1.Checked = False
        cmdIMPRIMANTE_Sens_2.Checked = False
        CType(sender, C1.Win.C1Command.C1Command).Checked = True
    End Sub

    '==========================================================================================================================================================
    Private Sub Etapes_SelectedIndexChanging(ByVal sender As Object, ByVal e As C1.Win.C1Command.SelectedIndexChangingEventArgs) Handles Etapes.SelectedIndexChanging
        ' SelectedIndexChanging fires before the change, so SelectedIndex is still the step being
        ' left, and its picture gets the "_0" image. Steps are numbered from one: leaving index 1
        ' sets picETAPE_02 to etape_02_0. The fixed "0" prefix only builds names for steps 1 to 9,
        ' and Find(...)(0) throws if no such picture exists.
        Dim index As Integer = Etapes.SelectedIndex + 1

        CType(Me.Controls.Find("picETAPE_0" & index, True)(0), PictureBox).Image = imgListEtape.Images("etape_0" & index & "_0")
    End Sub

    ''' <summary>
    ''' After the change, the button at either end is disabled and the new step's picture gets its
    ''' "_1" image. For example, with three pages, index 2 disables Next and shows etape_03_1.
    ''' </summary>
    Private Sub Etapes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Etapes.SelectedIndexChanged
        Dim index As Integer = Etapes.SelectedIndex + 1

        If Etapes.SelectedIndex = 0 Then
            cmdETAPE_Precedent.Enabled = False
        Else
            cmdETAPE_Precedent.Enabled = True
        End If

        If Etapes.SelectedIndex = Etapes.TabPages.Count - 1 Then
            cmdETAPE_Suivant.Enabled = False
        Else
            cmdETAPE_Suivant.Enabled = True
        End If

        CType(Me.Controls.Find("picETAPE_0" & index, True)(0), PictureBox).Image = imgListEtape.Images("etape_0" & index & "_1")
    End Sub
    Private Sub picETAPE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picETAPE_03.Click, picETAPE_02.Click, picETAPE_01.Click
        Dim name As String = CType(sender, PictureBox).Name
        Dim index As Integer
        ' The step number is the text after the first underscore: "picETAPE_03" gives "03", which
        ' converts to 3 and selects index 2. Names without that form make the conversion fail.
        index = CType(name.Split("_")(1), Integer)

        Etapes.SelectedIndex = index - 1
    End Sub
    Private Sub picETAPE_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picETAPE_03.MouseEnter, picETAPE_02.MouseEnter, picETAPE_01.MouseEnter
        Dim pic As PictureBox = CType(sender, PictureBox)
        Dim name As String = pic.Name
        Dim index As Integer

        index = CType(name.Split("_")(1), Integer)
        pic.Image = imgListEtape.Images("etape_0" & index & "_1")
    End Sub
    Private Sub picETAPE_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picETAPE_03.MouseLeave, picETAPE_02.MouseLeave, picETAPE_01.MouseLeave
        Dim pic As PictureBox = CType(sender, PictureBox)
        Dim name As String = pic.Name
        Dim index As Integer

        index = CType(name.Split("_")(1), Integer)

        ' The picture of the current step keeps its highlighted image when the mouse leaves; the
        ' others go back to "_0".
        If index <> Etapes.SelectedIndex + 1 Then
            pic.Image = imgListEtape.Images("etape_0" & index & "_0")
        End If
    End Sub

    Private Sub cmdETAPE_Precedent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdETAPE_Precedent.Click
        ' Etapes_SelectedIndexChanged disables this button on the first step and Next on the last,
        ' which keeps the index within the pages.
        Etapes.SelectedIndex -= 1
    End Sub
    Private Sub cmdETAPE_Suivant_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdETAPE_Suivant.Click
        Etapes.SelectedIndex += 1
    End Sub
    '==========================================================================================================================================================

    Private Sub picAlpsoftware_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picAlpsoftware.Click
        Internet.ModInternet.Naviguer(General.ModGeneral.Site_URL)
    End Sub
    Private Sub cmdQuitter_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles cmdQuitter.Click
        Me.Close()
    End Sub
    Private Sub cmdAide_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles cmdAide.Click
        ' The help and FAQ addresses are the site address followed by a relative link.
        Internet.ModInternet.Naviguer(General.ModGeneral.Site_URL & Variables.ModVariables.LIEN_Aide)
    End Sub
    Private Sub cmdFAQ_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles cmdFAQ.Click
        Internet.ModInternet.Naviguer(General.ModGeneral.Site_URL & Variables.ModVariables.LIEN_Faq)
    End Sub
    Private Sub cmdCHEQUE_Imprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCHEQUE_Imprimer.Click
        ' The dialog is disposed after ShowDialog returns, because a form shown modally is not
        ' disposed when it closes.
        Dim F As New frmCHEQUE_Imprimer

        F.Init(Me)
        F.ShowDialog()
        F.Dispose()
        F = Nothing
    End Sub
    Private Sub cmdORDRE_Gestion_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles cmdORDRE_Gestion.Click
        ' The payee combo is repopulated after Gestion returns so that changes made there appear
        ' in it.
        ORDRE.ModORDRE.Gestion()

        Dim Db As New ClsDatabase_Access_2003

        Combo.ModCombo.Peupler(cmbUN_CHEQUE_Ordre, "ORDRE", Db, Combo.ModCombo.eGenre.Masculin, False, False, False)

        Db.Dispose()
        Db = Nothing
    End Sub

    Private Sub cmdCHEQUE_Historique_Click(ByVal sender As System.Object, ByVal e As C1.Win.C1Command.ClickEventArgs) Handles cmdCHEQUE_Historique.Click
        HISTORIQUE.ModHISTORIQUE.Gestion()
    End Sub

    '==========================================================================================================================================================
    Friend Sub chkVERSO_SIGNATURE_Is_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVERSO_SIGNATURE_Is.CheckedChanged
        cmdVERSO_SIGNATURE_Fichier.Enabled = chkVERSO_SIGNATURE_Is.Checked
        UsrCHEQUE_Verso_Apercu.Verso_SIGNATURE_Is = chkVERSO_SIGNATURE_Is.Checked
    End Sub

    ''' <summary>
    ''' Shared by the three save checkboxes, which are mirrored from the sender. Setting Checked to
    ''' the value it already has raises no CheckedChanged, so the mirroring stops after one round
    ''' instead of looping.
    ''' </summary>
    Friend Sub chkSAUVEGARDE_ORDRE_Auto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUN_CHEQUE_Sauvegarder.CheckedChanged, chkPLUSIEURS_CHEQUE_Sauvegarder.CheckedChanged, chkEXCEL_CHEQUE_Sauvegarder.CheckedChanged
        Dim Etat As Boolean = CType(sender, CheckBox).Checked

        chkUN_CHEQUE_Sauvegarder.Checked = Etat
        chkPLUSIEURS_CHEQUE_Sauvegarder.Checked = Etat
        chkEXCEL_CHEQUE_Sauvegarder.Checked = Etat
    End Sub

    Private Sub cmdBANQUE_Gestion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBANQUE_Gestion.Click, cmdBANQUE_Gestion02.Click
        ' Keeps 0 when nothing is selected, and that 0 is then passed to Selectionner.
        Dim BANQUE_ID As Long = 0

        'On garde l'item actuellement selectionne
        If IsNothing(cmbBANQUE_ID.SelectedItem) = False Then BANQUE_ID = CType(cmbBANQUE_ID.SelectedItem, ClsItem).ID

        'On affiche le formulaire de gestion
        BANQUE.ModBANQUE.Gestion()

        ' Repopulating replaces the items, so the ID kept above is selected again afterwards.
        Dim Db As New ClsDatabase_Access_2003

        'On peuple le combo pour qu'il soit a jour
        Combo.ModCombo.Peupler(cmbBANQUE_ID, "BANQUE", Db, Combo.ModCombo.eGenre.Feminin, False, False, False)

        'On re-affiche l'item actuellement selectionne
        Combo.ModCombo.Selectionner(cmbBANQUE_ID, BANQUE_ID)

        Db.Dispose()
        Db = Nothing
    End Sub

    Friend Sub chkRECTO_SIGNATURE_Is_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRECTO_SIGNATURE_Is.CheckedChanged
        cmdRECTO_SIGNATURE_Fichier.Enabled = chkRECTO_SIGNATURE_Is.Checked
        usrCHEQUE_Recto_Apercu.RECTO_SIGNATURE_Is = chkRECTO_SIGNATURE_Is.Checked
    End Sub

    Friend Sub chkVERSO_Unique_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPLUSIEURS_CHEQUE_VERSO_Unique.CheckedChanged, chkEXCEL_CHEQUE_VERSO_Unique.CheckedChanged
        ' Events raised before the window handle exists, for example while the form is being
        ' built, are ignored, so the grids and previews are not touched before the form loads.
        If Me.IsHandleCreated = False Then Exit Sub

        ' The sender's state is copied to both checkboxes; the unchanged one raises no further
        ' event.
        Dim Etat As Boolean = CType(sender, CheckBox).Checked

        chkEXCEL_CHEQUE_VERSO_Unique.Checked = Etat
        chkPLUSIEURS_CHEQUE_VERSO_Unique.Checked = Etat

        ' The per-row verso column's visibility is set from Inverser(Etat), while the shared verso
        ' text box follows Etat directly.
        tabEXCEL_PLUSIEURS_Listing.Cols("CHEQUE_Verso").Visible = Bool.ModBool.Inverser(Etat)
        TabPLUSIEURS_CHEQUE_Listing.Cols("CHEQUE_Verso").Visible = Bool.ModBool.Inverser(Etat)

        txtVERSO_Content.Enabled = Etat

        ' Refreshes the verso preview from the source used by the current mode: the text box for
        ' one cheque, or the selected grid row otherwise.
        If optACTION_Un_cheque.Checked = True Then
            UsrCHEQUE_Verso_Apercu.Verso_Content = txtVERSO_Content.Text
        ElseIf optACTION_Plusieurs_Cheque.Checked = True Then
            TabPLUSIEURS_CHEQUE_Listing_RowColChange(sender, e)
        ElseIf optACTION_Plusieurs_Excel.Checked = True Then
            tabEXCEL_PLUSIEURS_Listing_RowColChange(sender, e)
        End If
    End Sub

    Friend Sub chkCHEQUE_SECURITE_Is_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCHEQUE_SECURITE_Is.CheckedChanged
        txtCHEQUE_SECURITE_Caractere.Enabled = chkCHEQUE_SECURITE_Is.Checked

        ' When security characters are off, the recto preview gets an empty string instead of the
        ' box's text.
        If chkCHEQUE_SECURITE_Is.Checked = True Then
            usrCHEQUE_Recto_Apercu.CHEQUE_SECURITE_Caractere = txtCHEQUE_SECURITE_Caractere.Text
        Else
            usrCHEQUE_Recto_Apercu.CHEQUE_SECURITE_Caractere = ""
        End If
    End Sub

    Friend Sub chkCHEQUE_BARRE_Is_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCHEQUE_BARRE_Is.CheckedChanged
        txtCHEQUE_BARRE_Texte.Enabled = chkCHEQUE_BARRE_Is.Checked
        cmdCHEQUE_BARRE_Police.Enabled = chkCHEQUE_BARRE_Is.Checked
        cmdCHEQUE_BARRE_Couleur.Enabled = chkCHEQUE_BARRE_Is.Checked

        usrCHEQUE_Recto_Apercu.CHEQUE_BARRE_Is = chkCHEQUE_BARRE_Is.Checked
    End Sub

    Private Sub Mainform_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

    End Sub

    Private Sub cmdUN_CHEQUE_Nouveau_Click(sender As Object, e As EventArgs) Handles cmdUN_CHEQUE_Nouveau.Click
        cmbUN_CHEQUE_Ordre.Text = ""
        ' The amount is reset through Nombre.ModNombre.Format so that it shows in the same format
        ' as typed amounts.
        txtUN_CHEQUE_Montant.Text = Nombre.ModNombre.Format(0)
        cmbUN_CHEQUE_Ordre.Focus()
    End Sub

    Private Sub cmdVERSO_MODELE_Nouveau_Click(sender As Object, e As EventArgs) Handles cmdVERSO_MODELE_Nouveau.Click
        ' The template returned by ModVERSO.Init is loaded into the form's controls by ToMainform.
        VERSO.ModVERSO.ToMainform(Me, VERSO.ModVERSO.Init)
    End Sub

    Private Sub cmdVERSO_MODELE_Ouvrir_Click(sender As Object, e As EventArgs) Handles cmdVERSO_MODELE_Ouvrir.Click
        VERSO.ModVERSO.Ouvrir(Me)
    End Sub

    Private Sub cmdVERSO_MODELE_Enregistrer_Click(sender As Object, e As EventArgs) Handles cmdVERSO_MODELE_Enregistrer.Click
        VERSO.ModVERSO.Enregistrer(Me)
    End Sub

    Private Sub cmdSIGNATURE_Fichier_Click(sender As Object, e As EventArgs) Handles cmdVERSO_SIGNATURE_Fichier.Click, cmdRECTO_SIGNATURE_Fichier.Click
        Dim Fichier As String = Fichiers.Selecteur.Ouvrir.ModFichier_Selecteur_Ouvrir.Image()

        ' A cancelled choice or a missing file fails File.Exists, so nothing changes.
        If System.IO.File.Exists(Fichier) = False Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        Try
            Dim Dimension As Size = Imagerie.Dimension.ModImagerie_Dimension.Dimension_Get(Fichier)

            ' The signature is always written to the same path, built from the data folder and
            ' SIGNATURE_Path, so a new signature replaces the previous one (FileMode.Create).
            Dim file As String = Fichiers.ModFichier.DataFolderGet() & Variables.ModVariables.SIGNATURE_Path
            Dim Img As Image = Imagerie.ModImagerie.FichierToImage(Fichier)
            ' The image is processed before saving, so the stored file and both previews get the
            ' same converted image.
            Img = Imagerie.ModImagerie.Transparence_GrayScale_Creer(Img, 80)
            ' Saved through a stream: under Mono the image library takes the path as given, '\' and all.
            Using Flux As New System.IO.FileStream(file, System.IO.FileMode.Create)
                Img.Save(Flux, System.Drawing.Imaging.ImageFormat.Png)
            End Using

            ' The same Image object is given to both previews, so the recto and the verso share
            ' one signature.
            usrCHEQUE_Recto_Apercu.RECTO_SIGNATURE_Image = Img
            UsrCHEQUE_Verso_Apercu.Verso_SIGNATURE_Image = Img
        Catch ex As Exception
            ' Any failure while reading, converting or saving is reported with the exception's
            ' message, and the cursor is restored after the Try.
            MsgBox("Une erreur s'est produite lors du traitement de l'image : " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Allarex-Chèque")
        End Try

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub cmdPLUSIEURS_CHEQUE_Excel_Click(sender As Object, e As EventArgs) Handles cmdPLUSIEURS_CHEQUE_Excel.Click
        Dim Export As New clsExport(TabPLUSIEURS_CHEQUE_Listing, False, True)

        Export.Titre = "Export"
        Export.Excel("", True)

        Export = Nothing
    End Sub

    Private Sub TabPLUSIEURS_CHEQUE_Listing_AfterAddRow(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles TabPLUSIEURS_CHEQUE_Listing.AfterAddRow
        ' The LIGNE column receives the grid row index e.Row. The new row becomes current, and
        ' editing opens in its payee column.
        TabPLUSIEURS_CHEQUE_Listing(e.Row, "LIGNE") = e.Row
        TabPLUSIEURS_CHEQUE_Listing.Row = e.Row

        TabPLUSIEURS_CHEQUE_Listing.StartEditing(e.Row, TabPLUSIEURS_CHEQUE_Listing.Cols("CHEQUE_Ordre").Index)
    End Sub

    Private Sub TabPLUSIEURS_CHEQUE_Listing_AfterDeleteRow(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles TabPLUSIEURS_CHEQUE_Listing.AfterDeleteRow
        ' After a deletion all rows are renumbered, so LIGNE has no gaps.
        Flexgrid.ModFlexgrid.Ligne_Numeroter(TabPLUSIEURS_CHEQUE_Listing, "LIGNE")
    End Sub

    Private Sub cmdPLUSIEURS_CHEQUE_Ajouter_Click(sender As Object, e As EventArgs) Handles cmdPLUSIEURS_CHEQUE_Ajouter.Click
        Dim Ligne As Integer = TabPLUSIEURS_CHEQUE_Listing.Rows.Add.Index
        Dim Datas As New C1.Win.C1FlexGrid.RowColEventArgs(Ligne, TabPLUSIEURS_CHEQUE_Listing.Col)

        ' The add-row handler is called directly with a built RowColEventArgs, so a row added from
        ' this button is numbered and opened for editing just like one added through the grid; its
        ' sender is ignored.
        TabPLUSIEURS_CHEQUE_Listing_AfterAddRow(Nothing, Datas)
    End Sub
    '==========================================================================================================================================================
End Class
