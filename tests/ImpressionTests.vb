Imports System.IO
Imports MimeNex

''' <summary>
''' Impression du recto (J5) sur l'imprimante par défaut, la file cups-pdf : le texte écrit sur une
''' page en millimètres doit arriver dans le PDF, lu par pdftotext.
''' </summary>
<Collection("Seuls")>
Public Class ImpressionTests

    <Fact>
    Public Sub Recto_Imprime_Le_Texte_Du_Cheque()
        ' Every zone of the cheque front gets a position and a size, in the same units as the 17.5
        ' by 8 cheque. The amount in words is split across two lines, 01 and 02.
        Dim Modele As BANQUE.sData = BANQUE.ModBANQUE.Init()
        Modele.BANQUE_Nom = "Banque Impression" : Modele.BANQUE_DEVISE_Entier = "euros" : Modele.BANQUE_DEVISE_Decimale = "centimes"
        Modele.BANQUE_CHEQUE_Largeur = 17.5D : Modele.BANQUE_CHEQUE_Hauteur = 8D
        Modele.BANQUE_MONTANT_LETTRE_01_X = 2D : Modele.BANQUE_MONTANT_LETTRE_01_Y = 1.5D : Modele.BANQUE_MONTANT_LETTRE_01_Largeur = 10D : Modele.BANQUE_MONTANT_LETTRE_01_Hauteur = 0.7D
        Modele.BANQUE_MONTANT_LETTRE_02_X = 0.5D : Modele.BANQUE_MONTANT_LETTRE_02_Y = 2.3D : Modele.BANQUE_MONTANT_LETTRE_02_Largeur = 12D : Modele.BANQUE_MONTANT_LETTRE_02_Hauteur = 0.7D
        Modele.BANQUE_ORDRE_X = 1D : Modele.BANQUE_ORDRE_Y = 3.2D : Modele.BANQUE_ORDRE_Largeur = 11D : Modele.BANQUE_ORDRE_Hauteur = 0.7D
        Modele.BANQUE_MONTANT_CHIFFRE_X = 13D : Modele.BANQUE_MONTANT_CHIFFRE_Y = 1.4D : Modele.BANQUE_MONTANT_CHIFFRE_Largeur = 4D : Modele.BANQUE_MONTANT_CHIFFRE_Hauteur = 0.8D
        Modele.BANQUE_VILLE_X = 12D : Modele.BANQUE_VILLE_Y = 4.2D : Modele.BANQUE_VILLE_Largeur = 4.5D : Modele.BANQUE_VILLE_Hauteur = 0.5D
        ' The structure returned by Memoriser carries the new BANQUE_ID, which is used to select
        ' this bank in the combo.
        Modele = BANQUE.ModBANQUE.Memoriser(Modele, New ClsDatabase_Access_2003)

        Dim Main As New Mainform
        ' Reading Handle creates the form's window without showing it.
        Dim Fenetre As IntPtr = Main.Handle
        Dim Chargement As New frmLOGICIEL_Loading
        ' The loading screen's work fills the main form's lists, including the bank combo that
        ' must contain the new bank.
        Chargement.Init(Main) : Chargement.Charger() : Chargement.Dispose()
        Combo.ModCombo.Selectionner(Main.cmbBANQUE_ID, Modele.BANQUE_ID)
        Main.chkCHEQUE_SECURITE_Is.Checked = False
        Main.txtCHEQUE_Ville.Text = "Grenoble"
        Dim Dossier As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        ' Moving the start back one second lets a PDF stamped within the same second still count
        ' as new.
        Dim Debut As Date = Now.AddSeconds(-1)

        Call New clsCheque_Recto_Imprimer().Imprimer("Jean Dupont", 1234.56D, Main, 101)

        ' cups-pdf écrit le fichier quelques secondes après.
        Dim Texte As String = ""
        ' There are up to 60 polls, one second apart. Each round reads every recent PDF again and
        ' appends its text, and the loop stops once the payee appears.
        For Essai As Integer = 1 To 60
            Threading.Thread.Sleep(1000)
            If Directory.Exists(Dossier) Then
                For Each Pdf As String In Directory.GetFiles(Dossier, "*.pdf")
                    If File.GetLastWriteTime(Pdf) >= Debut Then
                        Dim Lecture As Process = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & Pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                        Texte &= Lecture.StandardOutput.ReadToEnd() : Lecture.WaitForExit()
                    End If
                Next
            End If
            If Texte.Contains("Jean Dupont") Then Exit For
        Next
        Assert.Contains("Jean Dupont", Texte)
        ' The amount in figures is expected with a space between the thousands and a decimal
        ' comma.
        Assert.Contains("1 234,56", Texte)
        Assert.Contains("Grenoble", Texte)
        ' Le montant en lettres, coupé aux mots entre les deux zones.
        Assert.Contains("mille deux cent trente-quatre euros et", Texte)
        Assert.Contains("centimes", Texte)
    End Sub

End Class
