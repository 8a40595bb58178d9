' Prints the front of a cheque on the printer chosen in the form, then records the cheque in the
' database. Imprimer checks the form's bank and printer selections, stores the payee, amount and
' form in fields, and calls Print. Print raises PrintPage, and Printer_PrintPage reads those
' fields back. That handler loads the bank's layout zones, converts them from centimetres to
' millimetres, and draws each field whose zone has a positive size and lies inside the cheque.
' Every position passes through Rectangle_Adapteur or Point_Adapteur, which shift it for the
' chosen feed direction and the printer margins. After printing, the bank's last cheque number is
' saved, then a history row, then optionally the payee, all through one Database object.
Imports MimeNex.Imprimante
Imports MimeNex.Entier
Imports MimeNex.Chaine
Imports MimeNex.UTILISATEUR
Imports MimeNex.Conversion.Cm
Imports MimeNex.Conversion.Inch
Imports MimeNex.Dessin
Imports MimeNex.Impression
Imports MimeNex.Impression.Rotate90
Imports MimeNex.Impression.Dimension
Imports MimeNex.Dates
Imports MimeNex.Nombre
Imports MimeNex.Lettres
Imports MimeNex.Fichiers
Imports MimeNex.Variables
Imports MimeNex.Imagerie
Imports MimeNex.Imagerie.Dimension

Public Class clsCheque_Recto_Imprimer

#Region "Attributes"
    ''' <summary>
    ''' Declared WithEvents so the Handles clause on Printer_PrintPage receives its PrintPage event.
    ''' Imprimer creates it for each call and clears it after printing, so the adapter functions
    ''' that read its page settings are only valid during Print.
    ''' </summary>
    Private WithEvents Printer As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' The payee and the amount are copied here from Imprimer's arguments so the page handler can
    ''' reach them. An empty payee or an amount of zero or less leaves the matching fields blank.
    ''' </summary>
    Private CHEQUE_Ordre As String = ""
    Private CHEQUE_Montant As Decimal = 0D

    ''' <summary>
    ''' The form whose controls supply the bank, printer, options, fonts and colours. It must be set
    ''' before Print, because the handler and Rectangle_Adapteur read it.
    ''' </summary>
    Private Opener As Mainform = Nothing
    ''' <summary>
    ''' Holds the cheque size in millimetres with its origin at 0,0. It is recomputed at the start
    ''' of each page. Every zone is tested against it, and Rectangle_Adapteur uses its Height to
    ''' place the cheque on the paper.
    ''' </summary>
    Private CHEQUE_Zone As RectangleF
