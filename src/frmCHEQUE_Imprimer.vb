''' <summary>
''' Prints every cheque of the main window's current mode: the one-cheque fields, or each row of the
''' several-cheques list or of the spreadsheet list. Each front takes the bank's next number, and
''' the back follows it when asked.
''' </summary>
Public Class frmCHEQUE_Imprimer
    Private Structure sCheque
        Public Ordre As String
        Public Montant As Decimal
        Public Verso As String
    End Structure

    Private Opener As Mainform = Nothing
    Private Cheques As New List(Of sCheque)

    ''' <summary>
    ''' Gathers the cheques of the current mode. The back is the shared text in one-cheque mode or
    ''' when the list's unique-back box is ticked, else the row's own CHEQUE_Verso.
    ''' </summary>
    Public Sub Init(ByVal pOpener As Mainform)
        Opener = pOpener
        Cheques.Clear()

        If Opener.optACTION_Un_cheque.Checked Then
            Ajouter(Opener.cmbUN_CHEQUE_Ordre.Text, Nombre.ModNombre.FromString(Opener.txtUN_CHEQUE_Montant.Text, True), Opener.txtVERSO_Content.Text)
        ElseIf Opener.optACTION_Plusieurs_Cheque.Checked Then
            Ajouter(Opener.TabPLUSIEURS_CHEQUE_Listing, Opener.chkPLUSIEURS_CHEQUE_VERSO_Unique.Checked)
        ElseIf Opener.optACTION_Plusieurs_Excel.Checked Then
            Ajouter(Opener.tabEXCEL_PLUSIEURS_Listing, Opener.chkEXCEL_CHEQUE_VERSO_Unique.Checked)
        End If

        lblCHEQUE_Nombre.Text = Cheques.Count & " chèque(s) à imprimer sur " & Opener.cmbIMPRIMANTE_Nom.Text
        cmdImprimer.Enabled = Cheques.Count > 0
    End Sub

    Private Sub Ajouter(ByVal Grille As C1.Win.C1FlexGrid.C1FlexGrid, ByVal VERSO_Unique As Boolean)
        ' With AllowAddNew the last row is the empty new-row line, not a cheque.
        Dim Derniere As Integer = Grille.Rows.Count - 1
        If Grille.AllowAddNew Then Derniere -= 1
        For Row As Integer = Grille.Rows.Fixed To Derniere
            Ajouter(CStr(Grille(Row, "CHEQUE_Ordre")), CDec(Grille(Row, "CHEQUE_Montant")), If(VERSO_Unique, Opener.txtVERSO_Content.Text, CStr(Grille(Row, "CHEQUE_Verso"))))
        Next
    End Sub

    Private Sub Ajouter(ByVal Ordre As String, ByVal Montant As Decimal, ByVal Verso As String)
        Dim Cheque As sCheque
        Cheque.Ordre = Ordre
        Cheque.Montant = Montant
        Cheque.Verso = Verso
        Cheques.Add(Cheque)
    End Sub

    ''' <summary>
    ''' The number is read again before each cheque: the front printer stores the number it printed
    ''' as the bank's last, so the cheques get consecutive numbers. Cancel at a back prompt stops.
    ''' </summary>
    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        If IsNothing(Opener.cmbBANQUE_ID.SelectedItem) Then
            MsgBox("Veuillez créer une banque à l'étape 2.", MsgBoxStyle.Critical, "Allarex-Chèque")
            Exit Sub
        End If
        Dim BANQUE_ID As Long = CType(Opener.cmbBANQUE_ID.SelectedItem, ClsItem).ID

        For Each Cheque As sCheque In Cheques
            Dim Num As Integer = BANQUE.ModBANQUE.Init(BANQUE_ID).BANQUE_CHEQUE_Num_Last + 1
            Dim Recto As New clsCheque_Recto_Imprimer
            Recto.Imprimer(Cheque.Ordre, Cheque.Montant, Opener, Num)

            If chkVERSO_Is.Checked Then
                If MsgBox("Veuillez retourner le chèque n° " & Num & " dans l'imprimante et cliquez sur OK.", MsgBoxStyle.OkCancel, "Allarex-Chèque") <> MsgBoxResult.Ok Then Exit For
                Dim Verso As New clsCheque_Verso_Imprimer
                Verso.Imprimer(Cheque.Verso, Opener)
            End If
        Next

        Me.DialogResult = DialogResult.OK
    End Sub
End Class
