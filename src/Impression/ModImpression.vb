' Draws printed pages in millimetre coordinates: a header with a logo and titles, text wrapped to
' a width, text placed in a fixed box, and text turned into a scaled bitmap. Texte returns the
' height it used so callers can move down the page by adding results, and Entete_Afficher returns
' the Y where body content may start. All text drawing and measuring goes through Texte_Mm, which
' handles Mono's text units on millimetre surfaces. Positions come from the shared margin and
' page-size fields of ModImprimante, so its Init must have run first.
Imports Microsoft.VisualBasic
Imports System.IO
Imports SC = System.Runtime.InteropServices
Imports SD = System.Drawing
Imports SDP = System.Drawing.Printing
Imports SDD = System.Drawing.Drawing2D
Imports SWF = System.Windows.Forms

Namespace Impression
Public Module ModImpression


    Public Enum Alimentation_Sens As Integer
        Centre = 0
        Droite = 1
        Gauche = 2
    End Enum
    ''' <summary>
    ''' eAlign_Y values equal StringAlignment Near, Center and Far, so Texte_Zone assigns them
    ''' straight to LineAlignment.
    ''' </summary>
    Public Enum eAlign_Y As Integer
        Haut = 0
        Centre = 1
        Bas = 2
    End Enum
    ''' <summary>
    ''' eAlign_X values equal StringAlignment Near, Center and Far, so they are assigned straight to
    ''' StringFormat.Alignment.
    ''' </summary>
    Public Enum eAlign_X As Integer
        Gauche = 0
        Centre = 1
        Droite = 2
    End Enum