#End Region 'Attributes

    ''' <summary>
    ''' Either of the two selection checks below returns before anything is printed or saved.
    ''' </summary>
    Public Sub Imprimer(ByVal pCHEQUE_Ordre As String, ByVal pCHEQUE_Montant As Decimal, ByVal pOpener As Mainform, ByVal BANQUE_CHEQUE_Num As Integer)
        CHEQUE_Ordre = pCHEQUE_Ordre
        CHEQUE_Montant = pCHEQUE_Montant
        Opener = pOpener
        ' Valider le compte.
        If IsNothing(Opener.cmbBANQUE_ID.SelectedItem) Then
            MsgBox("Veuillez créer une banque à l'étape 2.", MsgBoxStyle.Critical, "Allarex-Chèque")
            Return
        End If
        ' Valider l'imprimante.
        If IsNothing(Opener.cmbIMPRIMANTE_Nom.SelectedItem) Then
            MsgBox("Aucune imprimante n'est disponible.", MsgBoxStyle.Critical, "Allarex-Chèque")
            Return
        End If
        Cursor.Current = Cursors.WaitCursor
        Printer = New System.Drawing.Printing.PrintDocument
        ' The printer name is assigned after Init, so the printer picked in the combo box is the
        ' one used.
        ModImprimante.Init(Printer, False)
        Printer.PrinterSettings.PrinterName = Opener.cmbIMPRIMANTE_Nom.Text
        ' Imprimer recto.
        Printer.Print()
        Printer.Dispose()
        Printer = Nothing

        ' Enregistrer.
        Dim Database As New ClsDatabase_Access_2003
        ' Stores the number passed in as the bank's last used cheque number, for the bank selected
        ' in the combo box.
        Database.SQL = "UPDATE BANQUE SET "
        Database.SQL &= "BANQUE_CHEQUE_Num_Last=" & ModEntier.SQL(BANQUE_CHEQUE_Num) & " "
        Database.SQL &= "WHERE BANQUE_ID=" & CType(Opener.cmbBANQUE_ID.SelectedItem, ClsItem).ID
        Database.Execute()

        ' The history row reuses the same open Database and takes its bank ID from the same combo
        ' box as the update above.
        Dim curHistorique As HISTORIQUE.sData = HISTORIQUE.Init
        curHistorique.Result = System.Windows.Forms.DialogResult.OK
        curHistorique.HISTORIQUE_ID = 0
        curHistorique.BANQUE_ID = CType(Opener.cmbBANQUE_ID.SelectedItem, ClsItem).ID
        curHistorique.UTILISATEUR_ID = curUTILISATEUR_ID
        curHistorique.HISTORIQUE_Date = Now
        curHistorique.HISTORIQUE_Num = BANQUE_CHEQUE_Num
        curHistorique.HISTORIQUE_Ordre = CHEQUE_Ordre
        curHistorique.HISTORIQUE_Montant = CHEQUE_Montant
        curHistorique.HISTORIQUE_Inactif = False
        HISTORIQUE.Memoriser(curHistorique, Database)

        ' Only when the save box is ticked: looks for an active payee with the same name. If one
        ' is found, its ID goes into curOrdre, so Memoriser receives the existing ID. Otherwise
        ' curOrdre keeps the ID that ORDRE.Init gave it.
        If Opener.chkUN_CHEQUE_Sauvegarder.Checked Then
            Dim curOrdre As ORDRE.sData = ORDRE.Init
            Database.SQL = "SELECT ORDRE_ID "
            Database.SQL &= "FROM ORDRE "
            ' The payee name is passed through ModChaine.SQL before being placed between quotes.
            Database.SQL &= "WHERE ORDRE_Nom='" & ModChaine.SQL(CHEQUE_Ordre) & "' "
            Database.SQL &= "AND ORDRE_Inactif=0 "
            Database.Reader()
            If Database.Reader_Next Then
                curOrdre.ORDRE_ID = Database.Read("ORDRE_ID")
            End If
            ' The reader is closed before Memoriser reuses the same Database object.
            Database.Reader_Close()
            curOrdre.Result = System.Windows.Forms.DialogResult.OK
            curOrdre.ORDRE_Nom = CHEQUE_Ordre
            curOrdre.ORDRE_Inactif = False
            ORDRE.Memoriser(curOrdre, Database)
        End If
        Database.Dispose()
        Database = Nothing
        Cursor.Current = Cursors.Default
    End Sub

#Region "Method"
    Private Sub Printer_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles Printer.PrintPage
        ' All coordinates from here on are in millimetres. This matches the ToMm conversions and
        ' the values returned by Rectangle_Adapteur.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias

        ' The bank layout is loaded again from the selected ID on every page, so any edits saved
        ' before printing are used.
        Dim rot_BANQUE As BANQUE.sData = BANQUE.Init(CType(Opener.cmbBANQUE_ID.SelectedItem, ClsItem).ID)
        Dim rot_CHEQUE_SECURITE_Caractere As String
        Dim rot_IMAGE As System.Drawing.Image
        Dim rot_Texte As String
        Dim rot_Zone As RectangleF = Nothing
        rot_Texte = ""
        rot_CHEQUE_SECURITE_Caractere = ""
        rot_IMAGE = Nothing

        ' Mise à l'échelle.
        Dim rot_ZoneCM As RectangleF = New RectangleF(0, 0, Convert.ToSingle(rot_BANQUE.BANQUE_CHEQUE_Largeur), Convert.ToSingle(rot_BANQUE.BANQUE_CHEQUE_Hauteur))
        CHEQUE_Zone = ModConversion_Cm.ToMm(rot_ZoneCM)
        ' A cheque with zero width or height ends the page with nothing drawn.
        If CHEQUE_Zone.Width = 0 Then Exit Sub
        If CHEQUE_Zone.Height = 0 Then Exit Sub

        ' When security printing is on, this character is placed on both sides of the payee and of
        ' the amounts. For example, with "*" the payee Dupont prints as "*Dupont*".
        If Opener.chkCHEQUE_SECURITE_Is.Checked Then
            rot_CHEQUE_SECURITE_Caractere = Opener.txtCHEQUE_SECURITE_Caractere.Text
        End If
        '------
        ' Gestion des Cadres (zones).
        '------
        Dim rot_BANQUE_MONTANT_LETTRE_01_Is As Boolean = False
        ' The amount-in-words flags are worked out first, because the words section chooses one
        ' line or two depending on whether the second zone is usable.
        If rot_BANQUE.BANQUE_MONTANT_LETTRE_01_Largeur > 0 And rot_BANQUE.BANQUE_MONTANT_LETTRE_01_Hauteur > 0 Then
            rot_ZoneCM = New RectangleF( _
                Convert.ToSingle(rot_BANQUE.BANQUE_MONTANT_LETTRE_01_X), Convert.ToSingle(rot_BANQUE.BANQUE_MONTANT_LETTRE_01_Y), _
                Convert.ToSingle(rot_BANQUE.BANQUE_MONTANT_LETTRE_01_Largeur), Convert.ToSingle(rot_BANQUE.BANQUE_MONTANT_LETTRE_01_Hauteur))
            rot_Zone = ModConversion_Cm.ToMm(rot_ZoneCM)
            If Inside_Is(rot_Zone, CHEQUE_Zone) Then
                rot_BANQUE_MONTANT_LETTRE_01_Is = True
            End If
        End If
        Dim rot_BANQUE_MONTANT_LETTRE_02_Is As Boolean = False
        If rot_BANQUE.BANQUE_MONTANT_LETTRE_02_Largeur > 0 And rot_BANQUE.BANQUE_MONTANT_LETTRE_02_Hauteur > 0 Then
            rot_ZoneCM = New RectangleF( _
                Convert.ToSingle(rot_BANQUE.BANQUE_MONTANT_LETTRE_02_X), Convert.ToSingle(rot_BANQUE.BANQUE_MONTANT_LETTRE_02_Y), _
                Convert.ToSingle(rot_BANQUE.BANQUE_MONTANT_LETTRE_02_Largeur), Convert.ToSingle(rot_BANQUE.BANQUE_MONTANT_LETTRE_02_Hauteur))
            rot_Zone = ModConversion_Cm.ToMm(rot_ZoneCM)
            If Inside_Is(rot_Zone, CHEQUE_Zone) Then
                rot_BANQUE_MONTANT_LETTRE_02_Is = True
            End If
        End If

        '------
        ' Ordre.
        '------
        If rot_BANQUE.BANQUE_ORDRE_Largeur > 0 And rot_BANQUE.BANQUE_ORDRE_Hauteur > 0 Then
            ' The payee is printed left-aligned at the bottom of its zone, and only if the payee
            ' is not empty.
            rot_ZoneCM = New RectangleF(Convert.ToSingle(rot_BANQUE.BANQUE_ORDRE_X), Convert.ToSingle(rot_BANQUE.BANQUE_ORDRE_Y), Convert.ToSingle(rot_BANQUE.BANQUE_ORDRE_Largeur), Convert.ToSingle(rot_BANQUE.BANQUE_ORDRE_Hauteur))
            rot_Zone = ModConversion_Cm.ToMm(rot_ZoneCM)
            If Inside_Is(rot_Zone, CHEQUE_Zone) Then
                If CHEQUE_Ordre <> "" Then
                    rot_Texte = rot_CHEQUE_SECURITE_Caractere & CHEQUE_Ordre & rot_CHEQUE_SECURITE_Caractere
                    ModImpression_Rotate90.Texte_Zone(rot_Texte, Opener.usrCHEQUE_Recto_Apercu.RECTO_Police, e, Opener.usrCHEQUE_Recto_Apercu.RECTO_Couleur, Rectangle_Adapteur(rot_Zone), CHEQUE_Zone, eAlign_X.Gauche, eAlign_Y.Bas)
                End If
            End If
        End If

        '------
        ' Date.
        '------
        If rot_BANQUE.BANQUE_DATE_Largeur > 0 And rot_BANQUE.BANQUE_DATE_Hauteur > 0 Then
            rot_ZoneCM = New RectangleF(Convert.ToSingle(rot_BANQUE.BANQUE_DATE_X), Convert.ToSingle(rot_BANQUE.BANQUE_DATE_Y), Convert.ToSingle(rot_BANQUE.BANQUE_DATE_Largeur), Convert.ToSingle(rot_BANQUE.BANQUE_DATE_Hauteur))
            rot_Zone = ModConversion_Cm.ToMm(rot_ZoneCM)
            If Inside_Is(rot_Zone, CHEQUE_Zone) Then
                ' The date comes from the form's date control, formatted by ModDate.Format.
                rot_Texte = ModDate.Format(Opener.cldCHEQUE_Date.Value)
                ModImpression_Rotate90.Texte_Zone(rot_Texte, Opener.usrCHEQUE_Recto_Apercu.RECTO_Police, e, Opener.usrCHEQUE_Recto_Apercu.RECTO_Couleur, Rectangle_Adapteur(rot_Zone), CHEQUE_Zone, eAlign_X.Gauche, eAlign_Y.Bas)
            End If
        End If

        '------
        ' Ville.
        '------
        If rot_BANQUE.BANQUE_VILLE_Largeur > 0 And rot_BANQUE.BANQUE_VILLE_Hauteur > 0 Then
            rot_ZoneCM = New RectangleF(Convert.ToSingle(rot_BANQUE.BANQUE_VILLE_X), Convert.ToSingle(rot_BANQUE.BANQUE_VILLE_Y), Convert.ToSingle(rot_BANQUE.BANQUE_VILLE_Largeur), Convert.ToSingle(rot_BANQUE.BANQUE_VILLE_Hauteur))
            rot_Zone = ModConversion_Cm.ToMm(rot_ZoneCM)
            If Inside_Is(rot_Zone, CHEQUE_Zone) Then
                If Opener.txtCHEQUE_Ville.Text <> "" Then
                    rot_Texte = Opener.txtCHEQUE_Ville.Text
                    ModImpression_Rotate90.Texte_Zone(rot_Texte, Opener.usrCHEQUE_Recto_Apercu.RECTO_Police, e, Opener.usrCHEQUE_Recto_Apercu.RECTO_Couleur, Rectangle_Adapteur(rot_Zone), CHEQUE_Zone, eAlign_X.Gauche, eAlign_Y.Bas)
                End If
            End If
        End If

        '------
        ' Montant CHIFFRE.
        '------
        If rot_BANQUE.BANQUE_MONTANT_CHIFFRE_Largeur > 0 And rot_BANQUE.BANQUE_MONTANT_CHIFFRE_Hauteur > 0 Then
            rot_ZoneCM = New RectangleF(Convert.ToSingle(rot_BANQUE.BANQUE_MONTANT_CHIFFRE_X), Convert.ToSingle(rot_BANQUE.BANQUE_MONTANT_CHIFFRE_Y), Convert.ToSingle(rot_BANQUE.BANQUE_MONTANT_CHIFFRE_Largeur), Convert.ToSingle(rot_BANQUE.BANQUE_MONTANT_CHIFFRE_Hauteur))
            rot_Zone = ModConversion_Cm.ToMm(rot_ZoneCM)
            If Inside_Is(rot_Zone, CHEQUE_Zone) Then
                If CHEQUE_Montant > 0 Then
                    rot_Texte = rot_CHEQUE_SECURITE_Caractere & ModNombre.Format(CHEQUE_Montant) & rot_CHEQUE_SECURITE_Caractere
                    ' The figures use the recto font two size units larger, aligned right and
                    ' centred vertically.
                    ModImpression_Rotate90.Texte_Zone(rot_Texte, New Font(Opener.usrCHEQUE_Recto_Apercu.RECTO_Police.FontFamily, Opener.usrCHEQUE_Recto_Apercu.RECTO_Police.Size + 2, Opener.usrCHEQUE_Recto_Apercu.RECTO_Police.Style), e, Opener.usrCHEQUE_Recto_Apercu.RECTO_Couleur, Rectangle_Adapteur(rot_Zone), CHEQUE_Zone, eAlign_X.Droite, eAlign_Y.Centre)
                End If
            End If

            ' This check is nested inside the figures-zone size check. The amount in words is
            ' therefore drawn only when the figures zone has a positive size, whether or not that
            ' zone passed Inside_Is.
            If CHEQUE_Montant > 0 Then
                rot_Texte = rot_CHEQUE_SECURITE_Caractere & ModNombre.Format(CHEQUE_Montant) & rot_CHEQUE_SECURITE_Caractere
                '------
                ' Montant Lettre.
                '------
                If rot_BANQUE_MONTANT_LETTRE_01_Is Then
                    ' Ecrire la lettre sur 2 lignes.
                    If rot_BANQUE_MONTANT_LETTRE_02_Is Then
                        Dim iIndex As Integer = 0
                        Dim iTexte() As String = New String() {}

                        Dim Texte01_Left As Single = 0
                        Dim Texte01_Right As Single = 0
                        Dim Texte01_Largeur As Single = 0

                        ' The amount is spelled out with the bank's currency names for the whole
                        ' and decimal parts. It is then split on spaces so words can flow from
                        ' line one to line two.
                        rot_Texte = rot_CHEQUE_SECURITE_Caractere & FromNombre(CHEQUE_Montant, rot_BANQUE.BANQUE_DEVISE_Entier, rot_BANQUE.BANQUE_DEVISE_Decimale) & rot_CHEQUE_SECURITE_Caractere
                        iTexte = rot_Texte.Split(New Char() {" "c})

                        rot_ZoneCM = New RectangleF(Convert.ToSingle(rot_BANQUE.BANQUE_MONTANT_LETTRE_01_X), Convert.ToSingle(rot_BANQUE.BANQUE_MONTANT_LETTRE_01_Y), Convert.ToSingle(rot_BANQUE.BANQUE_MONTANT_LETTRE_01_Largeur), Convert.ToSingle(rot_BANQUE.BANQUE_MONTANT_LETTRE_01_Hauteur))
                        rot_Zone = ModConversion_Cm.ToMm(rot_ZoneCM)
                        Texte01_Left = rot_Zone.X
                        Texte01_Right = rot_Zone.Right
                        ' Line one draws words from a running left edge while each word ends
                        ' before the zone's right edge. The first word that does not fit stops the
                        ' loop, and iIndex stays on it so line two starts there. For example, with
                        ' the zone at 20 to 120 and word widths 30, 40 and 35, words go at 20 and
                        ' 50; the third would end at 125, so it moves to line two.
                        While iIndex < iTexte.Length
                            rot_Texte = Trim(iTexte(iIndex)) & " "
                            ' Empty entries, from doubled spaces, become a single space and are
                            ' skipped without moving the left edge.
                            If rot_Texte <> " " Then
                                ' The width is the distance from the running left edge to the
                                ' right end of zone one. For example, with the zone X at 20, a
                                ' width of 100 and the left edge at 50, the width is 70.
                                rot_Zone = New RectangleF(Texte01_Left, rot_Zone.Y, ModConversion_Cm.ToMm(rot_BANQUE.BANQUE_MONTANT_LETTRE_01_Largeur) - Texte01_Left + ModConversion_Cm.ToMm(rot_BANQUE.BANQUE_MONTANT_LETTRE_01_X), rot_Zone.Height)
                                Texte01_Largeur = Largeur_Get(rot_Texte, Opener.usrCHEQUE_Recto_Apercu.RECTO_Police, e)
                                If Texte01_Left + Texte01_Largeur < Texte01_Right Then
                                    ModImpression_Rotate90.Texte_Zone(rot_Texte, Opener.usrCHEQUE_Recto_Apercu.RECTO_Police, e, Opener.usrCHEQUE_Recto_Apercu.RECTO_Couleur, Rectangle_Adapteur(rot_Zone), CHEQUE_Zone, eAlign_X.Gauche, eAlign_Y.Bas)
                                    Texte01_Left += Texte01_Largeur
                                Else
                                    Exit While
                                End If
                            End If
                            iIndex += 1
                        End While

                        rot_ZoneCM = New RectangleF(Convert.ToSingle(rot_BANQUE.BANQUE_MONTANT_LETTRE_02_X), Convert.ToSingle(rot_BANQUE.BANQUE_MONTANT_LETTRE_02_Y), Convert.ToSingle(rot_BANQUE.BANQUE_MONTANT_LETTRE_02_Largeur), Convert.ToSingle(rot_BANQUE.BANQUE_MONTANT_LETTRE_02_Hauteur))
                        rot_Zone = ModConversion_Cm.ToMm(rot_ZoneCM)
                        Texte01_Left = rot_Zone.X
                        ' Line two has no fit check: every remaining word is drawn, each given the
                        ' full width of zone two from its own left edge.
                        While iIndex < iTexte.Length
                            rot_Texte = Trim(iTexte(iIndex)) & " "
                            If rot_Texte <> " " Then
                                rot_Zone = New RectangleF(Texte01_Left, rot_Zone.Y, ModConversion_Cm.ToMm(rot_BANQUE.BANQUE_MONTANT_LETTRE_02_Largeur), rot_Zone.Height)
                                Texte01_Largeur = Largeur_Get(rot_Texte, Opener.usrCHEQUE_Recto_Apercu.RECTO_Police, e)
                                ModImpression_Rotate90.Texte_Zone(rot_Texte, Opener.usrCHEQUE_Recto_Apercu.RECTO_Police, e, Opener.usrCHEQUE_Recto_Apercu.RECTO_Couleur, Rectangle_Adapteur(rot_Zone), CHEQUE_Zone, eAlign_X.Gauche, eAlign_Y.Bas)
                                Texte01_Left += Texte01_Largeur
                            End If
                            iIndex += 1
                        End While
                    Else
                        ' Ecrire la lettre sur 1 ligne.
                        rot_ZoneCM = New RectangleF(Convert.ToSingle(rot_BANQUE.BANQUE_MONTANT_LETTRE_01_X), Convert.ToSingle(rot_BANQUE.BANQUE_MONTANT_LETTRE_01_Y), Convert.ToSingle(rot_BANQUE.BANQUE_MONTANT_LETTRE_01_Largeur), Convert.ToSingle(rot_BANQUE.BANQUE_MONTANT_LETTRE_01_Hauteur))
                        ' Only one words zone is usable here. The whole text is drawn in it with
                        ' the larger font, right-aligned and centred vertically, as for the
                        ' figures.
                        rot_Zone = ModConversion_Cm.ToMm(rot_ZoneCM)
                        rot_Texte = rot_CHEQUE_SECURITE_Caractere & FromNombre(CHEQUE_Montant, rot_BANQUE.BANQUE_DEVISE_Entier, rot_BANQUE.BANQUE_DEVISE_Decimale) & rot_CHEQUE_SECURITE_Caractere
                        ModImpression_Rotate90.Texte_Zone(rot_Texte, New Font(Opener.usrCHEQUE_Recto_Apercu.RECTO_Police.FontFamily, Opener.usrCHEQUE_Recto_Apercu.RECTO_Police.Size + 2, Opener.usrCHEQUE_Recto_Apercu.RECTO_Police.Style), e, Opener.usrCHEQUE_Recto_Apercu.RECTO_Couleur, Rectangle_Adapteur(rot_Zone), CHEQUE_Zone, eAlign_X.Droite, eAlign_Y.Centre)
                    End If
                End If
            End If
        End If

        '------
        ' Signature.
        '------
        If rot_BANQUE.BANQUE_SIGNATURE_Largeur > 0 And rot_BANQUE.BANQUE_SIGNATURE_Hauteur > 0 Then
            rot_ZoneCM = New RectangleF(Convert.ToSingle(rot_BANQUE.BANQUE_SIGNATURE_X), Convert.ToSingle(rot_BANQUE.BANQUE_SIGNATURE_Y), Convert.ToSingle(rot_BANQUE.BANQUE_SIGNATURE_Largeur), Convert.ToSingle(rot_BANQUE.BANQUE_SIGNATURE_Hauteur))
            rot_Zone = ModConversion_Cm.ToMm(rot_ZoneCM)
            If Inside_Is(rot_Zone, CHEQUE_Zone) Then
                ' The signature is drawn only when its box is ticked and the image file exists in
                ' the data folder.
                If Opener.chkRECTO_SIGNATURE_Is.Checked AndAlso IO.File.Exists(DataFolderGet() & SIGNATURE_Path) Then
                    rot_IMAGE = FichierToImage(DataFolderGet() & SIGNATURE_Path)
                    ' The image is resized to ten times the zone's millimetre width and height.
                    ' The Using block disposes the resized copy, and the original is disposed just
                    ' after.
                    Using rot_Signature As System.Drawing.Image = Redimensionner(rot_IMAGE, New Rectangle(CInt(rot_Zone.X), CInt(rot_Zone.Y), CInt(rot_Zone.Width * 10), CInt(rot_Zone.Height * 10)))
                        ModImpression_Rotate90.Image(e, rot_Signature, Rectangle_Adapteur(rot_Zone), CHEQUE_Zone)
                    End Using
                    rot_IMAGE.Dispose()
                End If
            End If
        End If

        '------
        ' Code barre.
        '------
        If Opener.chkCHEQUE_BARRE_Is.Checked Then
            Dim rot_Ordonnee As Single
            rot_Zone = CHEQUE_Zone
            ' The crossing is three parallel diagonals spaced by 80 percent of a third of the
            ' cheque width. Each runs from near the bottom to near the top, moved right by 10
            ' percent of the width and kept 10 percent of the height away from the top and bottom
            ' edges.
            rot_Ordonnee = rot_Zone.Width / 3 * 0.8

            Dim rot_Pen As Single = 1
            ' Point holds integers, so the Single values assigned below are rounded to whole
            ' millimetres. For example, on a 150 by 80 cheque the spacing is 40, and the lines run
            ' from 15,72 to 55,8, then 55,72 to 95,8, then 95,72 to 135,8.
            Dim rot_Point1 As New Point
            rot_Point1.X = rot_Zone.X
            rot_Point1.Y = rot_Zone.Bottom
            Dim rot_Point2 As New Point
            rot_Point2.X = rot_Ordonnee
            rot_Point2.Y = rot_Zone.Top
            rot_Point1.X += rot_Zone.Width * (10 / 100)
            rot_Point1.Y -= rot_Zone.Height * (10 / 100)
            rot_Point2.X += rot_Zone.Width * (10 / 100)
            rot_Point2.Y += rot_Zone.Height * (10 / 100)
            ' The pen width of 1 is measured in the page unit, so each line is 1 mm wide.
            Dim rot_Crayon As New Pen(Opener.usrCHEQUE_Recto_Apercu.CHEQUE_BARRE_Couleur, rot_Pen)
            Ligne(e, rot_Crayon, Point_Adapteur(rot_Point1), Point_Adapteur(rot_Point2), CHEQUE_Zone)
            rot_Point1.X += rot_Ordonnee
            rot_Point2.X += rot_Ordonnee
            Ligne(e, rot_Crayon, Point_Adapteur(rot_Point1), Point_Adapteur(rot_Point2), CHEQUE_Zone)
            rot_Point1.X += rot_Ordonnee
            rot_Point2.X += rot_Ordonnee
            Ligne(e, rot_Crayon, Point_Adapteur(rot_Point1), Point_Adapteur(rot_Point2), CHEQUE_Zone)
            rot_Crayon.Dispose()

            If Opener.txtCHEQUE_BARRE_Texte.Text <> "" Then
                rot_Zone = CHEQUE_Zone
                rot_Texte = Opener.txtCHEQUE_BARRE_Texte.Text
                ' The crossing text is centred over the whole cheque, in the crossing font and
                ' colour rather than the recto font.
                ModImpression_Rotate90.Texte_Zone(rot_Texte, Opener.usrCHEQUE_Recto_Apercu.CHEQUE_BARRE_Police, e, Opener.usrCHEQUE_Recto_Apercu.CHEQUE_BARRE_Couleur, Rectangle_Adapteur(rot_Zone), CHEQUE_Zone, eAlign_X.Centre, eAlign_Y.Centre)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves a zone from cheque coordinates to page coordinates. Its width and height are kept;
    ''' only its origin changes. If none of the three direction buttons is checked, the Y offset
    ''' starts at zero.
    ''' </summary>
    Private Function Rectangle_Adapteur(ByVal Zone As RectangleF) As RectangleF
        Dim rot_X As Single = 0
        Dim rot_Y As Single = 0
        rot_Y = 0
        rot_X = 0
        If Opener.cmdIMPRIMANTE_Sens_0.Checked Then
            ' Direction 0 centres the cheque's height across the paper width. For example, paper
            ' 210 mm wide and a cheque 80 mm high give an offset of 65, so a zone at Y 10 becomes
            ' -55 before the margins are applied.
            rot_Y = (ModConversion_Inch.ToMm(Printer.DefaultPageSettings.PaperSize.Width) - CHEQUE_Zone.Height) / 2

            '        X0
            '         <->
            '        .----------------.-3-----------------------.
            '        .                .                         .
            '        .                2                         .
            '      Y0.                .-->--------.------------.  .
            '        .                .           .            .  .
            '        1----------------.-----------.            .  .
            '        .                .           .            .  .
            '        .<-------------->.           .            .  .
            '        .                .           .            .  .
            '        .                .-----------°------------.  .
            '        .                                         .  .
            '        .                                         .  .
            '        .                                         .  .
            '        .               <---->                    .  .
            '        .                                         .  .
            '        .                                         .  .
            '        .                                         .  .
            '        .                                         .  .
            '        .-----------------------------------------.  .
            '        .                                         .
            '        .                                         .
            '        .                                         .
            '        .                                         .
            '        .-----------------------------------------.

            '        1=Printer.Marges.Y
            '        2=rot_Zone.Y
            '        3=rot_Y
            '        °=Zone
            '        >=CHEQUE_Zone
            '        Y0=PageSettings.Margins.Top
            '        X0=PageSettings.Margins.Left
            rot_Y = Zone.Y - rot_Y
        ElseIf Opener.cmdIMPRIMANTE_Sens_1.Checked Then
            ' Direction 1 keeps the zone's Y unchanged, so the cheque sits against the starting
            ' edge of the paper width.
            rot_Y = Zone.Y
        ElseIf Opener.cmdIMPRIMANTE_Sens_2.Checked Then
            ' Direction 2 pushes the cheque to the far edge. With 210 mm paper and an 80 mm cheque
            ' the offset is 130, so Y 10 becomes -120.
            rot_Y = ModConversion_Inch.ToMm(Printer.DefaultPageSettings.PaperSize.Width) - CHEQUE_Zone.Height
            rot_Y = Zone.Y - rot_Y
        End If

        ' The two margin lines together add twice HardMarginY and subtract PrintableArea.Y. These
        ' PageSettings values are in hundredths of an inch and go through ModConversion_Inch.ToMm
        ' first.
        rot_Y += ModConversion_Inch.ToMm(Printer.DefaultPageSettings.HardMarginY)
        rot_Y -= (ModConversion_Inch.ToMm(Printer.DefaultPageSettings.PrintableArea.Y) - ModConversion_Inch.ToMm(Printer.DefaultPageSettings.HardMarginY))
        rot_X = Zone.X
        ' X is not affected by the direction choice; it is only shifted by the printer's hard left
        ' margin.
        rot_X -= ModConversion_Inch.ToMm(Printer.DefaultPageSettings.HardMarginX)

        ' ATTENTION: Les unités sont en MM et non CM !!
        Rectangle_Adapteur = New RectangleF(rot_X, rot_Y, Zone.Width, Zone.Height)
    End Function

    ''' <summary>
    ''' A point is treated as a 1 by 1 rectangle, so the crossing lines get the same direction and
    ''' margin shifts as text and images.
    ''' </summary>
    Private Function Point_Adapteur(ByVal Zone As PointF) As PointF
        Dim rot_Zone As RectangleF = Rectangle_Adapteur(New RectangleF(Zone, New Size(1, 1)))
        Return New PointF(rot_Zone.X, rot_Zone.Y)
    End Function

#End Region ' Method

End Class
