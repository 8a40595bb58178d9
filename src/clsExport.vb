' Exports the rows of a C1 FlexGrid grid to three outputs: a printed or previewed report, an Excel
' workbook and a PDF. Each output first rebuilds two parallel layouts when AutoCalc is set: header
' cells (Entetes) and data columns (Colonnes). CalcCols builds them by scaling the grid's visible
' column widths to the page width. Printing is driven by PrintDocument raising Printer_PrintPage
' once per page, with Print_Row and Page_Num carrying the position between calls. PDF reuses that
' same page handler and captures each page as an image, while Excel walks the grid rows directly.
Imports MimeNex.Imprimante
Imports MimeNex.Impression
Imports MimeNex.Impression.Dimension
Imports MimeNex.DateHeure
Imports MimeNex.Fichiers.Selecteur.Enregistrer

Public Class clsExport
    ''' <summary>
    ''' The grid that every export reads. It is set once by the constructor and never replaced.
    ''' </summary>
    Private Tab As C1.Win.C1FlexGrid.C1FlexGrid
    ''' <summary>
    ''' Holds the grid's own HighLight setting while an export forces it to Never, so it can be
    ''' restored afterwards.
    ''' </summary>
    Private Tab_Highlight As C1.Win.C1FlexGrid.HighLightEnum

    ''' <summary>
    ''' One printed data column. Col is the grid column index, Largeur its width on the page and X
    ''' its left edge. X is the previous column's X plus its Largeur, starting at Marge_Gauche.
    ''' </summary>
    Public Structure sCol
        Dim Col As Integer
        Dim Largeur As Single
        Dim X As Single
    End Structure
    ''' <summary>
    ''' One header cell. Merged_Cols is 0 for a single-column header, or the count of visible grid
    ''' columns it spans when built from a merged range. Excel uses it to lay header cells across
    ''' sheet columns.
    ''' </summary>
    Public Structure sEntete
        Dim Nom As String
        Dim Largeur As Single
        Dim X As Single
        Dim Merged_Cols As Integer
    End Structure

    ''' <summary>
    ''' Declared WithEvents so the Handles clause on Printer_PrintPage is attached to each new
    ''' PrintDocument assigned here.
    ''' </summary>
    Private WithEvents Printer As Printing.PrintDocument
    Private WithEvents Apercu As frmPRINTER_Apercu
    ''' <summary>
    ''' Next grid row to print. It survives between PrintPage calls so each page resumes where the
    ''' previous one broke off.
    ''' </summary>
    Private Print_Row As Integer
    Private Page_Num As Integer
    Private Page_Count As Integer

    Public Titre As String
    ''' <summary>
    ''' VB Collection, therefore 1-based, as the Excel loop from 1 to Count relies on.
    ''' </summary>
    Private SousTitres As New Collection

    ''' <summary>
    ''' Start as empty arrays (upper bound -1) and grow one slot at a time through Entete_Ajouter
    ''' and Colonne_Ajouter.
    ''' </summary>
    Private Entetes(-1) As sEntete
    Private Colonnes(-1) As sCol
    ''' <summary>
    ''' When True, every export calls CalcCols and discards any headers or columns added by hand.
    ''' When False, the caller must fill both arrays before exporting.
    ''' </summary>
    Private AutoCalc As Boolean
    Public Landscape As Boolean

    Sub New(ByVal Tableau As C1.Win.C1FlexGrid.C1FlexGrid, ByVal IsLandscape As Boolean, ByVal IsAutoCalc As Boolean)
        Cursor.Current = Cursors.WaitCursor
        Tab = Tableau
        Landscape = IsLandscape
        AutoCalc = IsAutoCalc
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Rebuilds Entetes and Colonnes from the grid. Only visible columns are kept, each scaled so
    ''' that all visible columns together fill Page_Largeur. For example, visible widths of 100 and
    ''' 300 pixels with a Page_Largeur of 200 give widths of 50 and 150.
    ''' </summary>
    Sub CalcCols()
        ReDim Entetes(-1)
        ReDim Colonnes(-1)
        Dim Col As Integer = 0
        Dim Row As Integer
        Dim Entete_Found As Boolean
        Dim Txt As String
        Dim Largeur As Single
        Dim Merged_Cols As Integer
        Dim Tab_Width As Integer = 0
        Txt = ""
        Largeur = 0

        ' Total on-screen width of the visible columns, used as the divisor that maps pixels to
        ' page width.
        For Col = 0 To Tab.Cols.Count - 1
            If Tab.Cols(Col).Visible = True Then
                Tab_Width += Tab.Cols(Col).WidthDisplay
            End If
        Next Col

        For Col = 0 To Tab.Cols.Count - 1
            Txt = ""
            Entete_Found = False
            Largeur = 0
            Merged_Cols = 0
            ' The header text joins every fixed row of the column with line feeds. Two fixed rows
            ' holding "Client" and "Nom" give "Client" & vbLf & "Nom".
            For Row = 0 To Tab.Rows.Fixed - 1
                If Row = 0 Then
                    Txt = Tab.Item(Row, Col)
                Else
                    Txt &= vbLf & Tab.Item(Row, Col)
                End If
            Next Row

            ' A merged range counts as a group header only when it covers exactly all fixed rows
            ' (r1 = 0 and r2 = Fixed - 1) and starts at this column. Its text is then the joined
            ' fixed-row text of its first column.
            For Merged_Range As Integer = 0 To Tab.MergedRanges.Count - 1
                If Tab.MergedRanges(Merged_Range).IsValid Then
                    If Tab.MergedRanges(Merged_Range).r1 = 0 Then
                        If Tab.MergedRanges(Merged_Range).r2 = Tab.Rows.Fixed - 1 Then
                            If Tab.MergedRanges(Merged_Range).c1 = Col Then
                                Entete_Found = True
                                While Tab.MergedRanges(Merged_Range).c2 >= Col
                                    If Tab.Cols(Col).Visible = True Then
                                        Merged_Cols += 1
                                        ' The group header's width is the sum of its visible
                                        ' member columns' scaled widths. Each of those columns is
                                        ' also added as its own data column.
                                        Largeur += Tab.Cols(Col).WidthDisplay * Page_Largeur / Tab_Width
                                        Colonne_Ajouter(Col, (Tab.Cols(Col).WidthDisplay * Page_Largeur / Tab_Width))
                                    End If
                                    ' This moves the outer For counter itself, so columns inside
                                    ' the merge are not handled again as single headers. The While
                                    ' stops when Col passes c2, Col is set back to c2, and the
                                    ' outer Next then steps past it.
                                    Col += 1
                                End While
                                Col -= 1
                                Entete_Ajouter(Txt, Largeur, Merged_Cols)
                            End If
                        End If
                    End If
                End If
            Next Merged_Range

            ' Columns not consumed by a group get a single header with the default Merged_Cols of
            ' 0, matching their data column width exactly.
            If Entete_Found = False Then
                If Tab.Cols(Col).Visible = True Then
                    Largeur = (Tab.Cols(Col).WidthDisplay * Page_Largeur / Tab_Width)
                    Entete_Ajouter(Txt, Largeur)
                    Colonne_Ajouter(Col, Largeur)
                End If
            End If
        Next Col
    End Sub

