' Keeps the cheque previews in step with the form: each text box, combo, date picker and grid
' selection pushes its value into the recto or verso preview control. Which grid feeds the preview
' depends on the action option that is checked: one cheque, several cheques typed into a grid, or
' several cheques read from an Excel sheet. Excel import runs in two steps. EXCEL_Verifier opens
' the workbook and checks the first order cell, then the preview handler reloads the file and
' copies rows into tabEXCEL_PLUSIEURS_Listing until it meets an empty order cell. Menu commands
' start the envelope program, user management, backup and restore, the about box, and the recto
' and verso print classes.
Partial Public Class Mainform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Removes every selected row of the manual cheque grid, then calls the grid's AfterDeleteRow
    ''' handler directly so the same follow-up logic runs as for a user deletion.
    ''' </summary>
    Private Sub cmdPLUSIEURS_CHEQUE_Supprimer_Click(sender As Object, e As EventArgs) Handles cmdPLUSIEURS_CHEQUE_Supprimer.Click
        Dim RowCol As C1.Win.C1FlexGrid.RowColEventArgs

        ' The cursor position is captured before any row is removed, so the handler gets the
        ' position the user had rather than one shifted by the deletions.
        RowCol = New C1.Win.C1FlexGrid.RowColEventArgs(TabPLUSIEURS_CHEQUE_Listing.Row, TabPLUSIEURS_CHEQUE_Listing.Col)

        ' Each pass removes the first selected row and then reads the selection again. Removing a
        ' row shifts the indexes of the rows after it, so indexes saved before the loop would
        ' point at the wrong rows.
        While TabPLUSIEURS_CHEQUE_Listing.Rows.Selected.Count > 0
            TabPLUSIEURS_CHEQUE_Listing.Rows.Remove(TabPLUSIEURS_CHEQUE_Listing.Rows.Selected(0).Index)
        End While

        TabPLUSIEURS_CHEQUE_Listing_AfterDeleteRow(sender, RowCol)

    End Sub

    Private Sub cmdEXCEL_CHEQUE_Fichier_Click(sender As Object, e As EventArgs) Handles cmdEXCEL_CHEQUE_Fichier.Click
        Dim Fichier As String

        ' The path replaces the current text only if the file exists, so an empty or missing
        ' result keeps the previously chosen file.
        Fichier = Fichiers.Selecteur.Ouvrir.ModFichier_Selecteur_Ouvrir.Excel()

        If IO.File.Exists(Fichier) Then
            txtEXCEL_CHEQUE_Fichier.Text = Fichier
        End If

    End Sub

    Private Sub cmdRECTO_Police_Click(sender As Object, e As EventArgs) Handles cmdRECTO_Police.Click
        ' Each font and colour selector is given the preview's current value and its result is
        ' written back, so the dialog opens on the value now in use.
        usrCHEQUE_Recto_Apercu.RECTO_Police = Polices.ModPolice.Selecteur(usrCHEQUE_Recto_Apercu.RECTO_Police)
    End Sub

    Private Sub cmdRECTO_Couleur_Click(sender As Object, e As EventArgs) Handles cmdRECTO_Couleur.Click
        usrCHEQUE_Recto_Apercu.RECTO_Couleur = Couleurs.ModCouleur.Selecteur(usrCHEQUE_Recto_Apercu.RECTO_Couleur)
    End Sub

    Private Sub cmdCHEQUE_BARRE_Police_Click(sender As Object, e As EventArgs) Handles cmdCHEQUE_BARRE_Police.Click
        usrCHEQUE_Recto_Apercu.CHEQUE_BARRE_Police = Polices.ModPolice.Selecteur(usrCHEQUE_Recto_Apercu.CHEQUE_BARRE_Police)
    End Sub

    Private Sub cmdCHEQUE_BARRE_Couleur_Click(sender As Object, e As EventArgs) Handles cmdCHEQUE_BARRE_Couleur.Click
        usrCHEQUE_Recto_Apercu.CHEQUE_BARRE_Couleur = Couleurs.ModCouleur.Selecteur(usrCHEQUE_Recto_Apercu.CHEQUE_BARRE_Couleur)
    End Sub

    ''' <summary>
    ''' Loads the validated workbook and fills the Excel preview grid with one row per cheque, then
    ''' switches to the preview tab.
    ''' </summary>
    Private Sub cmdEXCEL_CHEQUE_Apercu_Click(sender As Object, e As EventArgs) Handles cmdEXCEL_CHEQUE_Apercu.Click
        Dim Excel As C1.C1Excel.C1XLBook
        Dim XlsSht As C1.C1Excel.XLSheet
        Dim Start As Integer
        Dim ColumnOrdre As Integer
        Dim ColumnMontant As Integer
        Dim ColumnVerso As Integer
        Dim Idx As Integer

        'Vérification
        If EXCEL_Verifier() = False Then Exit Sub

        'Workflow
        Cursor.Current = Cursors.WaitCursor

        Excel = New C1.C1Excel.C1XLBook()
        ' The spinner counts rows from 1, as Excel does, while sheet cells are indexed from 0. A
        ' start line of 2 reads sheet row index 1, which skips one header row.
        Start = CInt(upEXCEL_CHEQUE_Ligne_Debut.Value - 1)

        ' Each combo item carries a column index in its ID, and that index is used directly as the
        ' sheet column.
        ColumnOrdre = CType(cmbEXCEL_CHEQUE_COL_Ordre.SelectedItem, ClsItem).ID
        ColumnMontant = CType(cmbEXCEL_CHEQUE_COL_Montant.SelectedItem, ClsItem).ID
        ColumnVerso = CType(cmbEXCEL_CHEQUE_COL_Verso.SelectedItem, ClsItem).ID
        Idx = 0

        Excel.Load(txtEXCEL_CHEQUE_Fichier.Text)
        XlsSht = Excel.Sheets(0)

        tabEXCEL_PLUSIEURS_Listing.BeginInit()
        ' Shrinking the grid to one row keeps only the header and drops any earlier import. Idx
        ' starts at 0, so the first cheque goes into grid row 1.
        tabEXCEL_PLUSIEURS_Listing.Rows.Count = 1

        While CStr(XlsSht(Start, ColumnOrdre).Value) <> ""

            Idx = Idx + 1
            tabEXCEL_PLUSIEURS_Listing.Rows.Count = tabEXCEL_PLUSIEURS_Listing.Rows.Count + 1

            tabEXCEL_PLUSIEURS_Listing(Idx, "LIGNE") = Idx
            ' Mid from position 1 keeps at most the first 100 characters of the order text.
            tabEXCEL_PLUSIEURS_Listing(Idx, "CHEQUE_Ordre") = Mid(CStr(XlsSht(Start, ColumnOrdre).Value), 1, 100)
            tabEXCEL_PLUSIEURS_Listing(Idx, "CHEQUE_Montant") = Nombre.ModNombre.FromString(CStr(XlsSht(Start, ColumnMontant).Value), False)
            ' When the verso combo is set to the Aucun entry, the CHEQUE_Verso column stays empty
            ' for every imported row.
            If ColumnVerso <> Combo.ModCombo.eVariable.Aucun Then
                tabEXCEL_PLUSIEURS_Listing(Idx, "CHEQUE_Verso") = CStr(XlsSht(Start, ColumnVerso).Value)
            End If

            Start = Start + 1
        End While
        ' EndInit pairs with the BeginInit above, so the grid updates once after all rows are
        ' added rather than once per row. Rows and columns are then autosized to fit the imported
        ' text.
        tabEXCEL_PLUSIEURS_Listing.EndInit()
        tabEXCEL_PLUSIEURS_Listing.AutoSizeCols()
        tabEXCEL_PLUSIEURS_Listing.AutoSizeRows()
        tabEXCEL_PLUSIEURS_Listing.Refresh()

        'Destroy
        XlsSht = Nothing
        ' The grid already holds copies of the cell values, so the workbook can be released before
        ' the preview is refreshed.
        Excel.Dispose()
        Excel = Nothing

        ' Called by hand so the preview shows the current row of the reloaded grid. The handler
        ' does nothing unless the Excel option is checked.
        tabEXCEL_PLUSIEURS_Listing_RowColChange(sender, e)

        Onglets.SelectedTab = ongPlusieurs_Excel_Apercu

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns False, focuses the file box and goes back to the Excel settings tab if the path is
    ''' empty, the file is missing, the workbook cannot be loaded, the first sheet cannot be read or
    ''' the first order cell is empty. Every exit path disposes the workbook it opened.
    ''' </summary>
    Private Function EXCEL_Verifier() As Boolean
        Dim Excel As C1.C1Excel.C1XLBook
        Dim XlsSht As C1.C1Excel.XLSheet


        If txtEXCEL_CHEQUE_Fichier.Text = "" Then
            MsgBox("Veuillez sélectionner un fichier Excel !", MsgBoxStyle.Exclamation, "Allarex-Chèque")
            txtEXCEL_CHEQUE_Fichier.Focus()
            Onglets.SelectedTab = ongPlusieurs_Excel
            Return False
        End If

        If IO.File.Exists(txtEXCEL_CHEQUE_Fichier.Text) = False Then
            MsgBox("Le fichier Excel selectionné ne semble pas exister !", MsgBoxStyle.Exclamation, "Allarex-Chèque")
            txtEXCEL_CHEQUE_Fichier.Focus()
            Onglets.SelectedTab = ongPlusieurs_Excel
            Return False
        End If

        Excel = New C1.C1Excel.C1XLBook()

        Try
            Excel.Load(txtEXCEL_CHEQUE_Fichier.Text)
        Catch ex As Exception
            MsgBox("Impossible de lire le fichier Excel : " & ex.Message, MsgBoxStyle.Exclamation, "Allarex-Chèque")
            XlsSht = Nothing
            Excel.Dispose()
            Excel = Nothing
            txtEXCEL_CHEQUE_Fichier.Focus()
            Onglets.SelectedTab = ongPlusieurs_Excel
            Return False
        End Try
        Try
            XlsSht = Excel.Sheets(0)
        Catch ex As Exception
            MsgBox("Impossible de lire le premier classeur du fichier : " & ex.Message, MsgBoxStyle.Exclamation, "Allarex-Chèque")
            XlsSht = Nothing
            Excel.Dispose()
            Excel = Nothing
            txtEXCEL_CHEQUE_Fichier.Focus()
            Onglets.SelectedTab = ongPlusieurs_Excel
            Return False
        End Try

        ' Uses the same row and column arithmetic as the preview loop, so passing this check means
        ' the preview imports at least one row.
        If CStr(XlsSht(CInt(upEXCEL_CHEQUE_Ligne_Debut.Value - 1), CInt(CType(cmbEXCEL_CHEQUE_COL_Ordre.SelectedItem, ClsItem).ID)).Value) = "" Then
            MsgBox("La cellule du premier ordre dans le fichier n'est pas renseignée, ou vous avez mal configuré la première ligne à lire.", MsgBoxStyle.Exclamation, "Allarex-Chèque")
            XlsSht = Nothing
            Excel.Dispose()
            Excel = Nothing
            txtEXCEL_CHEQUE_Fichier.Focus()
            Onglets.SelectedTab = ongPlusieurs_Excel
            Return False
        End If

        XlsSht = Nothing
        Excel.Dispose()
        Excel = Nothing

        Return True
    End Function

    ''' <summary>
    ''' Line feeds and carriage returns are stripped from an edited order, and the cleaned text is
    ''' written back to the cell and sent to the preview. The row height is then refitted for an
    ''' edit in any column.
    ''' </summary>
    Private Sub TabPLUSIEURS_CHEQUE_Listing_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles TabPLUSIEURS_CHEQUE_Listing.AfterEdit
        Dim Valeur As String

        If TabPLUSIEURS_CHEQUE_Listing.Cols(e.Col).Name.ToUpper = "CHEQUE_ORDRE" Then

            Valeur = CStr(TabPLUSIEURS_CHEQUE_Listing(e.Row, e.Col))
            Valeur = Replace(Valeur, vbLf, "")
            Valeur = Replace(Valeur, vbCr, "")
            TabPLUSIEURS_CHEQUE_Listing(e.Row, e.Col) = Valeur

            usrCHEQUE_Recto_Apercu.CHEQUE_Ordre = Valeur
        End If

        TabPLUSIEURS_CHEQUE_Listing.AutoSizeRow(e.Row)
    End Sub

    ''' <summary>
    ''' Returns early when nothing is selected. Otherwise the bank's data is loaded and both
    ''' previews are resized to its dimensions.
    ''' </summary>
    Private Sub cmbBANQUE_ID_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbBANQUE_ID.SelectedIndexChanged
        Dim DonneesBanque As BANQUE.ModBANQUE.sData

        If IsNothing(cmbBANQUE_ID.SelectedItem) Then Exit Sub

        DonneesBanque = BANQUE.ModBANQUE.Init(CType(cmbBANQUE_ID.SelectedItem, ClsItem).ID)

        usrCHEQUE_Recto_Apercu.Dimension_Init(DonneesBanque)
        UsrCHEQUE_Verso_Apercu.Dimension_Init(DonneesBanque)
    End Sub

    Private Sub txtUN_CHEQUE_Montant_TextChanged(sender As Object, e As EventArgs) Handles txtUN_CHEQUE_Montant.TextChanged
        ' A typed amount reaches the preview only in single-cheque mode, so it cannot overwrite
        ' the row shown from a grid.
        If optACTION_Un_cheque.Checked Then
            usrCHEQUE_Recto_Apercu.CHEQUE_Montant = Nombre.ModNombre.FromString(txtUN_CHEQUE_Montant.Text, True)
        End If
    End Sub

    Private Sub txtCHEQUE_SECURITE_Caractere_TextChanged(sender As Object, e As EventArgs) Handles txtCHEQUE_SECURITE_Caractere.TextChanged
        usrCHEQUE_Recto_Apercu.CHEQUE_SECURITE_Caractere = txtCHEQUE_SECURITE_Caractere.Text
    End Sub

    Private Sub cmbUN_CHEQUE_Ordre_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbUN_CHEQUE_Ordre.SelectedIndexChanged
    End Sub

    Private Sub cmbUN_CHEQUE_Ordre_TextChanged(sender As Object, e As EventArgs) Handles cmbUN_CHEQUE_Ordre.TextChanged
        If optACTION_Un_cheque.Checked Then
            usrCHEQUE_Recto_Apercu.CHEQUE_Ordre = cmbUN_CHEQUE_Ordre.Text
        End If

    End Sub

    Private Sub cldCHEQUE_Date_ValueChanged(sender As Object, e As EventArgs) Handles cldCHEQUE_Date.ValueChanged
        usrCHEQUE_Recto_Apercu.CHEQUE_Date = Dates.ModDate.Format(cldCHEQUE_Date.Value)
    End Sub

    Private Sub txtCHEQUE_Ville_TextChanged(sender As Object, e As EventArgs) Handles txtCHEQUE_Ville.TextChanged
        usrCHEQUE_Recto_Apercu.CHEQUE_Ville = txtCHEQUE_Ville.Text
    End Sub

    Private Sub txtCHEQUE_BARRE_Texte_TextChanged(sender As Object, e As EventArgs) Handles txtCHEQUE_BARRE_Texte.TextChanged
        usrCHEQUE_Recto_Apercu.CHEQUE_BARRE_Texte = txtCHEQUE_BARRE_Texte.Text
    End Sub

    ''' <summary>
    ''' While a cell is being edited, each key release sends the editor's uncommitted text to the
    ''' preview, so the preview follows typing before the edit is committed. Text from the verso
    ''' column goes to the verso preview.
    ''' </summary>
    Private Sub TabPLUSIEURS_CHEQUE_Listing_KeyUpEdit(sender As Object, e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles TabPLUSIEURS_CHEQUE_Listing.KeyUpEdit
        Dim ColName As String

        If optACTION_Plusieurs_Cheque.Checked = False Then Exit Sub

        ColName = TabPLUSIEURS_CHEQUE_Listing.Cols(e.Col).Name.ToUpper

        If ColName = "CHEQUE_ORDRE" Then
            usrCHEQUE_Recto_Apercu.CHEQUE_Ordre = TabPLUSIEURS_CHEQUE_Listing.Editor.Text
        ElseIf ColName = "CHEQUE_MONTANT" Then
            usrCHEQUE_Recto_Apercu.CHEQUE_Montant = Nombre.ModNombre.FromString(TabPLUSIEURS_CHEQUE_Listing.Editor.Text, True)
        ElseIf ColName = "CHEQUE_VERSO" Then
            UsrCHEQUE_Verso_Apercu.Verso_Content = TabPLUSIEURS_CHEQUE_Listing.Editor.Text
        End If

    End Sub

    ''' <summary>
    ''' Runs only in several-cheques mode and copies the current row's order and amount into the
    ''' preview.
    ''' </summary>
    Private Sub TabPLUSIEURS_CHEQUE_Listing_RowColChange(sender As Object, e As EventArgs) Handles TabPLUSIEURS_CHEQUE_Listing.RowColChange
        Dim Row As Integer

        If optACTION_Plusieurs_Cheque.Checked = False Then Exit Sub

        Row = TabPLUSIEURS_CHEQUE_Listing.Row

        ' A row below Rows.Fixed means the header or no row, and then the order and amount are
        ' cleared to empty and 0. With the unique-verso box checked, the shared verso text is used
        ' in both branches instead of the row's own verso.
        If Row >= TabPLUSIEURS_CHEQUE_Listing.Rows.Fixed Then
            usrCHEQUE_Recto_Apercu.CHEQUE_Ordre = CStr(TabPLUSIEURS_CHEQUE_Listing(Row, "CHEQUE_Ordre"))
            usrCHEQUE_Recto_Apercu.CHEQUE_Montant = CDec(TabPLUSIEURS_CHEQUE_Listing(Row, "CHEQUE_Montant"))
            If chkPLUSIEURS_CHEQUE_VERSO_Unique.Checked Then
                UsrCHEQUE_Verso_Apercu.Verso_Content = txtVERSO_Content.Text
            Else
                UsrCHEQUE_Verso_Apercu.Verso_Content = CStr(TabPLUSIEURS_CHEQUE_Listing(Row, "CHEQUE_Verso"))
            End If

        Else
            usrCHEQUE_Recto_Apercu.CHEQUE_Ordre = ""
            usrCHEQUE_Recto_Apercu.CHEQUE_Montant = 0D
            If chkPLUSIEURS_CHEQUE_VERSO_Unique.Checked Then
                UsrCHEQUE_Verso_Apercu.Verso_Content = txtVERSO_Content.Text
            Else
                UsrCHEQUE_Verso_Apercu.Verso_Content = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same logic as the manual grid handler, driven by the Excel option and the Excel unique-verso
    ''' check box.
    ''' </summary>
    Private Sub tabEXCEL_PLUSIEURS_Listing_RowColChange(sender As Object, e As EventArgs) Handles tabEXCEL_PLUSIEURS_Listing.RowColChange
        Dim Row As Integer

        If optACTION_Plusieurs_Excel.Checked = False Then Exit Sub

        Row = tabEXCEL_PLUSIEURS_Listing.Row

        If Row >= tabEXCEL_PLUSIEURS_Listing.Rows.Fixed Then
            usrCHEQUE_Recto_Apercu.CHEQUE_Ordre = CStr(tabEXCEL_PLUSIEURS_Listing(Row, "CHEQUE_Ordre"))
            usrCHEQUE_Recto_Apercu.CHEQUE_Montant = CDec(tabEXCEL_PLUSIEURS_Listing(Row, "CHEQUE_Montant"))
            If chkEXCEL_CHEQUE_VERSO_Unique.Checked Then
                UsrCHEQUE_Verso_Apercu.Verso_Content = txtVERSO_Content.Text
            Else
                UsrCHEQUE_Verso_Apercu.Verso_Content = CStr(tabEXCEL_PLUSIEURS_Listing(Row, "CHEQUE_Verso"))
            End If

        Else
            usrCHEQUE_Recto_Apercu.CHEQUE_Ordre = ""
            usrCHEQUE_Recto_Apercu.CHEQUE_Montant = 0D
            If chkEXCEL_CHEQUE_VERSO_Unique.Checked Then
                UsrCHEQUE_Verso_Apercu.Verso_Content = txtVERSO_Content.Text
            Else
                UsrCHEQUE_Verso_Apercu.Verso_Content = ""
            End If
        End If
    End Sub

    Private Sub tabEXCEL_PLUSIEURS_Listing_Click(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Updates the verso preview in every mode, not only when a grid uses the shared verso.
    ''' </summary>
    Private Sub txtVERSO_Content_TextChanged(sender As Object, e As EventArgs) Handles txtVERSO_Content.TextChanged
        UsrCHEQUE_Verso_Apercu.Verso_Content = txtVERSO_Content.Text
    End Sub

    ''' <summary>
    ''' Tries each location in turn and stops at the first executable that exists: the path saved in
    ''' the configuration, the 32-bit Program Files folder, the Program Files folder, and finally a
    ''' folder chosen by the user.
    ''' </summary>
    Private Sub cmdALPENVELOPPE_Executer_Click(sender As System.Object, e As C1.Win.C1Command.ClickEventArgs) Handles cmdALPENVELOPPE_Executer.Click
        Dim Fini As Boolean
        Dim ALPENVELOPPE_Fichier As String
        Fini = False
        ALPENVELOPPE_Fichier = ""
        If Fini = False Then
            ALPENVELOPPE_Fichier = Config.Str.ModConfig_Str.Get_Valeur(Config.Str.eID.ALPENVELOPPE_Path)
            If IO.File.Exists(ALPENVELOPPE_Fichier) Then
                Fichiers.ModFichier.Executer(ALPENVELOPPE_Fichier)
                Fini = True
            End If
        End If


        If Fini = False Then
            ALPENVELOPPE_Fichier = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86) & "\Allarex-Software\Allarex-Enveloppe\Allarex-Enveloppe.exe"
            If IO.File.Exists(ALPENVELOPPE_Fichier) Then
                Fichiers.ModFichier.Executer(ALPENVELOPPE_Fichier)
                Fini = True
            End If
        End If

        If Fini = False Then
            ALPENVELOPPE_Fichier = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\Allarex-Software\Allarex-Enveloppe\Allarex-Enveloppe.exe"
            If IO.File.Exists(ALPENVELOPPE_Fichier) Then
                Fichiers.ModFichier.Executer(ALPENVELOPPE_Fichier)
                Fini = True
            End If
        End If

        If Fini = False Then
            ' The executable name is appended directly to the chosen folder, so the folder text
            ' must end with a path separator for the file to be found.
            ALPENVELOPPE_Fichier = Fichiers.Selecteur.ModFichier_Selecteur.Dossier("", "Veuillez sélectionner le dossier où vous avez installé Allarex-Enveloppe.", False) & "Allarex-Enveloppe.exe"
            If IO.File.Exists(ALPENVELOPPE_Fichier) Then
                Fichiers.ModFichier.Executer(ALPENVELOPPE_Fichier)
                ' Only a path the user chose is saved, so the next launch finds it in the first
                ' step.
                Config.Str.ModConfig_Str.Set_Valeur(Config.Str.eID.ALPENVELOPPE_Path, ALPENVELOPPE_Fichier)
                Fini = True
            End If
        End If

        ' This application quits only after the envelope program has been started. If no location
        ' worked, the form stays open.
        If Fini = True Then
            cmdQuitter_Click(sender, e)
        End If

    End Sub

    Private Sub cmdUTILISATEUR_Gestion_Click(sender As System.Object, e As C1.Win.C1Command.ClickEventArgs) Handles cmdUTILISATEUR_Gestion.Click
        UTILISATEUR.ModUtilisateur.Gestion()
    End Sub

    Private Sub cmdSAUVEGARDE_Sauvegarder_Click(sender As System.Object, e As C1.Win.C1Command.ClickEventArgs) Handles cmdSAUVEGARDE_Sauvegarder.Click
        Sauvegarde.ModSauvegarde.Sauvegarder()
    End Sub

    Private Sub cmdSAUVEGARDE_Restaurer_Click(sender As System.Object, e As C1.Win.C1Command.ClickEventArgs) Handles cmdSAUVEGARDE_Restaurer.Click
        Sauvegarde.ModSauvegarde.Restaurer()
    End Sub

    Private Sub cmdAbout_Click(sender As System.Object, e As C1.Win.C1Command.ClickEventArgs) Handles cmdAbout.Click
        ' The about window is shown modally and disposed as soon as it closes.
        Dim A As New frmLOGICIEL_Apropos

        A.Init()
        A.ShowDialog()
        A.Dispose()
        A = Nothing
    End Sub

    Private Sub cmdUN_CHEQUE_RECTO_Imprimer_Click(sender As Object, e As EventArgs) Handles cmdUN_CHEQUE_RECTO_Imprimer.Click
        Dim Imprimer As clsCheque_Recto_Imprimer

        ' Printing starts only if the user clicks OK after inserting the cheque. Cancel does
        ' nothing.
        If MsgBox("Veuillez insérer le chèque dans l'imprimante et cliquez sur OK.", MsgBoxStyle.OkCancel, "Allarex-Chèque") = MsgBoxResult.Ok Then

            Imprimer = New clsCheque_Recto_Imprimer
            ' The cheque number printed is the last number stored for the selected bank plus one.
            ' A stored 1234 prints as 1235. With no bank selected, Imprimer shows its own message.
            Imprimer.Imprimer(cmbUN_CHEQUE_Ordre.Text, Nombre.ModNombre.FromString(txtUN_CHEQUE_Montant.Text, True), Me, If(IsNothing(cmbBANQUE_ID.SelectedItem), 0, BANQUE.ModBANQUE.Init(CType(cmbBANQUE_ID.SelectedItem, ClsItem).ID).BANQUE_CHEQUE_Num_Last + 1))
            Imprimer = Nothing

        End If
    End Sub

    Private Sub cmdVERSO_Imprimer_Click(sender As Object, e As EventArgs) Handles cmdVERSO_Imprimer.Click
        Dim Imprimer As clsCheque_Verso_Imprimer

        ' The verso prints the shared verso text box, not any grid row's verso.
        If MsgBox("Veuillez insérer le chèque dans l'imprimante et cliquez sur OK.", MsgBoxStyle.OkCancel, "Allarex-Chèque") = MsgBoxResult.Ok Then

            Imprimer = New clsCheque_Verso_Imprimer
            Imprimer.Imprimer(txtVERSO_Content.Text, Me)
            Imprimer = Nothing

        End If
    End Sub

    Private Sub cmdAssistance_Distance_Click(sender As System.Object, e As C1.Win.C1Command.ClickEventArgs) Handles cmdAssistance_Distance.Click
        ' Opens the download of the remote assistance tool from the site address kept in the
        ' general module.
        Internet.ModInternet.Naviguer(General.ModGeneral.Site_URL & "/download/allarex-assistance_fr.exe")
    End Sub

    Private Sub ongETAPE_01_Click(sender As System.Object, e As System.EventArgs) Handles ongETAPE_01.Click
    End Sub
End Class
