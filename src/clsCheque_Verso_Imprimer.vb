' Prints the back of a cheque: a block of text and, optionally, a signature image, placed inside
' the cheque rectangle. Imprimer checks that a bank and a printer are selected, stores the text
' and the calling form in fields, then calls Print on a new PrintDocument. Print raises PrintPage,
' whose handler reads those fields and the form's controls. The handler loads the bank record,
' measures the text, aligns the text and image and draws them. Rectangle_Adapteur turns each
' cheque-relative rectangle into page coordinates from the feed direction and the printer margins.
' It needs Printer and CHEQUE_Zone, which exist only while a page is being printed.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports MimeNex.BANQUE
Imports MimeNex.Conversion.Cm
Imports MimeNex.Conversion.Inch
Imports MimeNex.Dessin
Imports MimeNex.Fichiers
Imports MimeNex.Variables
Imports MimeNex.Imagerie

Public Class clsCheque_Verso_Imprimer

    ''' <summary>
    ''' Declared WithEvents so that Printer_PrintPage is wired to it. A new document is created for
    ''' each Imprimer call and set to Nothing afterwards, so it only holds a value while Print runs.
    ''' </summary>
    Private WithEvents Printer As PrintDocument
    ''' <summary>
    ''' Set by Imprimer before printing and read by the page handler as the text to draw.
    ''' </summary>
    Private VERSO_Content As String = ""
    ''' <summary>
    ''' The calling form, whose combo boxes, check boxes and preview control supply every layout
    ''' choice read during printing.
    ''' </summary>
    Private Opener As Mainform = Nothing
    ''' <summary>
    ''' Cheque rectangle in millimetres with its origin at 0,0. It is rebuilt on each page and read
    ''' by Rectangle_Adapteur to centre or shift the cheque on the sheet.
    ''' </summary>
    Private CHEQUE_Zone As RectangleF

    ''' <summary>
    ''' The fields must be set before Print, because the PrintPage handler has no other way to reach
    ''' the content or the form.
    ''' </summary>
    Public Sub Imprimer(ByVal pVERSO_Content As String, ByVal pOpener As Mainform)
        VERSO_Content = pVERSO_Content
        Opener = pOpener

        '---------------------------------------------------------------------        
        'BANQUE Non selectionné
        '---------------------------------------------------------------------
        If IsNothing(Opener.cmbBANQUE_ID.SelectedItem) Then
            ' Without a selected bank, the handler could not load a record for the cheque size, so
            ' printing stops here.
            MsgBox("Veuillez créer une banque à l'étape 2.", MsgBoxStyle.Critical, "Allarex-Chèque")
            Exit Sub
        End If

        '---------------------------------------------------------------------        
        'IMPRIMANTE Non choisie
        '---------------------------------------------------------------------
        If IsNothing(Opener.cmbIMPRIMANTE_Nom.SelectedItem) Then
            MsgBox("Aucune imprimante n'est disponible.", MsgBoxStyle.Critical, "Allarex-Chèque")
            Exit Sub
        End If

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Printer = New PrintDocument
        Imprimante.Init(Printer, False)  'ModImprimante
        ' The printer is chosen by the combo's displayed text, applied after Imprimante.Init has
        ' set up the document.
        Printer.PrinterSettings.PrinterName = Opener.cmbIMPRIMANTE_Nom.Text
        Printer.Print()
        Printer.Dispose()
        Printer = Nothing

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub Printer_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles Printer.PrintPage
        Dim Logo As System.Drawing.Image
        Dim Texte As String = ""
        Dim Largeur As Single = 0
        Dim Hauteur As Single = 0
        Dim Texte_Zone As RectangleF
        Dim Image_Zone As RectangleF

        ' All sizes, measurements and positions below are in millimetres, matching the converted
        ' bank record.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias

        ' The bank record is loaded from the ID of the selected combo item. It supplies the cheque
        ' size and the signature box.
        Dim REC = ModBANQUE.Init(CType(Opener.cmbBANQUE_ID.SelectedItem, ClsItem).ID)

        '---------------------------------------------------------------------
        'Size of Cheque
        '---------------------------------------------------------------------
        CHEQUE_Zone = ModConversion_Cm.ToMm(New RectangleF(0, 0, REC.BANQUE_CHEQUE_Largeur, REC.BANQUE_CHEQUE_Hauteur))
        ' A zero width or height means no cheque size is defined, so the page is left blank.
        If CHEQUE_Zone.Width = 0 Then Exit Sub
        If CHEQUE_Zone.Height = 0 Then Exit Sub

        '---------------------------------------------------------------------
        'Signature
        '---------------------------------------------------------------------
        Logo = Nothing
        ' A signature is loaded only when all of these hold: both the verso and recto signature
        ' boxes are checked, the stored size is positive, the box fits inside the cheque, and the
        ' file exists. Otherwise Logo stays Nothing.
        If Opener.chkVERSO_SIGNATURE_Is.Checked Then
            If REC.BANQUE_SIGNATURE_Largeur > 0 And REC.BANQUE_SIGNATURE_Hauteur > 0 Then
                Image_Zone = ModConversion_Cm.ToMm(New RectangleF(REC.BANQUE_SIGNATURE_X, REC.BANQUE_SIGNATURE_Y, REC.BANQUE_SIGNATURE_Largeur, REC.BANQUE_SIGNATURE_Hauteur))
                If ModDessin.Inside_Is(Image_Zone, CHEQUE_Zone) Then
                    If Opener.chkRECTO_SIGNATURE_Is.Checked Then
                        If IO.File.Exists(DataFolderGet() & SIGNATURE_Path) Then
                            Dim RES = ModImagerie.FichierToImage(DataFolderGet() & SIGNATURE_Path)
                            ' The resize target is ten times the box size in millimetres, so a 40
                            ' x 15 mm box gives a 400 x 150 target. CInt rounds each value.
                            Dim Dim_FROM = New Rectangle(CInt(Image_Zone.X), CInt(Image_Zone.Y), CInt(Image_Zone.Width * 10), CInt(Image_Zone.Height * 10))

                            Logo = Dimension.ModImagerie_Dimension.Redimensionner(RES, Dim_FROM)  'ModImagerie_Dimension
                            ' The source image is released once resized. The resized Logo belongs
                            ' to this handler and is disposed at the end of the page.
                            RES.Dispose()
                        End If
                    End If
                End If
            End If
        End If

        '---------------------------------------------------------------------
        'Chéque Verso
        '---------------------------------------------------------------------
        Texte = VERSO_Content
        ' The text is measured with the preview control's font on the print Graphics, so the width
        ' and height come out in millimetres. The height is measured for that width with left
        ' alignment.
        Largeur = Impression.Dimension.ModImpression_Dimension.Largeur_Get(Texte, Opener.UsrCHEQUE_Verso_Apercu.Verso_Police, e.Graphics)
        Hauteur = Impression.Dimension.ModImpression_Dimension.Hauteur_Get(Texte, Opener.UsrCHEQUE_Verso_Apercu.Verso_Police, e.Graphics, Largeur, Impression.ModImpression.eAlign_X.Gauche)

        ' Three cases: text with signature, text only, or signature only. With neither, nothing is
        ' drawn.
        If Not (Texte = "") And Not IsNothing(Logo) Then
            'logo
            Texte_Zone = CHEQUE_Zone
            Select Case Opener.UsrCHEQUE_Verso_Apercu.VERSO_Align_X
                Case Impression.ModImpression.eAlign_X.Gauche
                    ' Left and top alignment leave a 1 mm margin.
                    Texte_Zone.X = 1
                Case Impression.ModImpression.eAlign_X.Centre
                    ' Example: for a 175 mm cheque and 75 mm of text, X = (175 - 75) / 2 = 50.
                    Texte_Zone.X = (Texte_Zone.Width - Largeur) / 2
                Case Impression.ModImpression.eAlign_X.Droite
                    Texte_Zone.X = Texte_Zone.Width - Largeur
            End Select
            Select Case Opener.UsrCHEQUE_Verso_Apercu.VERSO_Align_Y
                Case Impression.ModImpression.eAlign_Y.Haut
                    Texte_Zone.Y = 1
                Case Impression.ModImpression.eAlign_Y.Centre
                    Texte_Zone.Y = (Texte_Zone.Height - Hauteur - Image_Zone.Height) / 2
                Case Impression.ModImpression.eAlign_Y.Bas
                    ' Bottom alignment leaves room for the image below. With the same numbers the
                    ' text sits at 50 and the image at 60, ending at the cheque's edge.
                    Texte_Zone.Y = (Texte_Zone.Height - Hauteur - Image_Zone.Height)
            End Select
            ' The zone is shrunk to the measured text so that the containment test checks the real
            ' text box.
            Texte_Zone.Width = Largeur
            Texte_Zone.Height = Hauteur

            ' Text that would spill outside the cheque is skipped without warning.
            If ModDessin.Inside_Is(Texte_Zone, CHEQUE_Zone) Then
                Impression.Rotate90.ModImpression_Rotate90.Texte_Zone(Texte, Opener.UsrCHEQUE_Verso_Apercu.Verso_Police, e, Opener.UsrCHEQUE_Verso_Apercu.Verso_Couleur,
                                Rectangle_Adapteur(Texte_Zone), CHEQUE_Zone, Opener.UsrCHEQUE_Verso_Apercu.VERSO_Align_X, Opener.UsrCHEQUE_Verso_Apercu.VERSO_Align_Y)
                'ModImpression_Rotate90 - Affichage
            End If

            ' The image size comes from the bank record. Its X and Y are then replaced by the
            ' alignment, so the stored position is not used here.
            Image_Zone = ModConversion_Cm.ToMm(New RectangleF(REC.BANQUE_SIGNATURE_X, REC.BANQUE_SIGNATURE_Y, REC.BANQUE_SIGNATURE_Largeur, REC.BANQUE_SIGNATURE_Hauteur))

            Select Case Opener.UsrCHEQUE_Verso_Apercu.VERSO_Align_X
                Case Impression.ModImpression.eAlign_X.Gauche
                    Image_Zone.X = 1
                Case Impression.ModImpression.eAlign_X.Centre
                    Image_Zone.X = (CHEQUE_Zone.Width - Image_Zone.Width) / 2
                Case Impression.ModImpression.eAlign_X.Droite
                    Image_Zone.X = CHEQUE_Zone.Width - Image_Zone.Width
            End Select
            Select Case Opener.UsrCHEQUE_Verso_Apercu.VERSO_Align_Y
                Case Impression.ModImpression.eAlign_Y.Haut
                    ' At the top, the image starts right under the text.
                    Image_Zone.Y = 1 + Hauteur
                Case Impression.ModImpression.eAlign_Y.Centre
                    Image_Zone.Y = (CHEQUE_Zone.Height - Hauteur - Image_Zone.Height) / 2 + Hauteur
                Case Impression.ModImpression.eAlign_Y.Bas
                    Image_Zone.Y = CHEQUE_Zone.Height - Image_Zone.Height
            End Select

            ' Like the text, an image that falls outside the cheque is not drawn.
            If ModDessin.Inside_Is(Image_Zone, CHEQUE_Zone) Then
                Impression.Rotate90.ModImpression_Rotate90.Image(e, Logo, Rectangle_Adapteur(Image_Zone), CHEQUE_Zone)
            End If


        ElseIf Not (Texte = "") Then
            'Texte seulement

            Texte_Zone = CHEQUE_Zone
            Select Case Opener.UsrCHEQUE_Verso_Apercu.VERSO_Align_X
                Case Impression.ModImpression.eAlign_X.Gauche
                    Texte_Zone.X = 1
                Case Impression.ModImpression.eAlign_X.Centre
                    Texte_Zone.X = (Texte_Zone.Width - Largeur) / 2
                Case Impression.ModImpression.eAlign_X.Droite
                    Texte_Zone.X = Texte_Zone.Width - Largeur
            End Select
            Select Case Opener.UsrCHEQUE_Verso_Apercu.VERSO_Align_Y
                Case Impression.ModImpression.eAlign_Y.Haut
                    Texte_Zone.Y = 1
                Case Impression.ModImpression.eAlign_Y.Centre
                    Texte_Zone.Y = (Texte_Zone.Height - Hauteur) / 2
                Case Impression.ModImpression.eAlign_Y.Bas
                    Texte_Zone.Y = (Texte_Zone.Height - Hauteur)
            End Select
            Texte_Zone.Width = Largeur
            Texte_Zone.Height = Hauteur

            If ModDessin.Inside_Is(Texte_Zone, CHEQUE_Zone) Then
                Impression.Rotate90.ModImpression_Rotate90.Texte_Zone(Texte, Opener.UsrCHEQUE_Verso_Apercu.Verso_Police, e, Opener.UsrCHEQUE_Verso_Apercu.Verso_Couleur,
                                Rectangle_Adapteur(Texte_Zone), CHEQUE_Zone, Opener.UsrCHEQUE_Verso_Apercu.VERSO_Align_X, Opener.UsrCHEQUE_Verso_Apercu.VERSO_Align_Y)
                'ModImpression_Rotate90 - Affichage
            End If

        ElseIf Not IsNothing(Logo) Then
            'Image seulement
            Image_Zone = ModConversion_Cm.ToMm(New RectangleF(REC.BANQUE_SIGNATURE_X, REC.BANQUE_SIGNATURE_Y, REC.BANQUE_SIGNATURE_Largeur, REC.BANQUE_SIGNATURE_Hauteur))

            Select Case Opener.UsrCHEQUE_Verso_Apercu.VERSO_Align_X
                Case Impression.ModImpression.eAlign_X.Gauche
                    Image_Zone.X = 1
                Case Impression.ModImpression.eAlign_X.Centre
                    Image_Zone.X = (CHEQUE_Zone.Width - Image_Zone.Width) / 2
                Case Impression.ModImpression.eAlign_X.Droite
                    Image_Zone.X = CHEQUE_Zone.Width - Image_Zone.Width
            End Select
            Select Case Opener.UsrCHEQUE_Verso_Apercu.VERSO_Align_Y
                Case Impression.ModImpression.eAlign_Y.Haut
                    ' With no text, the image is aligned alone against the cheque edges, with the
                    ' same 1 mm top and left margin.
                    Image_Zone.Y = 1
                Case Impression.ModImpression.eAlign_Y.Centre
                    Image_Zone.Y = (CHEQUE_Zone.Height - Image_Zone.Height) / 2
                Case Impression.ModImpression.eAlign_Y.Bas
                    Image_Zone.Y = CHEQUE_Zone.Height - Image_Zone.Height
            End Select

            If ModDessin.Inside_Is(Image_Zone, CHEQUE_Zone) Then
                Impression.Rotate90.ModImpression_Rotate90.Image(e, Logo, Rectangle_Adapteur(Image_Zone), CHEQUE_Zone)
            End If
        End If
        ' Logo is disposed once, whatever branch drew it or if none did.
        If Not IsNothing(Logo) Then Logo.Dispose()
    End Sub


    ''' <summary>
    ''' Maps a cheque-relative rectangle to page coordinates, keeping its size. Only Y depends on
    ''' the feed-direction buttons. X is only shifted by the hard left margin.
    ''' </summary>
    Private Function Rectangle_Adapteur(ByVal Zone As RectangleF) As RectangleF
        Dim Y As Single = 0
        Dim X As Single = 0

        If Opener.cmdIMPRIMANTE_Sens_0.Checked Then
            ' Centre cheque dans la feuille
            Y = (ModConversion_Inch.ToMm(Printer.DefaultPageSettings.PaperSize.Width) - CHEQUE_Zone.Height) / 2
            Y = Zone.Y - Y

        ElseIf Opener.cmdIMPRIMANTE_Sens_1.Checked Then
            ' This feed direction keeps the cheque's own Y with no shift.
            Y = Zone.Y

        ElseIf Opener.cmdIMPRIMANTE_Sens_2.Checked Then
            ' Positionne le cheque dans le haut de l`imprimante
            Y = ModConversion_Inch.ToMm(Printer.DefaultPageSettings.PaperSize.Width) - CHEQUE_Zone.Height
            Y = Zone.Y - Y

        End If

        ' Together with the next line, the net shift is twice the hard top margin minus the
        ' printable area's top, all converted to millimetres.
        Y = Y + ModConversion_Inch.ToMm(Printer.DefaultPageSettings.HardMarginY)

        Y = Y - (ModConversion_Inch.ToMm(Printer.DefaultPageSettings.PrintableArea.Y) - ModConversion_Inch.ToMm(Printer.DefaultPageSettings.HardMarginY))

        X = Zone.X
        ' X is shifted left by the printer's hard left margin, after conversion to millimetres.
        X = X - ModConversion_Inch.ToMm(Printer.DefaultPageSettings.HardMarginX)      'X

        Rectangle_Adapteur = New RectangleF(X, Y, Zone.Width, Zone.Height)
    End Function

    ''' <summary>
    ''' Puts the point in a 1 x 1 rectangle so that it goes through the same mapping, then keeps
    ''' only the mapped position.
    ''' </summary>
    Private Function Point_Adapteur(ByVal Zone As PointF) As PointF
        Dim Tmp = New RectangleF(Zone, New Size(1, 1))
        Tmp = Rectangle_Adapteur(Tmp)
        Point_Adapteur = New PointF(Tmp.X, Tmp.Y)
    End Function
End Class