#Region "Methode"
    ''' <summary>
    ''' Each subtitle is printed and exported under the title, in the order added.
    ''' </summary>
    Public Sub SousTitre_Ajouter(ByVal Valeur As String)
        SousTitres.Add(Valeur)
    End Sub

    ''' <summary>
    ''' Appends a header after the last one, so headers sit side by side from Marge_Gauche in call
    ''' order.
    ''' </summary>
    Public Sub Entete_Ajouter(ByVal Nom As String, ByVal Largeur As Single, Optional ByVal Merged_Cols As Integer = 0)
        Dim Index As Integer = Entetes.Length
        ' ReDim Preserve with the old Length as new upper bound grows the array by exactly one
        ' slot; Index points at that new slot.
        ReDim Preserve Entetes(Entetes.Length)
        If Index = 0 Then
            Entetes(Index).X = Marge_Gauche
        Else
            Entetes(Index).X = Entetes(Index - 1).X + Entetes(Index - 1).Largeur
        End If
        Entetes(Index).Nom = Nom
        Entetes(Index).Largeur = Largeur
        Entetes(Index).Merged_Cols = Merged_Cols
    End Sub

    ''' <summary>
    ''' Appends a data column to the right of the previous one, using the same chaining rule as
    ''' Entete_Ajouter.
    ''' </summary>
    Public Sub Colonne_Ajouter(ByVal Col As Integer, ByVal Largeur As Single)
        Dim Index As Integer = Colonnes.Length
        ReDim Preserve Colonnes(Colonnes.Length)
        If Index = 0 Then
            Colonnes(Index).X = Marge_Gauche
        Else
            Colonnes(Index).X = Colonnes(Index - 1).X + Colonnes(Index - 1).Largeur
        End If
        Colonnes(Index).Col = Col
        Colonnes(Index).Largeur = Largeur
    End Sub

    ''' <summary>
    ''' Prints the grid, either directly or through the preview dialog. Both paths drive
    ''' Printer_PrintPage through the same PrintDocument.
    ''' </summary>
    Public Sub Imprimer(Optional ByVal ShowApercu As Boolean = True)
        Cursor.Current = Cursors.WaitCursor

        Printer = New Printing.PrintDocument
        Init(Printer, Landscape) ' Initialisation des marges et format papier 

        If AutoCalc = True Then CalcCols()

        ' Resets the page state before printing starts, because Printer_PrintPage resumes from
        ' whatever Print_Row holds.
        Page_Num = 0
        Page_Count = 0
        Print_Row = Tab.Rows.Fixed

        Tab_Highlight = Tab.HighLight
        ' Turned off so the display styles read for each cell do not carry the selection
        ' highlight; restored once printing ends.
        Tab.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never

        If ShowApercu = False Then
            Printer.Print()
        Else
            Cursor.Current = Cursors.Default
            Apercu = New frmPRINTER_Apercu
            ' The preview control drives the PrintDocument itself, so all page rendering goes
            ' through Printer_PrintPage.
            Apercu.Apercu.Document = Printer
            Apercu.ShowDialog()
            Apercu.Dispose()
            Apercu = Nothing
        End If

        Tab.HighLight = Tab_Highlight
        Printer.Dispose()
        Printer = Nothing

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Draws one page. It draws the title block and the header row, then as many visible rows as
    ''' fit, starting at Print_Row. It sets HasMorePages when a row does not fit, so the
    ''' PrintDocument calls it again for the next page.
    ''' </summary>
    Protected Sub Printer_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles Printer.PrintPage
        ' Initialisation de la page
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        ' All coordinates below are millimetres, so margins, widths and pen sizes (0.1 and 0.5)
        ' are in mm.
        Page_Num += 1

        ' Définition des polices utilisées
        Dim Police_Date As Font = New Font("Arial", 8, FontStyle.Regular)
        Dim Police_Entete As Font = New Font("Arial", 8, FontStyle.Bold)
        Dim Police_Texte_Small As Font = New Font("Arial", 7, FontStyle.Regular)
        Dim Police_Titre_Small As Font = New Font("Arial", 12, FontStyle.Bold)
        Dim Police_Titre As Font = New Font("Arial", 14, FontStyle.Bold)

        ' Définition des couleurs et styles utilisés
        Dim Ligne_Fine As New Pen(Color.Black, 0.1)
        Dim Ligne_Grasse As New Pen(Color.Black, 0.5)

        Dim Col As Integer
        Dim Arr_Col As Integer
        Dim Align As eAlign_X
        Dim Couleur As Color

        'Inscription dans le coin supérieur gauche
        Dim X As Single = Marge_Gauche
        Dim Y As Single = Marge_Haut
        Dim Hauteur As Single
        Dim Texte As String = ""
        ' When AllowAddNew is on, the grid's last row is the blank new-row line, so it is left
        ' out.
        Dim Row_Max As Integer = IIf(Tab.AllowAddNew, Tab.Rows.Count - 2, Tab.Rows.Count - 1)

        ' Affichage de l'entete - Retourne la coordonnée Y
        Y = Entete_Afficher(e, Titre, SousTitres)

        ' Calcule de la hauteur maximale des TITRES 
        Hauteur = 0
        For Col = 0 To Entetes.Length - 1
            ' Header height is the tallest wrapped header text, so every header cell on the row
            ' gets the same height.
            Dim H As Single = Hauteur_Get(Entetes(Col).Nom, Police_Entete, e, Entetes(Col).Largeur, ModImpression.eAlign_X.Centre)
            If H > Hauteur Then
                Hauteur = H
            End If
        Next Col

        ' Affichage des Entêtes de colonnes
        For Col = 0 To Entetes.Length - 1
            ' The filled and outlined box extends 1 mm above and below the text area, hence Y - 1
            ' and Hauteur + 2.
            e.Graphics.FillRectangle(Brushes.LightGray, Entetes(Col).X, Y - 1, Entetes(Col).Largeur, Hauteur + 2)
            e.Graphics.DrawRectangle(Ligne_Fine, Entetes(Col).X, Y - 1, Entetes(Col).Largeur, Hauteur + 2)
            ModImpression.Texte(Entetes(Col).Nom, Police_Entete, e, Entetes(Col).X, Y, Entetes(Col).Largeur, eAlign_X.Centre)
        Next Col

        Y += Hauteur + 1 ' + ligne de séparation 

        While Print_Row <= Row_Max
            ' Calcule de la hauteur maximale de chaque ligne 
            Hauteur = 0
            If Tab.Rows(Print_Row).Visible Then
                For Col = 0 To Colonnes.Length - 1
                    ' First pass only measures: the row height is the tallest formatted cell text
                    ' at its column width.
                    Texte = Strings.Format(Tab.Item(Print_Row, Colonnes(Col).Col), Tab.GetCellStyleDisplay(Print_Row, Colonnes(Col).Col).Format)
                    Dim Col_Hauteur As Single = Hauteur_Get(Texte, Tab.GetCellStyleDisplay(Print_Row, Colonnes(Col).Col).Font, e, Colonnes(Col).Largeur, eAlign_X.Gauche)
                    If Col_Hauteur > Hauteur Then
                        Hauteur = Col_Hauteur
                    End If
                Next Col

                ' Rows measuring 2 mm or less are not drawn at all, but Print_Row still advances
                ' past them.
                If Hauteur > 2 Then
                    ' Page break test against the bottom of the content area (Page_Hauteur +
                    ' Marge_Haut). For example, with a 287 mm limit, Y = 283 and Hauteur = 4 give
                    ' 288, so the row moves to the next page. Print_Row is not advanced here, so
                    ' this same row starts the next page.
                    If Y + Hauteur + 1 > Page_Hauteur + Imprimante.Marge_Haut Then
                        e.HasMorePages = True
                        GoTo Page_Suivante
                    End If
                    For Col = 0 To Colonnes.Length - 1
                        ' Only non-white backgrounds are filled; white cells keep just the
                        ' outline.
                        If Tab.GetCellStyleDisplay(Print_Row, Colonnes(Col).Col).BackColor <> Color.White Then
                            Using Fond As New SolidBrush(Tab.GetCellStyleDisplay(Print_Row, Colonnes(Col).Col).BackColor)
                                e.Graphics.FillRectangle(Fond, Colonnes(Col).X, Y, Colonnes(Col).Largeur, Hauteur + 1)
                            End Using
                        End If
                        e.Graphics.DrawRectangle(Ligne_Fine, Colonnes(Col).X, Y, Colonnes(Col).Largeur, Hauteur + 1)

                        If Tab.GetCellStyleDisplay(Print_Row, Colonnes(Col).Col).DataType Is GetType(Boolean) Then
                            ' Boolean cells print as "X" when true and as empty text when false.
                            Texte = IIf(Tab.Item(Print_Row, Colonnes(Col).Col), "X", "")
                        Else
                            Texte = Strings.Format(Tab.Item(Print_Row, Colonnes(Col).Col), Tab.GetCellStyleDisplay(Print_Row, Colonnes(Col).Col).Format)
                        End If
                        Couleur = Tab.GetCellStyleDisplay(Print_Row, Colonnes(Col).Col).ForeColor
                        Arr_Col = Tab.GetCellStyleDisplay(Print_Row, Colonnes(Col).Col).TextAlign
                        ' Only the horizontal part of the grid alignment is kept, and General
                        ' counts as left. An alignment not listed leaves Align as it was for the
                        ' previous cell.
                        Select Case Arr_Col
                            Case C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom : Align = eAlign_X.Centre
                            Case C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter : Align = eAlign_X.Centre
                            Case C1.Win.C1FlexGrid.TextAlignEnum.CenterTop : Align = eAlign_X.Centre

                            Case C1.Win.C1FlexGrid.TextAlignEnum.GeneralBottom : Align = eAlign_X.Gauche
                            Case C1.Win.C1FlexGrid.TextAlignEnum.GeneralCenter : Align = eAlign_X.Gauche
                            Case C1.Win.C1FlexGrid.TextAlignEnum.GeneralTop : Align = eAlign_X.Gauche

                            Case C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom : Align = eAlign_X.Gauche
                            Case C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter : Align = eAlign_X.Gauche
                            Case C1.Win.C1FlexGrid.TextAlignEnum.LeftTop : Align = eAlign_X.Gauche

                            Case C1.Win.C1FlexGrid.TextAlignEnum.RightBottom : Align = eAlign_X.Droite
                            Case C1.Win.C1FlexGrid.TextAlignEnum.RightCenter : Align = eAlign_X.Droite
                            Case C1.Win.C1FlexGrid.TextAlignEnum.RightTop : Align = eAlign_X.Droite
                        End Select

                        If Texte <> "" Then
                            ModImpression.Texte(Texte, Tab.GetCellStyleDisplay(Print_Row, Colonnes(Col).Col).Font, e, Couleur, Colonnes(Col).X, Y + 0.5, Colonnes(Col).Largeur, Align)
                        ElseIf IsNothing(Tab.GetCellImage(Print_Row, Colonnes(Col).Col)) = False Then
                            e.Graphics.DrawImage(Tab.GetCellImage(Print_Row, Colonnes(Col).Col), Colonnes(Col).X + 1, Y + 1, 3, 3)
                        End If
                    Next Col

                    Y += Hauteur + 1
                End If
            End If
            Print_Row += 1
        End While

        ' Reached only after every row is printed: this is the last page. Its footer is drawn
        ' here, and the counters are reset so a second print run (for instance from the preview)
        ' starts again at the first data row.
        e.HasMorePages = False
        ModImpression.Texte("Date " & Format_Jour_HHmm(Now) & " - Page n°" & Page_Num, Police_Date, e, Marge_Gauche, Page_Hauteur + Marge_Haut + 2, Page_Largeur, eAlign_X.Gauche)
        Page_Num = 0
        Page_Count = 0
        Print_Row = Tab.Rows.Fixed