#Region "Entête"
    ''' <summary>
    ''' Puts the logo at the top-left margin and right-aligns the title and sub-titles in a column
    ''' that starts 80 mm further right. Returns the Y 5 mm below whichever ends lower, the text or
    ''' the logo. SousTitres is a 1-based VB Collection whose items are passed through CStr.
    ''' </summary>
    Public Function Entete_Afficher(ByVal e As SDP.PrintPageEventArgs,
                                    ByVal Titre As String, ByVal SousTitres As Collection) As Single


        Dim EntetePolice As New SD.Font("Arial", 8, FontStyle.Regular)
        Dim EntetePoliceTitre As New SD.Font("Arial", 8, FontStyle.Bold)
        Dim EntetePoliceGroupe As New SD.Font("Arial", 12, FontStyle.Bold)

        Dim Image_En_Tete As SD.Image = Nothing
        Dim Tempo_EnTete_Bas As Single = 0
        Dim Largeur_Reservee As Single = 80

        Dim Y As Single = 0
        Dim X_Txt_Start As Single = 0
        Dim X_Txt_Size As Single = 0


        ' If the logo is missing or fails to load, the header prints with text only.
        Try
            If File.Exists(Fichiers.ModFichier.DataFolderGet() & "\logo.png") Then
                Image_En_Tete = Imagerie.ModImagerie.FichierToImage(Fichiers.ModFichier.DataFolderGet() & "\logo.png")
            End If
        Catch ex As Exception
            'Continuer Quand Meme
        End Try

        If Not IsNothing(Image_En_Tete) Then

            Dim Image_En_Tete_Largeur As Single = 0
            Dim Image_En_Tete_Hauteur As Single = 0

            ' A wide logo is fixed at 50 mm wide and any other logo at 25 mm high, with the other
            ' side kept in proportion: a 400×100 image becomes 50×12.5 mm.
            If Image_En_Tete.Width > Image_En_Tete.Height Then
                Image_En_Tete_Largeur = 50
                Image_En_Tete_Hauteur = ((Image_En_Tete.Height * Image_En_Tete_Largeur) / Image_En_Tete.Width)
            Else
                Image_En_Tete_Hauteur = 25
                Image_En_Tete_Largeur = ((Image_En_Tete.Width * Image_En_Tete_Hauteur) / Image_En_Tete.Height)
            End If

            e.Graphics.DrawImage(Image_En_Tete, New Rectangle(CInt(Imprimante.ModImprimante.Marge_Gauche), CInt(Imprimante.ModImprimante.Marge_Haut), CInt(Image_En_Tete_Largeur), CInt(Image_En_Tete_Hauteur)))

            Image_En_Tete.Dispose()
            Image_En_Tete = Nothing

            ' Bottom edge of the logo, compared against the text bottom below.
            Tempo_EnTete_Bas = Imprimante.ModImprimante.Marge_Haut + Image_En_Tete_Hauteur

        End If

        Y = Imprimante.ModImprimante.Marge_Haut
        X_Txt_Start = Imprimante.ModImprimante.Marge_Gauche + Largeur_Reservee
        ' Width is Page_Largeur minus the reserved 80, so the column ends at the right margin: for
        ' A4 portrait, 210 − 30 = 180 gives a column from 95 mm, 100 mm wide.
        X_Txt_Size = Imprimante.ModImprimante.Page_Largeur - Largeur_Reservee


        ' Texte returns the height of the wrapped block, so adding it puts Y under the title for
        ' the first sub-title.
        Y += Texte(Titre, EntetePoliceGroupe, e, X_Txt_Start, Y, X_Txt_Size, eAlign_X.Droite)


        For index As Integer = 1 To SousTitres.Count
            Y += Texte(CStr(SousTitres(index)), EntetePolice, e, X_Txt_Start, Y, X_Txt_Size, eAlign_X.Droite)
        Next

        ' With no logo, Tempo_EnTete_Bas stays 0, so the text bottom plus the 5 mm gap is used.
        If Y > Tempo_EnTete_Bas Then
            Y += 5
        Else
            Y = Tempo_EnTete_Bas + 5
        End If

        EntetePolice.Dispose()
        EntetePolice = Nothing
        EntetePoliceTitre.Dispose()
        EntetePoliceTitre = Nothing
        EntetePoliceGroupe.Dispose()
        EntetePoliceGroupe = Nothing


        Return Y
    End Function

#End Region

#Region "Texte"


    ''' <summary>
    ''' Same as the next overload, drawn in black.
    ''' </summary>
    Public Function Texte(ByVal Valeur As String, ByVal Police As SD.Font, ByVal e As SDP.PrintPageEventArgs, ByVal X As Single, ByVal Y As Single, Optional ByVal Largeur As Single = 300, Optional ByVal Align_X As eAlign_X = eAlign_X.Gauche) As Single
        Return Texte(Valeur, Police, e, SD.Color.Black, X, Y, Largeur, Align_X)
    End Function

    ''' <summary>
    ''' Measures the wrapped height at Largeur first, so the draw rectangle fits exactly the lines
    ''' the text needs, then returns that height so callers can stack blocks.
    ''' </summary>
    Public Function Texte(ByVal Valeur As String, ByVal Police As SD.Font, ByVal e As SDP.PrintPageEventArgs, ByVal Couleur As SD.Color, ByVal X As Single, ByVal Y As Single, Optional ByVal Largeur As Single = 300, Optional ByVal Align_X As eAlign_X = eAlign_X.Gauche) As Single
        Dim Sf As New SD.StringFormat

        Dim Hauteur As Single = 0

        Sf.Trimming = SD.StringTrimming.Character
        Sf.Alignment = Align_X
        Sf.LineAlignment = SD.StringAlignment.Near


        ' Hauteur_Get builds the same trimming and alignment, so its line count matches what
        ' DrawString lays out here.
        Hauteur = Dimension.ModImpression_Dimension.Hauteur_Get(Valeur, Police, e, [Largeur], Align_X)

        Dim Rect As New SD.RectangleF(X, Y, Largeur, Hauteur)


        Texte_Mm(e.Graphics, Valeur, Police, Rect, Sf, New SD.SolidBrush(Couleur))

        Sf.Dispose()
        Sf = Nothing
        Rect = Nothing

        Return Hauteur
    End Function

    ''' <summary>
    ''' Draws Valeur in Zone with Pinceau, or measures it within Zone.Size when Pinceau is Nothing.
    ''' </summary>
    ' Mono's libgdiplus ignores the page unit for text: on a Millimeter graphics it loses or misplaces
    ' it and measures in 96-dpi pixels, with no 1/3 em padding (so the trailing space is counted
    ' instead). There text is laid out in those pixels and drawn in the surface's own unit.
    Friend Function Texte_Mm(ByVal G As SD.Graphics, ByVal Valeur As String, ByVal Police As SD.Font, ByVal Zone As SD.RectangleF, ByVal Sf As SD.StringFormat, Optional ByVal Pinceau As SD.Brush = Nothing, Optional ByRef Caracteres As Integer = 0, Optional ByRef Lignes As Integer = 0) As SD.SizeF
        ' The Mono runtime exposes this type, which is used to detect it.
        Dim Mono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing
        If Mono AndAlso Sf Is Nothing AndAlso Pinceau Is Nothing Then Sf = New SD.StringFormat(SD.StringFormatFlags.MeasureTrailingSpaces)
        ' Pixels per millimetre at 96 dpi, about 3.78, used only on Mono with a millimetre page;
        ' otherwise 1, so every scaling below does nothing. A 50 mm zone becomes a layout about
        ' 189 px wide.
        Dim Px As Single = If(Mono AndAlso G.PageUnit = SD.GraphicsUnit.Millimeter, 96 / 25.4F, 1)
        ' A width measured here comes back through millimetres a hair short (63 px as 62.99999) and
        ' would wrap its own text: the layout width gets a tenth of a thousandth more.
        Dim Lx As Single = Zone.Width * Px * 1.0001F
        ' Measure branch: MeasureString fills Caracteres and Lignes, and the size is divided by Px
        ' to return it in the caller's unit.
        If Pinceau Is Nothing Then
            Dim Taille As SD.SizeF = G.MeasureString(Valeur, Police, New SD.SizeF(Lx, Zone.Height * Px), Sf, Caracteres, Lignes)
            Return New SD.SizeF(Taille.Width / Px, Taille.Height / Px)
        End If
        ' Off Mono, or on a surface not in millimetres, the text is drawn directly. Zone.Size is
        ' returned as given, not the drawn size.
        If Px = 1 Then
            G.DrawString(Valeur, Police, Pinceau, Zone, Sf)
            Return Zone.Size
        End If
        ' Saving the state lets Restore put back the page unit and transform changed below.
        Dim Etat As SDD.GraphicsState = G.Save()
        G.PageUnit = SD.GraphicsUnit.Pixel
        ' Font height in pixels, compared next with its height in Display units.
        Dim Hauteur As Single = Police.GetHeight(G)
        G.PageUnit = SD.GraphicsUnit.Display
        ' Display is a pixel on a bitmap and 1/100 inch on a printer, whose own unit is the point.
        Dim Imprimante As Boolean = Police.GetHeight(G) <> Hauteur
        ' Surface units per millimetre: 72 / 25.4 ≈ 2.83 points on a printer, or DpiX / 25.4 on a
        ' bitmap, so 3.78 at 96 dpi.
        Dim K As Single = If(Imprimante, 72, G.DpiX) / 25.4F
        G.PageUnit = If(Imprimante, SD.GraphicsUnit.Point, SD.GraphicsUnit.Pixel)
        ' Pixels to millimetres, the caller's transform, then millimetres to the surface's unit.
        G.ScaleTransform(1 / Px, 1 / Px, SDD.MatrixOrder.Prepend)
        G.ScaleTransform(K, K, SDD.MatrixOrder.Append)
        ' The zone is converted to pixels and laid out with Lx, the same width used when
        ' measuring, so lines wrap where the measurement predicted.
        G.DrawString(Valeur, Police, Pinceau, New SD.RectangleF(Zone.X * Px, Zone.Y * Px, Lx, Zone.Height * Px), Sf)
        G.Restore(Etat)
        Return Zone.Size
    End Function

#End Region

#Region "Texte_Zone"


    ''' <summary>
    ''' Forwards the rectangle's fields and draws in black.
    ''' </summary>
    Public Function Texte_Zone(ByVal Valeur As String, ByVal Police As SD.Font, ByVal e As SDP.PrintPageEventArgs, ByVal Zone As SD.RectangleF, Optional ByVal Align_X As eAlign_X = eAlign_X.Gauche, Optional ByVal Align_Y As eAlign_Y = eAlign_Y.Haut) As Single

        Return Texte_Zone(Valeur, Police, e, SD.Color.Black, Zone.X, Zone.Y, Zone.Width, Zone.Height, Align_X, Align_Y)

    End Function
    ''' <summary>
    ''' Draws in black with separate position and size.
    ''' </summary>
    Public Function Texte_Zone(ByVal Valeur As String, ByVal Police As SD.Font, ByVal e As SDP.PrintPageEventArgs, ByVal X As Single, ByVal Y As Single, ByVal Largeur As Single, ByVal Hauteur As Single, Optional ByVal Align_X As eAlign_X = eAlign_X.Gauche, Optional ByVal Align_Y As eAlign_Y = eAlign_Y.Haut) As Single

        Return Texte_Zone(Valeur, Police, e, SD.Color.Black, X, Y, Largeur, Hauteur, Align_X, Align_Y)

    End Function
    ''' <summary>
    ''' Draws in a fixed box with both alignments and no trimming set. It returns the given Hauteur
    ''' whatever the text needs, so callers move down by the box height.
    ''' </summary>
    Public Function Texte_Zone(ByVal Valeur As String, ByVal Police As SD.Font, ByVal e As SDP.PrintPageEventArgs, ByVal Couleur As SD.Color, ByVal X As Single, ByVal Y As Single, ByVal Largeur As Single, ByVal Hauteur As Single, Optional ByVal Align_X As eAlign_X = eAlign_X.Gauche, Optional ByVal Align_Y As eAlign_Y = eAlign_Y.Haut) As Single


        Dim Sf As New SD.StringFormat

        Sf.Alignment = Align_X
        Sf.LineAlignment = Align_Y

        Dim Rect As New SD.RectangleF(X, Y, Largeur, Hauteur)

        Texte_Mm(e.Graphics, Valeur, Police, Rect, Sf, New SD.SolidBrush(Couleur))

        Sf.Dispose()
        Sf = Nothing
        Rect = Nothing


        Return Hauteur
    End Function
#End Region

#Region "Convert"

    ''' <summary>
    ''' Renders text into a bitmap. It first measures in pixels on the control's Graphics and draws
    ''' at that size, then measures in millimetres and resamples into a bitmap of millimetres ×
    ''' Facteur pixels. With 32×4 mm and Facteur 10, the result is 320×40. Returns Nothing when the
    ''' pixel size is zero or less.
    ''' </summary>
    Public Function TexteToImage(ByVal Texte As String, ByVal Police As SD.Font, ByVal Couleur As SD.Color, ByVal Sender As SWF.Control, Optional ByVal Facteur As Double = 1, Optional ByVal Align_X As eAlign_X = eAlign_X.Gauche) As SD.Image

        Dim Image_Texte As Bitmap
        Dim Image_Fond As Bitmap

        Dim Graph As Graphics
        Dim Image As SD.Image = Nothing

        Dim Largeur As Single = 0
        Dim Longueur As Single = 0

        Dim Hauteur_Fond As Single = 0
        Dim Largeur_Fond As Single = 0

        Graph = Nothing

        Graph = Sender.CreateGraphics

        Graph.PageUnit = GraphicsUnit.Pixel
        Graph.SmoothingMode = SDD.SmoothingMode.AntiAlias

        Largeur = Dimension.ModImpression_Dimension.Largeur_Get(Texte, Police, Graph)
        ' Height is measured at the text's own unwrapped width, so only explicit line breaks add
        ' lines.
        Longueur = Dimension.ModImpression_Dimension.Hauteur_Get(Texte, Police, Graph, Largeur)

        Graph.Dispose()
        Graph = Nothing

        If Largeur <= 0 Or Longueur <= 0 Then
            Return Nothing
        End If

        Graph = Sender.CreateGraphics


        ' A second measurement in millimetres fixes the size of the final image.
        Graph.PageUnit = GraphicsUnit.Millimeter
        Graph.SmoothingMode = SDD.SmoothingMode.AntiAlias


        Largeur_Fond = Dimension.ModImpression_Dimension.Largeur_Get(Texte, Police, Graph)
        Hauteur_Fond = Dimension.ModImpression_Dimension.Hauteur_Get(Texte, Police, Graph, Largeur_Fond)

        Graph.Dispose()
        Graph = Nothing


        ' CInt rounds the measured pixel size to whole pixels for the intermediate bitmap.
        Image_Texte = New Bitmap(CInt(Largeur), CInt(Longueur), SD.Imaging.PixelFormat.Format32bppPArgb)

        Graph = Graphics.FromImage(Image_Texte)

        Graph.PageUnit = GraphicsUnit.Pixel

        Graph.CompositingMode = SDD.CompositingMode.SourceOver
        Graph.CompositingQuality = SDD.CompositingQuality.AssumeLinear

        Graph.SmoothingMode = SDD.SmoothingMode.AntiAlias
        Graph.InterpolationMode = SDD.InterpolationMode.HighQualityBicubic
        Graph.PixelOffsetMode = SDD.PixelOffsetMode.HighQuality

        Graph.TextRenderingHint = SD.Text.TextRenderingHint.AntiAliasGridFit

        Dim sf As New SD.StringFormat
        Dim Pinceau As New SD.SolidBrush(Couleur)
        sf.Alignment = Align_X

        ' Drawn at the origin into a rectangle of the measured pixel size.
        Graph.DrawString(Texte, Police, Pinceau, New RectangleF(0, 0, Largeur, Longueur), sf)

        sf.Dispose()
        sf = Nothing
        Pinceau.Dispose()
        Pinceau = Nothing

        Graph.Dispose()
        Graph = Nothing


        Largeur = CSng(Largeur_Fond * Facteur)
        Longueur = CSng(Hauteur_Fond * Facteur)

        ' The millimetre size times Facteur is used directly as the pixel size of the result.
        Image_Fond = New Bitmap(CInt(Largeur), CInt(Longueur), SD.Imaging.PixelFormat.Format32bppArgb)

        Graph = Graphics.FromImage(Image_Fond)

        Graph.PageUnit = GraphicsUnit.Pixel

        Graph.CompositingMode = SDD.CompositingMode.SourceOver
        Graph.CompositingQuality = SDD.CompositingQuality.HighQuality

        Graph.SmoothingMode = SDD.SmoothingMode.HighQuality
        Graph.InterpolationMode = SDD.InterpolationMode.HighQualityBicubic
        Graph.PixelOffsetMode = SDD.PixelOffsetMode.HighQuality


        ' Stretches the pixel rendering into the final size with bicubic interpolation.
        Graph.DrawImage(Image_Texte, 0, 0, Largeur, Longueur)

        Graph.Dispose()

        Image_Texte.Dispose()
        Image_Texte = Nothing

        ' A clone is returned so that the working bitmap can be disposed here.
        Image = DirectCast(Image_Fond.Clone, SD.Image)

        Image_Fond.Dispose()
        Image_Fond = Nothing

        Return Image

    End Function


#End Region

End Module
End Namespace
