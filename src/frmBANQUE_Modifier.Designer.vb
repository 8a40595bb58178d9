<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBANQUE_Modifier
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    ''' <summary>Libellé sans champ, posé sur la feuille.</summary>
    Private Sub Libelle(ByVal Texte As String, ByVal X As Integer, ByVal Y As Integer)
        Me.Controls.Add(New Label With {.Text = Texte, .Location = New Point(X, Y + 3), .AutoSize = True})
    End Sub

    Private Function Boite(ByVal X As Integer, ByVal Y As Integer, ByVal Largeur As Integer, ByVal Genre As usrTexteBox.eDatatype) As usrTexteBox
        Dim Texte As New usrTexteBox With {.Location = New Point(X, Y), .Width = Largeur, .Datatype = Genre}
        Me.Controls.Add(Texte)
        Return Texte
    End Function

    ''' <summary>Une ligne de zone : position et taille en cm.</summary>
    Private Sub Zone(ByVal Texte As String, ByVal Y As Integer, ByRef X_ As usrTexteBox, ByRef Y_ As usrTexteBox, ByRef Largeur As usrTexteBox, ByRef Hauteur As usrTexteBox)
        Libelle(Texte, 8, Y)
        X_ = Boite(200, Y, 70, usrTexteBox.eDatatype.Nombre)
        Y_ = Boite(280, Y, 70, usrTexteBox.eDatatype.Nombre)
        Largeur = Boite(360, Y, 70, usrTexteBox.eDatatype.Nombre)
        Hauteur = Boite(440, Y, 70, usrTexteBox.eDatatype.Nombre)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        Libelle("Nom :", 8, 8)
        Me.txtBANQUE_Nom = Boite(200, 8, 310, usrTexteBox.eDatatype.Texte)
        Libelle("Devise (unités) :", 8, 36)
        Me.txtBANQUE_DEVISE_Entier = Boite(200, 36, 150, usrTexteBox.eDatatype.Texte)
        Libelle("Devise (centièmes) :", 8, 64)
        Me.txtBANQUE_DEVISE_Decimale = Boite(200, 64, 150, usrTexteBox.eDatatype.Texte)
        Libelle("Numéro du dernier chèque :", 8, 92)
        Me.txtBANQUE_CHEQUE_Num_Last = Boite(200, 92, 70, usrTexteBox.eDatatype.Texte)
        Me.cmdCHEQUE_Num_Plus = New Button With {.Text = "+", .Location = New Point(280, 91), .Size = New Size(30, 23)}
        Me.cmdCHEQUE_Num_Moins = New Button With {.Text = "-", .Location = New Point(315, 91), .Size = New Size(30, 23)}
        Libelle("Chèque : largeur, hauteur (cm) :", 8, 120)
        Me.txtBANQUE_CHEQUE_Largeur = Boite(360, 120, 70, usrTexteBox.eDatatype.Nombre)
        Me.txtBANQUE_CHEQUE_Hauteur = Boite(440, 120, 70, usrTexteBox.eDatatype.Nombre)
        Libelle("Zones (cm) :", 8, 156)
        Libelle("X", 200, 156)
        Libelle("Y", 280, 156)
        Libelle("Largeur", 360, 156)
        Libelle("Hauteur", 440, 156)
        Zone("Montant en lettres (ligne 1)", 180, Me.txtBANQUE_MONTANT_LETTRE_01_X, Me.txtBANQUE_MONTANT_LETTRE_01_Y, Me.txtBANQUE_MONTANT_LETTRE_01_Largeur, Me.txtBANQUE_MONTANT_LETTRE_01_Hauteur)
        Zone("Montant en lettres (ligne 2)", 208, Me.txtBANQUE_MONTANT_LETTRE_02_X, Me.txtBANQUE_MONTANT_LETTRE_02_Y, Me.txtBANQUE_MONTANT_LETTRE_02_Largeur, Me.txtBANQUE_MONTANT_LETTRE_02_Hauteur)
        Zone("Ordre", 236, Me.txtBANQUE_ORDRE_X, Me.txtBANQUE_ORDRE_Y, Me.txtBANQUE_ORDRE_Largeur, Me.txtBANQUE_ORDRE_Hauteur)
        Zone("Montant en chiffres", 264, Me.txtBANQUE_MONTANT_CHIFFRE_X, Me.txtBANQUE_MONTANT_CHIFFRE_Y, Me.txtBANQUE_MONTANT_CHIFFRE_Largeur, Me.txtBANQUE_MONTANT_CHIFFRE_Hauteur)
        Zone("Ville", 292, Me.txtBANQUE_VILLE_X, Me.txtBANQUE_VILLE_Y, Me.txtBANQUE_VILLE_Largeur, Me.txtBANQUE_VILLE_Hauteur)
        Zone("Date", 320, Me.txtBANQUE_DATE_X, Me.txtBANQUE_DATE_Y, Me.txtBANQUE_DATE_Largeur, Me.txtBANQUE_DATE_Hauteur)
        Zone("Signature", 348, Me.txtBANQUE_SIGNATURE_X, Me.txtBANQUE_SIGNATURE_Y, Me.txtBANQUE_SIGNATURE_Largeur, Me.txtBANQUE_SIGNATURE_Hauteur)
        Me.cmdOK = New Button With {.Text = "OK", .Location = New Point(354, 384), .DialogResult = DialogResult.OK}
        Me.cmdAnnuler = New Button With {.Text = "Annuler", .Location = New Point(435, 384), .DialogResult = DialogResult.Cancel}
        Me.Controls.AddRange(New Control() {Me.cmdCHEQUE_Num_Plus, Me.cmdCHEQUE_Num_Moins, Me.cmdOK, Me.cmdAnnuler})
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdAnnuler
        Me.ClientSize = New Size(520, 416)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "Gabarit de banque"
        Me.ResumeLayout(False)
    End Sub

    Friend txtBANQUE_Nom, txtBANQUE_DEVISE_Entier, txtBANQUE_DEVISE_Decimale, txtBANQUE_CHEQUE_Num_Last As usrTexteBox
    Friend txtBANQUE_CHEQUE_Largeur, txtBANQUE_CHEQUE_Hauteur As usrTexteBox
    Friend txtBANQUE_MONTANT_LETTRE_01_X, txtBANQUE_MONTANT_LETTRE_01_Y, txtBANQUE_MONTANT_LETTRE_01_Largeur, txtBANQUE_MONTANT_LETTRE_01_Hauteur As usrTexteBox
    Friend txtBANQUE_MONTANT_LETTRE_02_X, txtBANQUE_MONTANT_LETTRE_02_Y, txtBANQUE_MONTANT_LETTRE_02_Largeur, txtBANQUE_MONTANT_LETTRE_02_Hauteur As usrTexteBox
    Friend txtBANQUE_ORDRE_X, txtBANQUE_ORDRE_Y, txtBANQUE_ORDRE_Largeur, txtBANQUE_ORDRE_Hauteur As usrTexteBox
    Friend txtBANQUE_MONTANT_CHIFFRE_X, txtBANQUE_MONTANT_CHIFFRE_Y, txtBANQUE_MONTANT_CHIFFRE_Largeur, txtBANQUE_MONTANT_CHIFFRE_Hauteur As usrTexteBox
    Friend txtBANQUE_VILLE_X, txtBANQUE_VILLE_Y, txtBANQUE_VILLE_Largeur, txtBANQUE_VILLE_Hauteur As usrTexteBox
    Friend txtBANQUE_DATE_X, txtBANQUE_DATE_Y, txtBANQUE_DATE_Largeur, txtBANQUE_DATE_Hauteur As usrTexteBox
    Friend txtBANQUE_SIGNATURE_X, txtBANQUE_SIGNATURE_Y, txtBANQUE_SIGNATURE_Largeur, txtBANQUE_SIGNATURE_Hauteur As usrTexteBox
    Friend WithEvents cmdCHEQUE_Num_Plus As Button
    Friend WithEvents cmdCHEQUE_Num_Moins As Button
    Friend WithEvents cmdOK As Button
    Friend WithEvents cmdAnnuler As Button
End Class