Page_Suivante:
        ' Page_Num was set to 0 only on the last-page path, which already drew its footer. So
        ' every page gets exactly one footer below the content area.
        If Page_Num <> 0 Then
            ModImpression.Texte("Date " & Format_Jour_HHmm(Now) & " - Page n°" & Page_Num, Police_Date, e, Marge_Gauche, Page_Hauteur + Marge_Haut + 2, Page_Largeur, eAlign_X.Gauche)
        End If

        Police_Date.Dispose() : Police_Date = Nothing
        Police_Texte_Small.Dispose() : Police_Texte_Small = Nothing
        Police_Entete.Dispose() : Police_Entete = Nothing
        Police_Titre_Small.Dispose() : Police_Titre_Small = Nothing
        Police_Titre.Dispose() : Police_Titre = Nothing

        Ligne_Fine.Dispose() : Ligne_Fine = Nothing
        Ligne_Grasse.Dispose() : Ligne_Grasse = Nothing

    End Sub

    ''' <summary>
    ''' Writes the grid to an .xls file with C1Excel. The title lines come first, then the subtitle
    ''' lines and a styled header row, then one sheet row per visible grid row. Sheet column i holds
    ''' Colonnes(i). The file is opened afterwards when Fichier_Open is True.
    ''' </summary>
    Public Sub Excel(Optional ByVal Fichier_XLS As String = "", Optional ByVal Fichier_Open As Boolean = True)

        If Tab Is Nothing Then Exit Sub

        Dim A
        Dim XLBook As C1.C1Excel.C1XLBook
        Dim Sheet As C1.C1Excel.XLSheet
        Dim Style_Titre As C1.C1Excel.XLStyle
        Dim Style_Entete As C1.C1Excel.XLStyle
        Dim Style_Cell As C1.C1Excel.XLStyle
        Dim CellRange As C1.C1Excel.XLCellRange
        Dim Police_Titre As System.Drawing.Font
        Dim Police_Sous_Titre As System.Drawing.Font
        Dim Police_Entete As System.Drawing.Font
        Dim Read_Row_Cpt As Integer
        Dim Read_Row_Max As Integer
        Dim Col_Cpt As Integer
        Dim Cpt_Max As Integer
        Dim Excel_Row As Integer
        Dim NewStr() As String
        Dim Entete_Col As Integer
        Dim Entete_Col_Cpt As Integer
        Dim Titre_Cpt As Integer
        Dim Ligne_Cpt As Integer
        Dim Merged_Col_Cpt As Integer

        Dim Valeur_Titre As String = ""

        ' With no path given, the user is asked for one, with the formatted title plus ".xls" as
        ' the suggested name. An empty result is treated as cancel.
        If Fichier_XLS = "" Then Fichier_XLS = ModFichier_Selecteur_Enregistrer.Excel(Fichiers.ModFichier.Format(Me.Titre) & ".xls")
        If Fichier_XLS = "" Then Exit Sub

        Cursor.Current = Cursors.WaitCursor
        Tab_Highlight = Tab.HighLight
        Tab.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never

        XLBook = New C1.C1Excel.C1XLBook()
        Sheet = XLBook.Sheets(0)
        Excel_Row = 0

        Read_Row_Max = IIf(Tab.AllowAddNew, Tab.Rows.Count - 2, Tab.Rows.Count - 1)

        ' Despite its name, Style_Entete holds the italic 12 pt subtitle style. Style_Cell starts
        ' as the bold grey header style and is later replaced per data cell.
        Style_Titre = New C1.C1Excel.XLStyle(XLBook)
        Police_Titre = New System.Drawing.Font("Arial", 16, System.Drawing.FontStyle.Bold)
        Style_Titre.Font = Police_Titre
        Style_Titre.AlignVert = C1.C1Excel.XLAlignVertEnum.Center
        Style_Titre.AlignHorz = C1.C1Excel.XLAlignHorzEnum.Left

        Style_Entete = New C1.C1Excel.XLStyle(XLBook)
        Police_Sous_Titre = New System.Drawing.Font("Arial", 12, System.Drawing.FontStyle.Italic)
        Style_Entete.Font = Police_Sous_Titre
        Style_Entete.AlignVert = C1.C1Excel.XLAlignVertEnum.Center
        Style_Entete.AlignHorz = C1.C1Excel.XLAlignHorzEnum.Left

        Style_Cell = New C1.C1Excel.XLStyle(XLBook)
        Police_Entete = New System.Drawing.Font("Arial", 9, System.Drawing.FontStyle.Bold)
        Style_Cell.BorderBottom = C1.C1Excel.XLLineStyleEnum.Thin
        Style_Cell.BorderLeft = C1.C1Excel.XLLineStyleEnum.Thin
        Style_Cell.BorderRight = C1.C1Excel.XLLineStyleEnum.Thin
        Style_Cell.BorderTop = C1.C1Excel.XLLineStyleEnum.Thin
        Style_Cell.WordWrap = True
        Style_Cell.Font = Police_Entete
        Style_Cell.AlignVert = C1.C1Excel.XLAlignVertEnum.Center
        Style_Cell.AlignHorz = C1.C1Excel.XLAlignHorzEnum.Center
        Style_Cell.BackColor = Color.LightGray

        If AutoCalc = True Then CalcCols()


        If Titre <> "" Then
            Valeur_Titre = Titre
            ' Carriage returns are removed before splitting on line feeds, so both CRLF and LF
            ' line breaks give one sheet row per title line in column 0. One blank row follows the
            ' title.
            Valeur_Titre = Replace(Valeur_Titre, vbCr, "")
            NewStr = Valeur_Titre.Split(vbLf)
            For Titre_Cpt = 0 To NewStr.GetLength(0) - 1
                Sheet.Item(Excel_Row, 0).Value = NewStr(Titre_Cpt)
                Sheet.Item(Excel_Row, 0).Style = Style_Titre
                Excel_Row += 1
            Next Titre_Cpt
            Excel_Row += 1
        End If

        For Titre_Cpt = 1 To SousTitres.Count
            ' Empty subtitles are skipped. One more blank row separates the subtitles from the
            ' header row.
            If SousTitres(Titre_Cpt) <> "" Then
                Valeur_Titre = SousTitres(Titre_Cpt)
                Valeur_Titre = Replace(Valeur_Titre, vbCr, "")
                NewStr = Valeur_Titre.Split(vbLf)
                For Ligne_Cpt = 0 To NewStr.GetLength(0) - 1
                    Sheet.Item(Excel_Row, 0).Value = NewStr(Ligne_Cpt)
                    Sheet.Item(Excel_Row, 0).Style = Style_Entete
                    Excel_Row += 1
                Next Ligne_Cpt
            End If
        Next Titre_Cpt

        Excel_Row += 1

        ' Ajuste largeur de colonnes
        For Entete_Col_Cpt = 0 To Colonnes.Length - 1
            ' Sheet column widths come from the grid's on-screen pixel widths scaled by 1.35. The
            ' header row is as tall as all fixed rows, estimated as Fixed times the first row's
            ' height, times 1.35.
            Sheet.Columns(Entete_Col_Cpt).Width = C1.C1Excel.C1XLBook.PixelsToTwips(Tab.Cols(Colonnes(Entete_Col_Cpt).Col).WidthDisplay * 1.35)
            Sheet.Rows(Excel_Row).Height = C1.C1Excel.C1XLBook.PixelsToTwips((Tab.Rows.Fixed * Tab.Rows(0).HeightDisplay * 1.35))
        Next

        ' Ajoute les entêtes Col
        Entete_Col = 0
        For Entete_Col_Cpt = 0 To Entetes.Length - 1
            ' Each header spans Math.Max(Merged_Cols - 1, 0) extra columns, so 0 and 1 both give a
            ' single cell. For example, headers with Merged_Cols 0, 3 and 0 land on column 0,
            ' columns 1 to 3, and column 4. This only lines up with the data if the header spans
            ' add up to Colonnes.Length.
            CellRange = New C1.C1Excel.XLCellRange(Excel_Row, Excel_Row, Entete_Col, Entete_Col + Math.Max(Entetes(Entete_Col_Cpt).Merged_Cols - 1, 0))
            If Entetes(Entete_Col_Cpt).Merged_Cols > 0 Then
                ' Every cell inside a group gets the header text and style before the range is
                ' merged.
                For Merged_Col_Cpt = 0 To Entetes(Entete_Col_Cpt).Merged_Cols - 1
                    Sheet.Item(Excel_Row, Entete_Col).Value = Entetes(Entete_Col_Cpt).Nom
                    Sheet.Item(Excel_Row, Entete_Col).Style = Style_Cell
                    Entete_Col += 1
                Next Merged_Col_Cpt
            Else
                Sheet.Item(Excel_Row, Entete_Col).Value = Entetes(Entete_Col_Cpt).Nom
                Sheet.Item(Excel_Row, Entete_Col).Style = Style_Cell
                Entete_Col += 1
            End If
            Sheet.MergedCells.Add(CellRange)
        Next Entete_Col_Cpt

        Excel_Row += 1

        ' Cpt_Max is set to the first data row but not read again below.
        Cpt_Max = Excel_Row

        Tab.BeginInit()
        ' Ajoute les datas de chaque ligne de la FlexGrid
        For Read_Row_Cpt = Tab.Rows.Fixed To Read_Row_Max

            If Tab.Rows(Read_Row_Cpt).Visible Then
                For Col_Cpt = 0 To Colonnes.Length - 1
                    ' Values are converted for the sheet. Nothing becomes an empty string and
                    ' booleans become "X" or empty. Dates become text through the date helpers,
                    ' with the two day-and-time formats going through Format_Jour_HHmm. Any other
                    ' value is written as is.
                    If IsNothing(Tab.Item(Read_Row_Cpt, Colonnes(Col_Cpt).Col)) Then
                        A = ""
                    ElseIf Tab.GetCellStyleDisplay(Read_Row_Cpt, Colonnes(Col_Cpt).Col).DataType Is GetType(Boolean) Then
                        A = IIf(Tab.Item(Read_Row_Cpt, Colonnes(Col_Cpt).Col), "X", "")
                    ElseIf GetType(Date) Is Tab.GetCellStyleDisplay(Read_Row_Cpt, Colonnes(Col_Cpt).Col).DataType Then
                        If Tab.GetCellStyleDisplay(Read_Row_Cpt, Colonnes(Col_Cpt).Col).Format = "g" Then
                            A = Format_Jour_HHmm(Tab.Item(Read_Row_Cpt, Colonnes(Col_Cpt).Col))
                        ElseIf Tab.GetCellStyleDisplay(Read_Row_Cpt, Colonnes(Col_Cpt).Col).Format = "dd/MM/yyyy HH:mm" Then
                            A = Format_Jour_HHmm(Tab.Item(Read_Row_Cpt, Colonnes(Col_Cpt).Col))
                        Else
                            A = Dates.ModDate.Format(Tab.Item(Read_Row_Cpt, Colonnes(Col_Cpt).Col))
                        End If
                    Else
                        A = Tab.Item(Read_Row_Cpt, Colonnes(Col_Cpt).Col)
                    End If


                    Sheet.Item(Excel_Row, Col_Cpt).Value = A

                    ' Each data cell gets its own new style, because alignment, number format,
                    ' font and colours are copied from that cell's display style in the grid.
                    Style_Cell = New C1.C1Excel.XLStyle(XLBook)

                    ' Unlike printing, Excel keeps both the vertical and the horizontal alignment;
                    ' General maps to left. An unmatched alignment leaves the style's defaults.
                    If Tab.GetCellStyleDisplay(Read_Row_Cpt, Colonnes(Col_Cpt).Col).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter Then
                        Style_Cell.AlignVert = C1.C1Excel.XLAlignVertEnum.Center
                        Style_Cell.AlignHorz = C1.C1Excel.XLAlignHorzEnum.Center
                    ElseIf Tab.GetCellStyleDisplay(Read_Row_Cpt, Colonnes(Col_Cpt).Col).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterTop Then
                        Style_Cell.AlignVert = C1.C1Excel.XLAlignVertEnum.Top
                        Style_Cell.AlignHorz = C1.C1Excel.XLAlignHorzEnum.Center
                    ElseIf Tab.GetCellStyleDisplay(Read_Row_Cpt, Colonnes(Col_Cpt).Col).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterBottom Then
                        Style_Cell.AlignVert = C1.C1Excel.XLAlignVertEnum.Bottom
                        Style_Cell.AlignHorz = C1.C1Excel.XLAlignHorzEnum.Center

                    ElseIf Tab.GetCellStyleDisplay(Read_Row_Cpt, Colonnes(Col_Cpt).Col).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.GeneralCenter Then
                        Style_Cell.AlignVert = C1.C1Excel.XLAlignVertEnum.Center
                        Style_Cell.AlignHorz = C1.C1Excel.XLAlignHorzEnum.Left
                    ElseIf Tab.GetCellStyleDisplay(Read_Row_Cpt, Colonnes(Col_Cpt).Col).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.GeneralTop Then
                        Style_Cell.AlignVert = C1.C1Excel.XLAlignVertEnum.Top
                        Style_Cell.AlignHorz = C1.C1Excel.XLAlignHorzEnum.Left
                    ElseIf Tab.GetCellStyleDisplay(Read_Row_Cpt, Colonnes(Col_Cpt).Col).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.GeneralBottom Then
                        Style_Cell.AlignVert = C1.C1Excel.XLAlignVertEnum.Bottom
                        Style_Cell.AlignHorz = C1.C1Excel.XLAlignHorzEnum.Left

                    ElseIf Tab.GetCellStyleDisplay(Read_Row_Cpt, Colonnes(Col_Cpt).Col).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter Then
                        Style_Cell.AlignVert = C1.C1Excel.XLAlignVertEnum.Center
                        Style_Cell.AlignHorz = C1.C1Excel.XLAlignHorzEnum.Left
                    ElseIf Tab.GetCellStyleDisplay(Read_Row_Cpt, Colonnes(Col_Cpt).Col).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftTop Then
                        Style_Cell.AlignVert = C1.C1Excel.XLAlignVertEnum.Top
                        Style_Cell.AlignHorz = C1.C1Excel.XLAlignHorzEnum.Left
                    ElseIf Tab.GetCellStyleDisplay(Read_Row_Cpt, Colonnes(Col_Cpt).Col).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftBottom Then
                        Style_Cell.AlignVert = C1.C1Excel.XLAlignVertEnum.Bottom
                        Style_Cell.AlignHorz = C1.C1Excel.XLAlignHorzEnum.Left

                    ElseIf Tab.GetCellStyleDisplay(Read_Row_Cpt, Colonnes(Col_Cpt).Col).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter Then
                        Style_Cell.AlignVert = C1.C1Excel.XLAlignVertEnum.Center
                        Style_Cell.AlignHorz = C1.C1Excel.XLAlignHorzEnum.Right
                    ElseIf Tab.GetCellStyleDisplay(Read_Row_Cpt, Colonnes(Col_Cpt).Col).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightTop Then
                        Style_Cell.AlignVert = C1.C1Excel.XLAlignVertEnum.Top
                        Style_Cell.AlignHorz = C1.C1Excel.XLAlignHorzEnum.Right
                    ElseIf Tab.GetCellStyleDisplay(Read_Row_Cpt, Colonnes(Col_Cpt).Col).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightBottom Then
                        Style_Cell.AlignVert = C1.C1Excel.XLAlignVertEnum.Bottom
                        Style_Cell.AlignHorz = C1.C1Excel.XLAlignHorzEnum.Right
                    End If

                    Style_Cell.BorderBottom = C1.C1Excel.XLLineStyleEnum.Thin
                    Style_Cell.BorderLeft = C1.C1Excel.XLLineStyleEnum.Thin
                    Style_Cell.BorderRight = C1.C1Excel.XLLineStyleEnum.Thin
                    Style_Cell.BorderTop = C1.C1Excel.XLLineStyleEnum.Thin
                    Style_Cell.WordWrap = True
                    ' The grid's .NET format string is converted to an Excel number format for the
                    ' cell's data type, so values written raw keep their on-screen formatting.
                    Style_Cell.Format = C1.C1Excel.XLStyle.FormatDotNetToXL(Tab.GetCellStyleDisplay(Read_Row_Cpt, Colonnes(Col_Cpt).Col).Format.ToString, Tab.GetCellStyleDisplay(Read_Row_Cpt, Colonnes(Col_Cpt).Col).DataType)
                    Style_Cell.Font = Tab.GetCellStyleDisplay(Read_Row_Cpt, Colonnes(Col_Cpt).Col).Font
                    Style_Cell.BackColor = Tab.GetCellStyleDisplay(Read_Row_Cpt, Colonnes(Col_Cpt).Col).BackColor
                    Style_Cell.ForeColor = Tab.GetCellStyleDisplay(Read_Row_Cpt, Colonnes(Col_Cpt).Col).ForeColor

                    Sheet.Item(Excel_Row, Col_Cpt).Style = Style_Cell
                Next Col_Cpt

                Excel_Row += 1
            End If

        Next Read_Row_Cpt
        Tab.EndInit()

        'Ajoute pied de page
        Sheet.PrintSettings.Footer = "Impression du " & Dates.ModDate.Format(Now) & " - Page : &P"

        Try
            ' An existing file is deleted before saving. Any failure in the delete or the save
            ' only shows a message box, and the method carries on.
            If System.IO.File.Exists(Fichier_XLS) Then
                System.IO.File.Delete(Fichier_XLS)
            End If
            XLBook.Save(Fichier_XLS)
        Catch ex As Exception
            MsgBox("Une erreur s'est produite lors de l'enregistrement du fichier !")
        End Try

        XLBook.Dispose()
        XLBook = Nothing
        Police_Titre.Dispose()
        Police_Sous_Titre.Dispose()
        Police_Entete.Dispose()
        Police_Titre = Nothing
        Police_Sous_Titre = Nothing
        Police_Entete = Nothing

        Tab.HighLight = Tab_Highlight
        Cursor.Current = Cursors.Default

        ' The saved file is opened with the default application, through
        ' Fichiers.ModFichier.Executer.
        If Fichier_Open = True Then
            Fichiers.ModFichier.Executer(Fichier_XLS)
        End If
    End Sub

    ''' <summary>
    ''' Builds a PDF by running the same Printer_PrintPage rendering through a
    ''' PreviewPrintController. Each captured page image is then placed on a full page of a C1Pdf
    ''' document, so the PDF pages are pictures rather than text.
    ''' </summary>
    Public Sub PDF(Optional ByVal Fichier_PDF As String = "", Optional ByVal Fichier_Open As Boolean = True)
        If Fichier_PDF = "" Then Fichier_PDF = ModFichier_Selecteur_Enregistrer.Pdf(Fichiers.ModFichier.Format(Me.Titre) & ".pdf")
        If Fichier_PDF = "" Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        Printer = New Printing.PrintDocument
        Init(Printer, Landscape)

        ' The current print controller is kept so it can be put back after the capture.
        Dim pDlg As Printing.PrintController = Printer.PrintController
        ' PreviewPrintController renders each page to an in-memory image instead of sending it to
        ' a printer; GetPreviewPageInfo later returns those images.
        Dim pCtrl As Printing.PreviewPrintController = New Printing.PreviewPrintController
        Printer.PrintController = pCtrl

        If AutoCalc = True Then CalcCols()

        Page_Num = 0
        Page_Count = 0
        Print_Row = Tab.Rows.Fixed

        Tab_Highlight = Tab.HighLight
        Tab.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never

        Printer.Print()

        Printer.PrintController = pDlg
        Dim Document As New C1.C1Pdf.C1PdfDocument
        Document.Clear()
        ' Paper size and orientation are copied from the settings Init applied, so each page image
        ' matches its PDF page shape.
        Document.PaperKind = Printer.DefaultPageSettings.PaperSize.Kind
        Document.Landscape = Printer.DefaultPageSettings.Landscape

        Dim pInfo As System.Drawing.Printing.PreviewPageInfo() = pCtrl.GetPreviewPageInfo()
        For page As Integer = 0 To pInfo.Length - 1
            ' A new PDF document already has one page, so NewPage is only needed from the second
            ' image onward.
            If page > 0 Then
                Document.NewPage()
            End If

            Document.DrawImage(pInfo(page).Image, Document.PageRectangle)
            ' Each page image is disposed as soon as it has been drawn into the PDF.
            pInfo(page).Image.Dispose()
        Next page

        ' Save the document.
        Document.Save(Fichier_PDF)

        Tab.HighLight = Tab_Highlight
        Document.Dispose()
        Document = Nothing

        Printer.Dispose()
        Printer = Nothing

        Cursor.Current = Cursors.Default

        ' As with Excel, the saved file is opened with the default application when Fichier_Open
        ' is True.
        If Fichier_Open = True Then
            Fichiers.ModFichier.Executer(Fichier_PDF)
        End If
    End Sub
#End Region

End Class
