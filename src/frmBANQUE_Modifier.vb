Imports MimeNex.Nombre

''' <summary>
''' Edit form for one bank template. Init only copies values into text boxes, and the two buttons
''' change nothing but the last-number box.
''' </summary>
Public Class frmBANQUE_Modifier
    ''' <summary>Remplit la feuille avec le gabarit ; les mesures sont en cm.</summary>
    Public Sub Init(ByVal Data As BANQUE.sData)
        ' The name and the two currency texts are copied directly, without the number formatter
        ' used for the measurements.
        txtBANQUE_Nom.Text = Data.BANQUE_Nom
        txtBANQUE_DEVISE_Entier.Text = Data.BANQUE_DEVISE_Entier
        txtBANQUE_DEVISE_Decimale.Text = Data.BANQUE_DEVISE_Decimale
        ' The last cheque number is turned into a string with CStr and then passed through the
        ' module's formatter, so the box shows that formatted text rather than the raw number.
        txtBANQUE_CHEQUE_Num_Last.Text = BANQUE.ModBANQUE.CHEQUE_Num_Last_Format(CStr(Data.BANQUE_CHEQUE_Num_Last))
        ' Every measurement below goes through ModNombre.Format, so all the size and position
        ' boxes share one display format.
        txtBANQUE_CHEQUE_Largeur.Text = ModNombre.Format(Data.BANQUE_CHEQUE_Largeur)
        txtBANQUE_CHEQUE_Hauteur.Text = ModNombre.Format(Data.BANQUE_CHEQUE_Hauteur)
        ' Each printed zone fills four boxes in the same order: X and Y position, then width and
        ' height. The amount in words has two such zones, 01 and 02.
        txtBANQUE_MONTANT_LETTRE_01_X.Text = ModNombre.Format(Data.BANQUE_MONTANT_LETTRE_01_X)
        txtBANQUE_MONTANT_LETTRE_01_Y.Text = ModNombre.Format(Data.BANQUE_MONTANT_LETTRE_01_Y)
        txtBANQUE_MONTANT_LETTRE_01_Largeur.Text = ModNombre.Format(Data.BANQUE_MONTANT_LETTRE_01_Largeur)
        txtBANQUE_MONTANT_LETTRE_01_Hauteur.Text = ModNombre.Format(Data.BANQUE_MONTANT_LETTRE_01_Hauteur)
        txtBANQUE_MONTANT_LETTRE_02_X.Text = ModNombre.Format(Data.BANQUE_MONTANT_LETTRE_02_X)
        txtBANQUE_MONTANT_LETTRE_02_Y.Text = ModNombre.Format(Data.BANQUE_MONTANT_LETTRE_02_Y)
        txtBANQUE_MONTANT_LETTRE_02_Largeur.Text = ModNombre.Format(Data.BANQUE_MONTANT_LETTRE_02_Largeur)
        txtBANQUE_MONTANT_LETTRE_02_Hauteur.Text = ModNombre.Format(Data.BANQUE_MONTANT_LETTRE_02_Hauteur)
        ' The same four-box pattern repeats for the payee, amount in figures, city, date and
        ' signature zones.
        txtBANQUE_ORDRE_X.Text = ModNombre.Format(Data.BANQUE_ORDRE_X)
        txtBANQUE_ORDRE_Y.Text = ModNombre.Format(Data.BANQUE_ORDRE_Y)
        txtBANQUE_ORDRE_Largeur.Text = ModNombre.Format(Data.BANQUE_ORDRE_Largeur)
        txtBANQUE_ORDRE_Hauteur.Text = ModNombre.Format(Data.BANQUE_ORDRE_Hauteur)
        txtBANQUE_MONTANT_CHIFFRE_X.Text = ModNombre.Format(Data.BANQUE_MONTANT_CHIFFRE_X)
        txtBANQUE_MONTANT_CHIFFRE_Y.Text = ModNombre.Format(Data.BANQUE_MONTANT_CHIFFRE_Y)
        txtBANQUE_MONTANT_CHIFFRE_Largeur.Text = ModNombre.Format(Data.BANQUE_MONTANT_CHIFFRE_Largeur)
        txtBANQUE_MONTANT_CHIFFRE_Hauteur.Text = ModNombre.Format(Data.BANQUE_MONTANT_CHIFFRE_Hauteur)
        txtBANQUE_VILLE_X.Text = ModNombre.Format(Data.BANQUE_VILLE_X)
        txtBANQUE_VILLE_Y.Text = ModNombre.Format(Data.BANQUE_VILLE_Y)
        txtBANQUE_VILLE_Largeur.Text = ModNombre.Format(Data.BANQUE_VILLE_Largeur)
        txtBANQUE_VILLE_Hauteur.Text = ModNombre.Format(Data.BANQUE_VILLE_Hauteur)
        txtBANQUE_DATE_X.Text = ModNombre.Format(Data.BANQUE_DATE_X)
        txtBANQUE_DATE_Y.Text = ModNombre.Format(Data.BANQUE_DATE_Y)
        txtBANQUE_DATE_Largeur.Text = ModNombre.Format(Data.BANQUE_DATE_Largeur)
        txtBANQUE_DATE_Hauteur.Text = ModNombre.Format(Data.BANQUE_DATE_Hauteur)
        txtBANQUE_SIGNATURE_X.Text = ModNombre.Format(Data.BANQUE_SIGNATURE_X)
        txtBANQUE_SIGNATURE_Y.Text = ModNombre.Format(Data.BANQUE_SIGNATURE_Y)
        txtBANQUE_SIGNATURE_Largeur.Text = ModNombre.Format(Data.BANQUE_SIGNATURE_Largeur)
        txtBANQUE_SIGNATURE_Hauteur.Text = ModNombre.Format(Data.BANQUE_SIGNATURE_Hauteur)
    End Sub

    ''' <summary>
    ''' The new number is computed from whatever is typed in the box, not from Data, so repeated
    ''' clicks build on each other. Only the box changes here.
    ''' </summary>
    Private Sub cmdCHEQUE_Num_Plus_Click(sender As Object, e As EventArgs) Handles cmdCHEQUE_Num_Plus.Click
        txtBANQUE_CHEQUE_Num_Last.Text = BANQUE.ModBANQUE.CHEQUE_Num_Incrementer(txtBANQUE_CHEQUE_Num_Last.Text)
    End Sub

    ''' <summary>
    ''' Mirror of the plus button, applying the module's decrement to the typed text.
    ''' </summary>
    Private Sub cmdCHEQUE_Num_Moins_Click(sender As Object, e As EventArgs) Handles cmdCHEQUE_Num_Moins.Click
        txtBANQUE_CHEQUE_Num_Last.Text = BANQUE.ModBANQUE.CHEQUE_Num_Decrementer(txtBANQUE_CHEQUE_Num_Last.Text)
    End Sub
End Class
