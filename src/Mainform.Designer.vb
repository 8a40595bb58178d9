Partial Class Mainform
    Inherits System.Windows.Forms.Form

    Friend WithEvents UsrPanel1 As MimeNex.usrPanel
    Friend WithEvents optACTION_Plusieurs_Excel As System.Windows.Forms.RadioButton
    Friend WithEvents optACTION_Plusieurs_Cheque As System.Windows.Forms.RadioButton
    Friend WithEvents optACTION_Un_cheque As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Onglets As C1.Win.C1Command.C1DockingTab
    Friend WithEvents ongUn_cheque As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents ongVerso As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdETAPE_Suivant As C1.Win.C1Input.C1Button
    Friend WithEvents cmdETAPE_Precedent As C1.Win.C1Input.C1Button
    Friend WithEvents cmdCHEQUE_Imprimer As C1.Win.C1Input.C1Button
    Friend WithEvents cmdUN_CHEQUE_Nouveau As C1.Win.C1Input.C1Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtUN_CHEQUE_Montant As usrTexteBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkUN_CHEQUE_Sauvegarder As System.Windows.Forms.CheckBox
    Friend WithEvents cmdUN_CHEQUE_RECTO_Imprimer As C1.Win.C1Input.C1Button
    Friend WithEvents ongPlusieurs_Cheque As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents ongPlusieurs_Excel As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents chkVERSO_SIGNATURE_Is As System.Windows.Forms.CheckBox
    Friend WithEvents cmdVERSO_Imprimer As C1.Win.C1Input.C1Button
    Friend WithEvents txtVERSO_Content As usrTexteBox
    Friend WithEvents cmdVERSO_MODELE_Nouveau As C1.Win.C1Input.C1Button
    Friend WithEvents cmdVERSO_MODELE_Ouvrir As C1.Win.C1Input.C1Button
    Friend WithEvents cmdVERSO_MODELE_Enregistrer As C1.Win.C1Input.C1Button
    Friend WithEvents C1ToolBar1 As C1.Win.C1Command.C1ToolBar
    Friend WithEvents C1CommandLink2 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents C1CommandLink3 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents C1CommandLink4 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents c1COMMAND_Provider As C1.Win.C1Command.C1CommandHolder
    Friend WithEvents cmdVERSO_ALIGN_X_Centre As C1.Win.C1Command.C1Command
    Friend WithEvents cmdVERSO_ALIGN_X_Droite As C1.Win.C1Command.C1Command
    Friend WithEvents cmdVERSO_ALIGN_Y_Haut As C1.Win.C1Command.C1Command
    Friend WithEvents cmdVERSO_ALIGN_Y_Centre As C1.Win.C1Command.C1Command
    Friend WithEvents cmdVERSO_ALIGN_Y_Bas As C1.Win.C1Command.C1Command
    Friend WithEvents C1CommandLink1 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents C1CommandLink5 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents C1CommandLink6 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents cmdVERSO_Police As C1.Win.C1Command.C1Command
    Friend WithEvents cmdVERSO_Couleur As C1.Win.C1Command.C1Command
    Friend WithEvents C1CommandLink7 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents C1CommandLink8 As C1.Win.C1Command.C1CommandLink
    Friend WithEvents chkPLUSIEURS_CHEQUE_VERSO_Unique As System.Windows.Forms.CheckBox
    Friend WithEvents txtCHEQUE_Ville As usrTexteBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents chkPLUSIEURS_CHEQUE_Sauvegarder As System.Windows.Forms.CheckBox
    Friend WithEvents cldCHEQUE_Date As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TabPLUSIEURS_CHEQUE_Listing As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.c1COMMAND_Provider = New C1.Win.C1Command.C1CommandHolder()
        Me.MainMenu = New C1.Win.C1Command.C1MainMenu()
        Me.mnuFichier = New C1.Win.C1Command.C1CommandMenu()
        Me.mnuOutil = New C1.Win.C1Command.C1CommandMenu()
        Me.mnuSauvegarde = New C1.Win.C1Command.C1CommandMenu()
        Me.mnuAide = New C1.Win.C1Command.C1CommandMenu()
        Me.cmdAide = New C1.Win.C1Command.C1CommandMenu()
        Me.cmdBANQUE_Gestion02 = New C1.Win.C1Command.C1CommandMenu()
        Me.cmdQuitter = New C1.Win.C1Command.C1Command()
        Me.cmdORDRE_Gestion = New C1.Win.C1Command.C1Command()
        Me.cmdUTILISATEUR_Gestion = New C1.Win.C1Command.C1Command()
        Me.cmdCHEQUE_Historique = New C1.Win.C1Command.C1Command()
        Me.cmdSAUVEGARDE_Sauvegarder = New C1.Win.C1Command.C1Command()
        Me.cmdSAUVEGARDE_Restaurer = New C1.Win.C1Command.C1Command()
        Me.cmdALPENVELOPPE_Executer = New C1.Win.C1Command.C1Command()
        Me.cmdFAQ = New C1.Win.C1Command.C1Command()
        Me.cmdAssistance_Distance = New C1.Win.C1Command.C1Command()
        Me.cmdAbout = New C1.Win.C1Command.C1Command()
        Me.cmdVERSO_ALIGN_X_Gauche = New C1.Win.C1Command.C1Command()
        Me.cmdVERSO_ALIGN_X_Centre = New C1.Win.C1Command.C1Command()
        Me.cmdVERSO_ALIGN_X_Droite = New C1.Win.C1Command.C1Command()
        Me.cmdVERSO_ALIGN_Y_Haut = New C1.Win.C1Command.C1Command()
        Me.cmdVERSO_ALIGN_Y_Centre = New C1.Win.C1Command.C1Command()
        Me.cmdVERSO_ALIGN_Y_Bas = New C1.Win.C1Command.C1Command()
        Me.cmdVERSO_Police = New C1.Win.C1Command.C1Command()
        Me.cmdVERSO_Couleur = New C1.Win.C1Command.C1Command()
        Me.cmdIMPRIMANTE_Sens_0 = New C1.Win.C1Command.C1Command()
        Me.cmdIMPRIMANTE_Sens_1 = New C1.Win.C1Command.C1Command()
        Me.cmdIMPRIMANTE_Sens_2 = New C1.Win.C1Command.C1Command()
        Me.C1CommandLink9 = New C1.Win.C1Command.C1CommandLink()
        Me.C1CommandLink10 = New C1.Win.C1Command.C1CommandLink()
        Me.C1CommandLink11 = New C1.Win.C1Command.C1CommandLink()
        Me.C1CommandLink12 = New C1.Win.C1Command.C1CommandLink()
        Me.C1CommandLink13 = New C1.Win.C1Command.C1CommandLink()
        Me.C1CommandLink14 = New C1.Win.C1Command.C1CommandLink()
        Me.C1CommandLink15 = New C1.Win.C1Command.C1CommandLink()
        Me.C1CommandLink16 = New C1.Win.C1Command.C1CommandLink()
        Me.C1CommandLink17 = New C1.Win.C1Command.C1CommandLink()
        Me.C1CommandLink18 = New C1.Win.C1Command.C1CommandLink()
        Me.C1CommandLink19 = New C1.Win.C1Command.C1CommandLink()
        Me.C1CommandLink20 = New C1.Win.C1Command.C1CommandLink()
        Me.C1CommandLink21 = New C1.Win.C1Command.C1CommandLink()
        Me.C1CommandLink22 = New C1.Win.C1Command.C1CommandLink()
        Me.C1CommandLink23 = New C1.Win.C1Command.C1CommandLink()
        Me.C1CommandLink24 = New C1.Win.C1Command.C1CommandLink()
        Me.lnkVERSO_ALIGN_X_Gauche = New C1.Win.C1Command.C1CommandLink()
        Me.lnkVERSO_ALIGN_X_Centre = New C1.Win.C1Command.C1CommandLink()
        Me.lnkVERSO_ALIGN_X_Droite = New C1.Win.C1Command.C1CommandLink()
        Me.lnkVERSO_ALIGN_Y_Haut = New C1.Win.C1Command.C1CommandLink()
        Me.lnkVERSO_ALIGN_Y_Centre = New C1.Win.C1Command.C1CommandLink()
        Me.lnkVERSO_ALIGN_Y_Bas = New C1.Win.C1Command.C1CommandLink()
        Me.lnkVERSO_Police = New C1.Win.C1Command.C1CommandLink()
        Me.lnkVERSO_Couleur = New C1.Win.C1Command.C1CommandLink()
        Me.lnkIMPRIMANTE_Sens_0 = New C1.Win.C1Command.C1CommandLink()
        Me.lnkIMPRIMANTE_Sens_1 = New C1.Win.C1Command.C1CommandLink()
        Me.lnkIMPRIMANTE_Sens_2 = New C1.Win.C1Command.C1CommandLink()
        Me.C1ToolBar1 = New C1.Win.C1Command.C1ToolBar()
        Me.C1ToolBar2 = New C1.Win.C1Command.C1ToolBar()
        Me.toolIMPRIMANTE = New C1.Win.C1Command.C1ToolBar()
        Me.Etapes = New C1.Win.C1Command.C1DockingTab()
        Me.ongETAPE_01 = New C1.Win.C1Command.C1DockingTabPage()
        Me.ongETAPE_02 = New C1.Win.C1Command.C1DockingTabPage()
        Me.ongETAPE_03 = New C1.Win.C1Command.C1DockingTabPage()
        Me.Onglets = New C1.Win.C1Command.C1DockingTab()
        Me.ongUn_cheque = New C1.Win.C1Command.C1DockingTabPage()
        Me.ongPlusieurs_Cheque = New C1.Win.C1Command.C1DockingTabPage()
        Me.ongPlusieurs_Excel = New C1.Win.C1Command.C1DockingTabPage()
        Me.ongPlusieurs_Excel_Apercu = New C1.Win.C1Command.C1DockingTabPage()
        Me.ongVerso = New C1.Win.C1Command.C1DockingTabPage()
        Me.SuperToolTip = New C1.Win.C1SuperTooltip.C1SuperTooltip(Me.components)
        Me.TabPLUSIEURS_CHEQUE_Listing = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.tabEXCEL_PLUSIEURS_Listing = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.C1XLBook1 = New C1.C1Excel.C1XLBook()
        Me.C1PdfDocument1 = New C1.C1Pdf.C1PdfDocument()
        Me.imgListEtape = New ImageList(Me.components)
        Me.UsrPanel1 = New MimeNex.usrPanel()
        Me.UsrPanel4 = New MimeNex.usrPanel()
        Me.SplitContainer1 = New SplitContainer()
        Me.SplitContainer2 = New SplitContainer()
        Me.usrCHEQUE_Recto_Apercu = New MimeNex.usrCHEQUE_Recto()
        Me.UsrCHEQUE_Verso_Apercu = New MimeNex.usrCHEQUE_Verso()
        Me.picETAPE_01 = New PictureBox()
        Me.picETAPE_02 = New PictureBox()
        Me.picETAPE_03 = New PictureBox()
        Me.picAlpsoftware = New PictureBox()
        Me.picGaldeza = New PictureBox()
        Me.PictureBox1 = New PictureBox()
        Me.PictureBox2 = New PictureBox()
        Me.PictureBox3 = New PictureBox()
        Me.PictureBox5 = New PictureBox()
        Me.cmdETAPE_Precedent = New C1.Win.C1Input.C1Button()
        Me.cmdETAPE_Suivant = New C1.Win.C1Input.C1Button()
        Me.cmdCHEQUE_Imprimer = New C1.Win.C1Input.C1Button()
        Me.cmdUN_CHEQUE_Nouveau = New C1.Win.C1Input.C1Button()
        Me.cmdUN_CHEQUE_RECTO_Imprimer = New C1.Win.C1Input.C1Button()
        Me.cmdVERSO_Imprimer = New C1.Win.C1Input.C1Button()
        Me.cmdVERSO_MODELE_Nouveau = New C1.Win.C1Input.C1Button()
        Me.cmdVERSO_MODELE_Ouvrir = New C1.Win.C1Input.C1Button()
        Me.cmdVERSO_MODELE_Enregistrer = New C1.Win.C1Input.C1Button()
        Me.cmdVERSO_SIGNATURE_Fichier = New C1.Win.C1Input.C1Button()
        Me.cmdPLUSIEURS_CHEQUE_Ajouter = New C1.Win.C1Input.C1Button()
        Me.cmdPLUSIEURS_CHEQUE_Supprimer = New C1.Win.C1Input.C1Button()
        Me.cmdPLUSIEURS_CHEQUE_Excel = New C1.Win.C1Input.C1Button()
        Me.cmdEXCEL_CHEQUE_Fichier = New C1.Win.C1Input.C1Button()
        Me.cmdEXCEL_CHEQUE_Apercu = New C1.Win.C1Input.C1Button()
        Me.cmdBANQUE_Gestion = New C1.Win.C1Input.C1Button()
        Me.cmdRECTO_Police = New C1.Win.C1Input.C1Button()
        Me.cmdRECTO_Couleur = New C1.Win.C1Input.C1Button()
        Me.cmdCHEQUE_BARRE_Police = New C1.Win.C1Input.C1Button()
        Me.cmdCHEQUE_BARRE_Couleur = New C1.Win.C1Input.C1Button()
        Me.cmdRECTO_SIGNATURE_Fichier = New C1.Win.C1Input.C1Button()
        Me.optACTION_Un_cheque = New RadioButton()
        Me.optACTION_Plusieurs_Cheque = New RadioButton()
        Me.optACTION_Plusieurs_Excel = New RadioButton()
        Me.cmbUN_CHEQUE_Ordre = New ComboBox()
        Me.cmbBANQUE_ID = New ComboBox()
        Me.cmbIMPRIMANTE_Nom = New ComboBox()
        Me.cmbEXCEL_CHEQUE_COL_Ordre = New ComboBox()
        Me.cmbEXCEL_CHEQUE_COL_Montant = New ComboBox()
        Me.cmbEXCEL_CHEQUE_COL_Verso = New ComboBox()
        Me.txtUN_CHEQUE_Montant = New MimeNex.usrTexteBox()
        Me.txtCHEQUE_Ville = New MimeNex.usrTexteBox()
        Me.txtVERSO_Content = New MimeNex.usrTexteBox()
        Me.txtEXCEL_CHEQUE_Fichier = New MimeNex.usrTexteBox()
        Me.txtCHEQUE_BARRE_Texte = New MimeNex.usrTexteBox()
        Me.txtCHEQUE_SECURITE_Caractere = New MimeNex.usrTexteBox()
        Me.chkUN_CHEQUE_Sauvegarder = New CheckBox()
        Me.chkPLUSIEURS_CHEQUE_Sauvegarder = New CheckBox()
        Me.chkPLUSIEURS_CHEQUE_VERSO_Unique = New CheckBox()
        Me.chkEXCEL_CHEQUE_Sauvegarder = New CheckBox()
        Me.chkEXCEL_CHEQUE_VERSO_Unique = New CheckBox()
        Me.chkVERSO_SIGNATURE_Is = New CheckBox()
        Me.chkRECTO_SIGNATURE_Is = New CheckBox()
        Me.chkCHEQUE_SECURITE_Is = New CheckBox()
        Me.chkCHEQUE_BARRE_Is = New CheckBox()
        Me.cldCHEQUE_Date = New DateTimePicker()
        Me.upEXCEL_CHEQUE_Ligne_Debut = New NumericUpDown()
        Me.Label1 = New Label()
        Me.Label2 = New Label()
        Me.Label3 = New Label()
        Me.Label4 = New Label()
        Me.Label5 = New Label()
        Me.Label6 = New Label()
        Me.Label7 = New Label()
        Me.Label8 = New Label()
        Me.Label9 = New Label()
        Me.Label10 = New Label()
        Me.Label11 = New Label()
        Me.Label12 = New Label()
        Me.Label13 = New Label()
        Me.Label14 = New Label()
        Me.Label15 = New Label()
        Me.Label16 = New Label()
        Me.Label17 = New Label()
        Me.GroupBox1 = New GroupBox()
        Me.GroupBox2 = New GroupBox()
        Me.GroupBox3 = New GroupBox()
        Me.GroupBox4 = New GroupBox()
        Me.GroupBox5 = New GroupBox()
        Me.GroupBox6 = New GroupBox()
        Me.GroupBox7 = New GroupBox()
        Me.GroupBox8 = New GroupBox()
        Me.GroupBox9 = New GroupBox()
        Me.GroupBox10 = New GroupBox()
        Me.GroupBox11 = New GroupBox()
        Me.GroupBox12 = New GroupBox()
        Me.SuspendLayout()

        ' Les conteneurs sont dimensionnés avant leurs enfants (ordre descendant), pour que les
        ' ancrages partent des bonnes distances.
        Dim Ordre As Integer = 0
        Dim Poser As Action(Of Control, Control, String, String, Integer, Integer, Integer, Integer) =
            Sub(C As Control, Parent As Control, Nom As String, Texte As String, X As Integer, Y As Integer, L As Integer, H As Integer)
                C.Name = Nom
                If Texte IsNot Nothing Then C.Text = Texte
                C.Location = New Point(X, Y)
                C.Size = New Size(L, H)
                C.TabIndex = Ordre
                Ordre += 1
                Parent.Controls.Add(C)
            End Sub
        Dim Commande As Action(Of C1.Win.C1Command.C1Command, String) =
            Sub(Cmd As C1.Win.C1Command.C1Command, Texte As String)
                Cmd.Text = Texte
                Me.c1COMMAND_Provider.Commands.Add(Cmd)
            End Sub
        ' Conteneur : C1MainMenu, C1CommandMenu ou C1ToolBar (liaison tardive sur CommandLinks).
        Dim Lier As Action(Of Object, C1.Win.C1Command.C1CommandLink, C1.Win.C1Command.C1Command) =
            Sub(Conteneur As Object, Lien As C1.Win.C1Command.C1CommandLink, Cmd As C1.Win.C1Command.C1Command)
                Lien.Command = Cmd
                Conteneur.CommandLinks.Add(Lien)
            End Sub
        ' Image vierge (les illustrations d'origine manquent).
        Dim Vierge As Func(Of Integer, Integer, Color, Bitmap) =
            Function(L As Integer, H As Integer, Teinte As Color)
                Dim Img As New Bitmap(L, H)
                Using G As Graphics = Graphics.FromImage(Img)
                    G.Clear(Teinte)
                End Using
                Return Img
            End Function

        '
        'Mainform
        '
        Me.ClientSize = New Size(984, 681)
        Me.Name = "Mainform"
        Me.Text = "Allarex-Chèque"
        Me.StartPosition = FormStartPosition.CenterScreen
        '
        'Commandes et menus
        '
        Commande(Me.mnuFichier, "Fichier")
        Commande(Me.cmdQuitter, "Quitter")
        Commande(Me.mnuOutil, "Outils")
        Commande(Me.cmdBANQUE_Gestion02, "Modèles de chèques (banques)...")
        Commande(Me.cmdORDRE_Gestion, "Bénéficiaires...")
        Commande(Me.cmdUTILISATEUR_Gestion, "Utilisateurs...")
        Commande(Me.cmdCHEQUE_Historique, "Historique des chèques...")
        Commande(Me.mnuSauvegarde, "Sauvegarde")
        Commande(Me.cmdSAUVEGARDE_Sauvegarder, "Sauvegarder les données...")
        Commande(Me.cmdSAUVEGARDE_Restaurer, "Restaurer les données...")
        Commande(Me.cmdALPENVELOPPE_Executer, "Lancer Allarex-Enveloppe")
        Commande(Me.mnuAide, "Aide")
        Commande(Me.cmdAide, "Aide en ligne")
        Commande(Me.cmdFAQ, "Questions fréquentes")
        Commande(Me.cmdAssistance_Distance, "Assistance à distance")
        Commande(Me.cmdAbout, "À propos...")
        Commande(Me.cmdVERSO_ALIGN_X_Gauche, "Gauche")
        Commande(Me.cmdVERSO_ALIGN_X_Centre, "Centre")
        Commande(Me.cmdVERSO_ALIGN_X_Droite, "Droite")
        Commande(Me.cmdVERSO_ALIGN_Y_Haut, "Haut")
        Commande(Me.cmdVERSO_ALIGN_Y_Centre, "Milieu")
        Commande(Me.cmdVERSO_ALIGN_Y_Bas, "Bas")
        Commande(Me.cmdVERSO_Police, "Police...")
        Commande(Me.cmdVERSO_Couleur, "Couleur...")
        Commande(Me.cmdIMPRIMANTE_Sens_0, "Centré")
        Commande(Me.cmdIMPRIMANTE_Sens_1, "À gauche")
        Commande(Me.cmdIMPRIMANTE_Sens_2, "À droite")
        Me.cmdVERSO_ALIGN_X_Gauche.Checked = True
        Me.cmdVERSO_ALIGN_Y_Haut.Checked = True
        Me.cmdIMPRIMANTE_Sens_0.Checked = True
        Lier(Me.MainMenu, Me.C1CommandLink9, Me.mnuFichier)
        Lier(Me.MainMenu, Me.C1CommandLink12, Me.mnuOutil)
        Lier(Me.MainMenu, Me.C1CommandLink14, Me.mnuAide)
        Lier(Me.mnuFichier, Me.C1CommandLink10, Me.cmdQuitter)
        Lier(Me.mnuOutil, Me.C1CommandLink17, Me.cmdBANQUE_Gestion02)
        Lier(Me.mnuOutil, Me.C1CommandLink20, Me.cmdORDRE_Gestion)
        Lier(Me.mnuOutil, Me.C1CommandLink15, Me.cmdUTILISATEUR_Gestion)
        Lier(Me.mnuOutil, Me.C1CommandLink11, Me.cmdCHEQUE_Historique)
        Lier(Me.mnuOutil, Me.C1CommandLink21, Me.mnuSauvegarde)
        Lier(Me.mnuOutil, Me.C1CommandLink13, Me.cmdALPENVELOPPE_Executer)
        Lier(Me.mnuSauvegarde, Me.C1CommandLink22, Me.cmdSAUVEGARDE_Sauvegarder)
        Lier(Me.mnuSauvegarde, Me.C1CommandLink23, Me.cmdSAUVEGARDE_Restaurer)
        Lier(Me.mnuAide, Me.C1CommandLink16, Me.cmdAide)
        Lier(Me.mnuAide, Me.C1CommandLink18, Me.cmdFAQ)
        Lier(Me.mnuAide, Me.C1CommandLink24, Me.cmdAssistance_Distance)
        Lier(Me.mnuAide, Me.C1CommandLink19, Me.cmdAbout)
        Lier(Me.C1ToolBar1, Me.lnkVERSO_ALIGN_X_Gauche, Me.cmdVERSO_ALIGN_X_Gauche)
        Lier(Me.C1ToolBar1, Me.lnkVERSO_ALIGN_X_Centre, Me.cmdVERSO_ALIGN_X_Centre)
        Lier(Me.C1ToolBar1, Me.lnkVERSO_ALIGN_X_Droite, Me.cmdVERSO_ALIGN_X_Droite)
        Lier(Me.C1ToolBar1, Me.lnkVERSO_ALIGN_Y_Haut, Me.cmdVERSO_ALIGN_Y_Haut)
        Lier(Me.C1ToolBar1, Me.lnkVERSO_ALIGN_Y_Centre, Me.cmdVERSO_ALIGN_Y_Centre)
        Lier(Me.C1ToolBar1, Me.lnkVERSO_ALIGN_Y_Bas, Me.cmdVERSO_ALIGN_Y_Bas)
        Lier(Me.C1ToolBar2, Me.lnkVERSO_Police, Me.cmdVERSO_Police)
        Lier(Me.C1ToolBar2, Me.lnkVERSO_Couleur, Me.cmdVERSO_Couleur)
        Lier(Me.toolIMPRIMANTE, Me.lnkIMPRIMANTE_Sens_0, Me.cmdIMPRIMANTE_Sens_0)
        Lier(Me.toolIMPRIMANTE, Me.lnkIMPRIMANTE_Sens_1, Me.cmdIMPRIMANTE_Sens_1)
        Lier(Me.toolIMPRIMANTE, Me.lnkIMPRIMANTE_Sens_2, Me.cmdIMPRIMANTE_Sens_2)
        Me.MainMenu.CommandHolder = Me.c1COMMAND_Provider
        Me.C1ToolBar1.CommandHolder = Me.c1COMMAND_Provider
        Me.C1ToolBar2.CommandHolder = Me.c1COMMAND_Provider
        Me.toolIMPRIMANTE.CommandHolder = Me.c1COMMAND_Provider
        '
        'Images des étapes : "_0" étape au repos, "_1" étape courante (teintée)
        '
        Me.imgListEtape.ColorDepth = ColorDepth.Depth24Bit
        Me.imgListEtape.ImageSize = New Size(36, 36)
        For Etape As Integer = 1 To 3
            Me.imgListEtape.Images.Add("etape_0" & Etape & "_0", Vierge(36, 36, Color.Gainsboro))
            Me.imgListEtape.Images.Add("etape_0" & Etape & "_1", Vierge(36, 36, Color.SteelBlue))
        Next
        '
        'Fenêtre : zone principale (étapes | aperçus), bandeau des étapes, menu
        '
        Poser(Me.SplitContainer1, Me, "SplitContainer1", Nothing, 0, 84, 984, 597)
        Me.SplitContainer1.Dock = DockStyle.Fill
        Me.SplitContainer1.SplitterDistance = 560
        Poser(Me.UsrPanel4, Me, "UsrPanel4", Nothing, 0, 24, 984, 60)
        Me.UsrPanel4.Dock = DockStyle.Top
        Poser(Me.MainMenu, Me, "MainMenu", Nothing, 0, 0, 984, 24)
        Me.MainMenu.Dock = DockStyle.Top
        '
        'UsrPanel4 : bandeau des étapes
        '
        Poser(Me.picETAPE_01, Me.UsrPanel4, "picETAPE_01", Nothing, 12, 12, 36, 36)
        Poser(Me.Label1, Me.UsrPanel4, "Label1", "1. Les chèques", 54, 22, 110, 18)
        Poser(Me.PictureBox1, Me.UsrPanel4, "PictureBox1", Nothing, 170, 22, 16, 16)
        Poser(Me.picETAPE_02, Me.UsrPanel4, "picETAPE_02", Nothing, 196, 12, 36, 36)
        Poser(Me.Label17, Me.UsrPanel4, "Label17", "2. Le recto", 238, 22, 110, 18)
        Poser(Me.PictureBox2, Me.UsrPanel4, "PictureBox2", Nothing, 354, 22, 16, 16)
        Poser(Me.picETAPE_03, Me.UsrPanel4, "picETAPE_03", Nothing, 380, 12, 36, 36)
        Poser(Me.Label15, Me.UsrPanel4, "Label15", "3. L'impression", 422, 22, 120, 18)
        Poser(Me.picGaldeza, Me.UsrPanel4, "picGaldeza", Nothing, 700, 10, 120, 40)
        Poser(Me.picAlpsoftware, Me.UsrPanel4, "picAlpsoftware", Nothing, 830, 10, 140, 40)
        Poser(Me.PictureBox5, Me.UsrPanel4, "PictureBox5", Nothing, 0, 58, 984, 2)
        Me.PictureBox5.Dock = DockStyle.Bottom
        Me.PictureBox5.BackColor = Color.Silver
        Me.picETAPE_01.Image = Me.imgListEtape.Images("etape_01_1")
        Me.picETAPE_02.Image = Me.imgListEtape.Images("etape_02_0")
        Me.picETAPE_03.Image = Me.imgListEtape.Images("etape_03_0")
        Me.PictureBox1.Image = My.Resources.Resources.suivant_2_16
        Me.PictureBox2.Image = My.Resources.Resources.suivant_2_16
        Me.picGaldeza.Image = Vierge(120, 40, Color.WhiteSmoke)
        Me.picAlpsoftware.Image = Vierge(140, 40, Color.WhiteSmoke)
        For Each Pic As PictureBox In New PictureBox() {Me.picETAPE_01, Me.picETAPE_02, Me.picETAPE_03, Me.picAlpsoftware}
            Pic.Cursor = Cursors.Hand
        Next
        Me.picGaldeza.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Me.picAlpsoftware.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Me.SuperToolTip.SetToolTip(Me.picETAPE_01, "Étape 1 : les chèques à imprimer")
        Me.SuperToolTip.SetToolTip(Me.picETAPE_02, "Étape 2 : la présentation du recto")
        Me.SuperToolTip.SetToolTip(Me.picETAPE_03, "Étape 3 : l'impression")
        Me.SuperToolTip.SetToolTip(Me.picAlpsoftware, "Visiter le site internet")
        '
        'SplitContainer1 : l'assistant à gauche, les aperçus recto / verso à droite
        '
        Poser(Me.UsrPanel1, Me.SplitContainer1.Panel1, "UsrPanel1", Nothing, 0, 0, 560, 597)
        Me.UsrPanel1.Dock = DockStyle.Fill
        Poser(Me.SplitContainer2, Me.SplitContainer1.Panel2, "SplitContainer2", Nothing, 0, 0, 420, 597)
        Me.SplitContainer2.Dock = DockStyle.Fill
        Me.SplitContainer2.Orientation = Orientation.Horizontal
        Me.SplitContainer2.SplitterDistance = 295
        Poser(Me.usrCHEQUE_Recto_Apercu, Me.SplitContainer2.Panel1, "usrCHEQUE_Recto_Apercu", Nothing, 0, 0, 420, 295)
        Me.usrCHEQUE_Recto_Apercu.Dock = DockStyle.Fill
        Poser(Me.UsrCHEQUE_Verso_Apercu, Me.SplitContainer2.Panel2, "UsrCHEQUE_Verso_Apercu", Nothing, 0, 0, 420, 298)
        Me.UsrCHEQUE_Verso_Apercu.Dock = DockStyle.Fill
        '
        'UsrPanel1 : les étapes et les boutons Précédent / Suivant
        '
        Poser(Me.Etapes, Me.UsrPanel1, "Etapes", Nothing, 7, 7, 546, 556)
        Me.Etapes.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Poser(Me.cmdETAPE_Precedent, Me.UsrPanel1, "cmdETAPE_Precedent", "< Précédent", 337, 566, 100, 26)
        Poser(Me.cmdETAPE_Suivant, Me.UsrPanel1, "cmdETAPE_Suivant", "Suivant >", 443, 566, 100, 26)
        Me.cmdETAPE_Precedent.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.cmdETAPE_Suivant.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.cmdETAPE_Precedent.Enabled = False
        For Each Page As C1.Win.C1Command.C1DockingTabPage In New C1.Win.C1Command.C1DockingTabPage() {Me.ongETAPE_01, Me.ongETAPE_02, Me.ongETAPE_03}
            Me.Etapes.TabPages.Add(Page)
            Page.Bounds = Me.Etapes.DisplayRectangle
        Next
        Me.ongETAPE_01.Name = "ongETAPE_01"
        Me.ongETAPE_01.Text = "Les chèques"
        Me.ongETAPE_02.Name = "ongETAPE_02"
        Me.ongETAPE_02.Text = "Le recto"
        Me.ongETAPE_03.Name = "ongETAPE_03"
        Me.ongETAPE_03.Text = "L'impression"
        '
        'Étape 1 : action, date et lieu, onglets des chèques et du verso
        '
        Poser(Me.GroupBox1, Me.ongETAPE_01, "GroupBox1", "Que voulez-vous imprimer ?", 5, 5, 530, 48)
        Poser(Me.optACTION_Un_cheque, Me.GroupBox1, "optACTION_Un_cheque", "Un chèque", 10, 20, 120, 20)
        Poser(Me.optACTION_Plusieurs_Cheque, Me.GroupBox1, "optACTION_Plusieurs_Cheque", "Plusieurs chèques", 140, 20, 150, 20)
        Poser(Me.optACTION_Plusieurs_Excel, Me.GroupBox1, "optACTION_Plusieurs_Excel", "Depuis un fichier Excel", 300, 20, 200, 20)
        Poser(Me.GroupBox2, Me.ongETAPE_01, "GroupBox2", "Date et lieu", 5, 58, 530, 50)
        Poser(Me.Label8, Me.GroupBox2, "Label8", "Date :", 10, 23, 50, 18)
        Poser(Me.cldCHEQUE_Date, Me.GroupBox2, "cldCHEQUE_Date", Nothing, 60, 19, 130, 20)
        Poser(Me.Label9, Me.GroupBox2, "Label9", "Lieu :", 210, 23, 50, 18)
        Poser(Me.txtCHEQUE_Ville, Me.GroupBox2, "txtCHEQUE_Ville", Nothing, 260, 19, 250, 20)
        Me.cldCHEQUE_Date.Format = DateTimePickerFormat.Short
        Me.cldCHEQUE_Date.Value = Date.Today
        Poser(Me.Onglets, Me.ongETAPE_01, "Onglets", Nothing, 5, 113, 530, 410)
        ' Empilement : GroupBox1 puis GroupBox2 en haut, Onglets remplit le reste.
        Me.GroupBox1.Dock = DockStyle.Top
        Me.GroupBox2.Dock = DockStyle.Top
        Me.Onglets.Dock = DockStyle.Fill
        Me.Onglets.BringToFront()
        Me.GroupBox1.SendToBack()
        For Each Page As C1.Win.C1Command.C1DockingTabPage In New C1.Win.C1Command.C1DockingTabPage() {Me.ongUn_cheque, Me.ongPlusieurs_Cheque, Me.ongPlusieurs_Excel, Me.ongPlusieurs_Excel_Apercu, Me.ongVerso}
            Me.Onglets.TabPages.Add(Page)
            Page.Bounds = Me.Onglets.DisplayRectangle
        Next
        Me.ongUn_cheque.Name = "ongUn_cheque"
        Me.ongUn_cheque.Text = "Un chèque"
        Me.ongPlusieurs_Cheque.Name = "ongPlusieurs_Cheque"
        Me.ongPlusieurs_Cheque.Text = "Plusieurs chèques"
        Me.ongPlusieurs_Excel.Name = "ongPlusieurs_Excel"
        Me.ongPlusieurs_Excel.Text = "Fichier Excel"
        Me.ongPlusieurs_Excel_Apercu.Name = "ongPlusieurs_Excel_Apercu"
        Me.ongPlusieurs_Excel_Apercu.Text = "Chèques du fichier"
        Me.ongVerso.Name = "ongVerso"
        Me.ongVerso.Text = "Verso"
        '
        'ongUn_cheque
        '
        Poser(Me.Label3, Me.ongUn_cheque, "Label3", "Ordre :", 10, 18, 80, 18)
        Poser(Me.cmbUN_CHEQUE_Ordre, Me.ongUn_cheque, "cmbUN_CHEQUE_Ordre", Nothing, 95, 15, 300, 21)
        Poser(Me.Label2, Me.ongUn_cheque, "Label2", "Montant :", 10, 48, 80, 18)
        Poser(Me.txtUN_CHEQUE_Montant, Me.ongUn_cheque, "txtUN_CHEQUE_Montant", Nothing, 95, 45, 120, 20)
        Poser(Me.chkUN_CHEQUE_Sauvegarder, Me.ongUn_cheque, "chkUN_CHEQUE_Sauvegarder", "Enregistrer le bénéficiaire dans la liste", 95, 75, 300, 20)
        Poser(Me.cmdUN_CHEQUE_Nouveau, Me.ongUn_cheque, "cmdUN_CHEQUE_Nouveau", "Nouveau", 95, 105, 100, 26)
        Poser(Me.cmdUN_CHEQUE_RECTO_Imprimer, Me.ongUn_cheque, "cmdUN_CHEQUE_RECTO_Imprimer", "Imprimer le recto", 205, 105, 150, 26)
        Me.txtUN_CHEQUE_Montant.Datatype = MimeNex.usrTexteBox.eDatatype.NombrePositif
        Me.cmbUN_CHEQUE_Ordre.MaxLength = 100
        '
        'ongPlusieurs_Cheque
        '
        Poser(Me.cmdPLUSIEURS_CHEQUE_Ajouter, Me.ongPlusieurs_Cheque, "cmdPLUSIEURS_CHEQUE_Ajouter", "Ajouter", 5, 5, 100, 26)
        Poser(Me.cmdPLUSIEURS_CHEQUE_Supprimer, Me.ongPlusieurs_Cheque, "cmdPLUSIEURS_CHEQUE_Supprimer", "Supprimer", 110, 5, 100, 26)
        Poser(Me.cmdPLUSIEURS_CHEQUE_Excel, Me.ongPlusieurs_Cheque, "cmdPLUSIEURS_CHEQUE_Excel", "Exporter vers Excel", 215, 5, 150, 26)
        Dim Bas As Integer = Me.ongPlusieurs_Cheque.Height
        Poser(Me.TabPLUSIEURS_CHEQUE_Listing, Me.ongPlusieurs_Cheque, "TabPLUSIEURS_CHEQUE_Listing", Nothing, 5, 36, Me.ongPlusieurs_Cheque.Width - 10, Bas - 66)
        Poser(Me.chkPLUSIEURS_CHEQUE_VERSO_Unique, Me.ongPlusieurs_Cheque, "chkPLUSIEURS_CHEQUE_VERSO_Unique", "Même verso pour tous les chèques", 5, Bas - 26, 250, 20)
        Poser(Me.chkPLUSIEURS_CHEQUE_Sauvegarder, Me.ongPlusieurs_Cheque, "chkPLUSIEURS_CHEQUE_Sauvegarder", "Enregistrer les bénéficiaires", 260, Bas - 26, 250, 20)
        Me.TabPLUSIEURS_CHEQUE_Listing.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.chkPLUSIEURS_CHEQUE_VERSO_Unique.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Me.chkPLUSIEURS_CHEQUE_Sauvegarder.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        '
        'ongPlusieurs_Excel
        '
        Poser(Me.GroupBox3, Me.ongPlusieurs_Excel, "GroupBox3", "Fichier Excel", 5, 5, 510, 52)
        Poser(Me.Label6, Me.GroupBox3, "Label6", "Fichier :", 10, 23, 60, 18)
        Poser(Me.txtEXCEL_CHEQUE_Fichier, Me.GroupBox3, "txtEXCEL_CHEQUE_Fichier", Nothing, 70, 20, 330, 20)
        Poser(Me.cmdEXCEL_CHEQUE_Fichier, Me.GroupBox3, "cmdEXCEL_CHEQUE_Fichier", "Parcourir...", 405, 17, 95, 26)
        Me.txtEXCEL_CHEQUE_Fichier.MaxLength = 260
        Poser(Me.GroupBox4, Me.ongPlusieurs_Excel, "GroupBox4", "Lecture", 5, 62, 510, 50)
        Poser(Me.Label7, Me.GroupBox4, "Label7", "Première ligne à lire :", 10, 23, 150, 18)
        Poser(Me.upEXCEL_CHEQUE_Ligne_Debut, Me.GroupBox4, "upEXCEL_CHEQUE_Ligne_Debut", Nothing, 165, 20, 80, 20)
        Me.upEXCEL_CHEQUE_Ligne_Debut.Minimum = 1
        Me.upEXCEL_CHEQUE_Ligne_Debut.Maximum = 1048576
        Me.upEXCEL_CHEQUE_Ligne_Debut.Value = 1
        Poser(Me.GroupBox5, Me.ongPlusieurs_Excel, "GroupBox5", "Colonnes du fichier", 5, 117, 510, 78)
        Poser(Me.Label10, Me.GroupBox5, "Label10", "Ordre :", 10, 23, 60, 18)
        Poser(Me.cmbEXCEL_CHEQUE_COL_Ordre, Me.GroupBox5, "cmbEXCEL_CHEQUE_COL_Ordre", Nothing, 70, 20, 90, 21)
        Poser(Me.Label11, Me.GroupBox5, "Label11", "Montant :", 175, 23, 65, 18)
        Poser(Me.cmbEXCEL_CHEQUE_COL_Montant, Me.GroupBox5, "cmbEXCEL_CHEQUE_COL_Montant", Nothing, 240, 20, 90, 21)
        Poser(Me.Label14, Me.GroupBox5, "Label14", "Verso :", 345, 23, 55, 18)
        Poser(Me.cmbEXCEL_CHEQUE_COL_Verso, Me.GroupBox5, "cmbEXCEL_CHEQUE_COL_Verso", Nothing, 400, 20, 100, 21)
        Poser(Me.chkEXCEL_CHEQUE_VERSO_Unique, Me.GroupBox5, "chkEXCEL_CHEQUE_VERSO_Unique", "Même verso pour tous les chèques", 10, 50, 300, 20)
        Poser(Me.chkEXCEL_CHEQUE_Sauvegarder, Me.ongPlusieurs_Excel, "chkEXCEL_CHEQUE_Sauvegarder", "Enregistrer les bénéficiaires", 10, 202, 300, 20)
        Poser(Me.cmdEXCEL_CHEQUE_Apercu, Me.ongPlusieurs_Excel, "cmdEXCEL_CHEQUE_Apercu", "Lire le fichier", 10, 230, 150, 26)
        For Each Cmb As ComboBox In New ComboBox() {Me.cmbEXCEL_CHEQUE_COL_Ordre, Me.cmbEXCEL_CHEQUE_COL_Montant, Me.cmbEXCEL_CHEQUE_COL_Verso, Me.cmbBANQUE_ID, Me.cmbIMPRIMANTE_Nom}
            Cmb.DropDownStyle = ComboBoxStyle.DropDownList
        Next
        '
        'ongPlusieurs_Excel_Apercu
        '
        Poser(Me.GroupBox12, Me.ongPlusieurs_Excel_Apercu, "GroupBox12", "Chèques lus dans le fichier", 0, 0, 520, 380)
        Me.GroupBox12.Dock = DockStyle.Fill
        Poser(Me.tabEXCEL_PLUSIEURS_Listing, Me.GroupBox12, "tabEXCEL_PLUSIEURS_Listing", Nothing, 3, 16, 514, 361)
        Me.tabEXCEL_PLUSIEURS_Listing.Dock = DockStyle.Fill
        '
        'Grilles : LIGNE, CHEQUE_Ordre, CHEQUE_Montant, CHEQUE_Verso sous une ligne d'en-tête
        '
        For Each Grille As C1.Win.C1FlexGrid.C1FlexGrid In New C1.Win.C1FlexGrid.C1FlexGrid() {Me.TabPLUSIEURS_CHEQUE_Listing, Me.tabEXCEL_PLUSIEURS_Listing}
            Dim Modifiable As Boolean = Grille Is Me.TabPLUSIEURS_CHEQUE_Listing
            Grille.Rows.Count = 1
            Grille.Rows.Fixed = 1
            Grille.Cols.Count = 4
            Grille.Cols.Fixed = 0
            Dim Noms() As String = {"LIGNE", "CHEQUE_Ordre", "CHEQUE_Montant", "CHEQUE_Verso"}
            Dim Titres() As String = {"N°", "Ordre", "Montant", "Verso"}
            Dim Largeurs() As Integer = {40, 200, 90, 160}
            For Col As Integer = 0 To 3
                Grille.Cols(Col).Name = Noms(Col)
                Grille.Cols(Col).Caption = Titres(Col)
                Grille.Cols(Col).Width = Largeurs(Col)
            Next
            Grille.Cols("LIGNE").DataType = GetType(Integer)
            Grille.Cols("LIGNE").AllowEditing = False
            Grille.Cols("CHEQUE_Ordre").DataType = GetType(String)
            Grille.Cols("CHEQUE_Montant").DataType = GetType(Decimal)
            Grille.Cols("CHEQUE_Montant").Format = "N2"
            Grille.Cols("CHEQUE_Verso").DataType = GetType(String)
            Grille.AllowEditing = Modifiable
            Grille.AllowAddNew = Modifiable
            Grille.AllowDelete = Modifiable
            Grille.ExtendLastCol = True
        Next
        Me.TabPLUSIEURS_CHEQUE_Listing.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.tabEXCEL_PLUSIEURS_Listing.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        '
        'ongVerso
        '
        Poser(Me.C1ToolBar1, Me.ongVerso, "C1ToolBar1", Nothing, 5, 5, 330, 26)
        Poser(Me.C1ToolBar2, Me.ongVerso, "C1ToolBar2", Nothing, 340, 5, 170, 26)
        Poser(Me.txtVERSO_Content, Me.ongVerso, "txtVERSO_Content", Nothing, 5, 36, 510, 150)
        Me.txtVERSO_Content.Multiline = True
        Me.txtVERSO_Content.AcceptsReturn = True
        Me.txtVERSO_Content.MaxLength = 2000
        Me.txtVERSO_Content.ScrollBars = ScrollBars.Vertical
        Poser(Me.chkVERSO_SIGNATURE_Is, Me.ongVerso, "chkVERSO_SIGNATURE_Is", "Imprimer la signature", 5, 196, 180, 20)
        Poser(Me.cmdVERSO_SIGNATURE_Fichier, Me.ongVerso, "cmdVERSO_SIGNATURE_Fichier", "Image de la signature...", 190, 192, 180, 26)
        Poser(Me.GroupBox11, Me.ongVerso, "GroupBox11", "Modèles de verso", 5, 226, 510, 55)
        Poser(Me.cmdVERSO_MODELE_Nouveau, Me.GroupBox11, "cmdVERSO_MODELE_Nouveau", "Nouveau", 10, 19, 110, 26)
        Poser(Me.cmdVERSO_MODELE_Ouvrir, Me.GroupBox11, "cmdVERSO_MODELE_Ouvrir", "Ouvrir...", 125, 19, 110, 26)
        Poser(Me.cmdVERSO_MODELE_Enregistrer, Me.GroupBox11, "cmdVERSO_MODELE_Enregistrer", "Enregistrer...", 240, 19, 110, 26)
        Poser(Me.cmdVERSO_Imprimer, Me.ongVerso, "cmdVERSO_Imprimer", "Imprimer le verso", 5, 290, 150, 26)
        '
        'Étape 2 : banque et présentation du recto
        '
        Poser(Me.GroupBox7, Me.ongETAPE_02, "GroupBox7", "Modèle de chèque", 5, 5, 530, 55)
        Poser(Me.Label13, Me.GroupBox7, "Label13", "Banque :", 10, 25, 70, 18)
        Poser(Me.cmbBANQUE_ID, Me.GroupBox7, "cmbBANQUE_ID", Nothing, 85, 22, 300, 21)
        Poser(Me.cmdBANQUE_Gestion, Me.GroupBox7, "cmdBANQUE_Gestion", "Gérer...", 395, 19, 110, 26)
        Poser(Me.GroupBox6, Me.ongETAPE_02, "GroupBox6", "Écriture du recto", 5, 65, 530, 55)
        Poser(Me.Label4, Me.GroupBox6, "Label4", "Police :", 10, 25, 70, 18)
        Poser(Me.cmdRECTO_Police, Me.GroupBox6, "cmdRECTO_Police", "Choisir...", 85, 19, 110, 26)
        Poser(Me.Label5, Me.GroupBox6, "Label5", "Couleur :", 215, 25, 70, 18)
        Poser(Me.cmdRECTO_Couleur, Me.GroupBox6, "cmdRECTO_Couleur", "Choisir...", 290, 19, 110, 26)
        Poser(Me.GroupBox8, Me.ongETAPE_02, "GroupBox8", "Sécurité et signature", 5, 125, 530, 120)
        Poser(Me.chkCHEQUE_SECURITE_Is, Me.GroupBox8, "chkCHEQUE_SECURITE_Is", "Caractère de remplissage :", 10, 22, 200, 20)
        Poser(Me.txtCHEQUE_SECURITE_Caractere, Me.GroupBox8, "txtCHEQUE_SECURITE_Caractere", Nothing, 215, 21, 30, 20)
        Me.txtCHEQUE_SECURITE_Caractere.MaxLength = 1
        Poser(Me.chkCHEQUE_BARRE_Is, Me.GroupBox8, "chkCHEQUE_BARRE_Is", "Barrer le chèque, texte :", 10, 53, 200, 20)
        Poser(Me.txtCHEQUE_BARRE_Texte, Me.GroupBox8, "txtCHEQUE_BARRE_Texte", Nothing, 215, 52, 130, 20)
        Poser(Me.cmdCHEQUE_BARRE_Police, Me.GroupBox8, "cmdCHEQUE_BARRE_Police", "Police...", 350, 49, 80, 26)
        Poser(Me.cmdCHEQUE_BARRE_Couleur, Me.GroupBox8, "cmdCHEQUE_BARRE_Couleur", "Couleur...", 435, 49, 80, 26)
        Poser(Me.chkRECTO_SIGNATURE_Is, Me.GroupBox8, "chkRECTO_SIGNATURE_Is", "Imprimer la signature", 10, 85, 200, 20)
        Poser(Me.cmdRECTO_SIGNATURE_Fichier, Me.GroupBox8, "cmdRECTO_SIGNATURE_Fichier", "Image de la signature...", 215, 81, 180, 26)
        '
        'Étape 3 : imprimante, sens d'insertion, impression
        '
        Poser(Me.GroupBox9, Me.ongETAPE_03, "GroupBox9", "Imprimante", 5, 5, 530, 55)
        Poser(Me.Label16, Me.GroupBox9, "Label16", "Imprimante :", 10, 25, 90, 18)
        Poser(Me.cmbIMPRIMANTE_Nom, Me.GroupBox9, "cmbIMPRIMANTE_Nom", Nothing, 105, 22, 330, 21)
        Poser(Me.GroupBox10, Me.ongETAPE_03, "GroupBox10", "Sens d'insertion du chèque", 5, 65, 530, 80)
        Poser(Me.Label12, Me.GroupBox10, "Label12", "Position du chèque dans le bac de l'imprimante :", 10, 22, 400, 18)
        Poser(Me.toolIMPRIMANTE, Me.GroupBox10, "toolIMPRIMANTE", Nothing, 10, 44, 300, 26)
        Poser(Me.PictureBox3, Me.ongETAPE_03, "PictureBox3", Nothing, 5, 155, 32, 32)
        Me.PictureBox3.Image = My.Resources.Resources.imprimante_32
        Me.PictureBox3.SizeMode = PictureBoxSizeMode.Zoom
        Poser(Me.cmdCHEQUE_Imprimer, Me.ongETAPE_03, "cmdCHEQUE_Imprimer", "Imprimer les chèques...", 45, 158, 200, 28)
        '
        'Mode par défaut : un chèque (déclenche optACTION_CheckedChanged, tout étant créé)
        '
        Me.optACTION_Un_cheque.Checked = True
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

End Class
