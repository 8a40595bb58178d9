' Draws an on-screen preview of the front of a cheque from a cheque size and a set of field zones,
' all held in cheque units (millimetres when loaded through Dimension_Init). Every property setter
' stores its value and calls Actualiser, which invalidates the control so the Paint handler
' redraws everything. Each paint fits the cheque into the control with its proportions kept,
' storing the pixel rectangle in CHEQUE_Zone and the scale in CHEQUE_Zone_Facteur. Each zone is
' then mapped through Rectangle_Adapteur and checked with Rectangle_Inside before it is outlined.
' Text values become images through TexteToImage at that scale, the amount is also written in
' words over one or two lines, and the signature image and crossing lines are drawn last.
Imports MimeNex.Fichiers
Imports MimeNex.Variables
Imports MimeNex.Imagerie
Imports MimeNex.Imagerie.Dimension
Imports MimeNex.Impression
Imports MimeNex.Lettres

Public Class usrCHEQUE_Recto

    ''' <summary>
    ''' Actualiser only requests a repaint, and the Paint handler draws nothing while CHEQUE_Size
    ''' still has a zero width or height.
    ''' </summary>
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        Actualiser()

    End Sub

    ''' <summary>
    ''' Cheque size in the same units as every zone rectangle; it is the reference that the Paint
    ''' handler scales to the control.
    ''' </summary>
    Private _CHEQUE_Size As Size

    Public Property CHEQUE_Size As Size
        Set(value As Size)
            _CHEQUE_Size = value

            Actualiser()
        End Set
        Get
            Return _CHEQUE_Size
        End Get
    End Property

    ''' <summary>
    ''' Zone rectangles are measured from the cheque's top-left corner in CHEQUE_Size units; a zone
    ''' with zero width or height is skipped entirely when painting.
    ''' </summary>
    Private _ZONE_MONTANT_Lettre_01 As Rectangle

    Public Property ZONE_MONTANT_Lettre_01 As Rectangle
        Set(value As Rectangle)
            _ZONE_MONTANT_Lettre_01 = value

            Actualiser()
        End Set
        Get
            Return _ZONE_MONTANT_Lettre_01
        End Get
    End Property

    ''' <summary>
    ''' The second line for the amount in words is used only when the first line's zone is also
    ''' drawn inside the cheque.
    ''' </summary>
    Private _ZONE_MONTANT_Lettre_02 As Rectangle

    Public Property ZONE_MONTANT_Lettre_02 As Rectangle
        Set(value As Rectangle)
            _ZONE_MONTANT_Lettre_02 = value

            Actualiser()
        End Set
        Get
            Return _ZONE_MONTANT_Lettre_02
        End Get
    End Property

    Private _ZONE_Ordre As Rectangle

    Public Property ZONE_Ordre As Rectangle
        Set(value As Rectangle)
            _ZONE_Ordre = value

            Actualiser()
        End Set
        Get
            Return _ZONE_Ordre
        End Get
    End Property

    Private _ZONE_MONTANT_Chiffre As Rectangle

    Public Property ZONE_MONTANT_Chiffre As Rectangle
        Set(value As Rectangle)
            _ZONE_MONTANT_Chiffre = value

            Actualiser()
        End Set
        Get
            Return _ZONE_MONTANT_Chiffre
        End Get
    End Property

    Private _ZONE_Ville As Rectangle

    Public Property ZONE_Ville As Rectangle
        Set(value As Rectangle)
            _ZONE_Ville = value

            Actualiser()
        End Set
        Get
            Return _ZONE_Ville
        End Get
    End Property

    Private _ZONE_Date As Rectangle

    Public Property ZONE_Date As Rectangle
        Set(value As Rectangle)
            _ZONE_Date = value

            Actualiser()
        End Set
        Get
            Return _ZONE_Date
        End Get
    End Property

    Private _ZONE_Signature As Rectangle

    Public Property ZONE_Signature As Rectangle
        Set(value As Rectangle)
            _ZONE_Signature = value

            Actualiser()
        End Set
        Get
            Return _ZONE_Signature
        End Get
    End Property

    Private _DEVISE_Decimale As String = ""

    Private _DEVISE_Entier As String = ""

    ''' <summary>
    ''' Placed before and after the payee and both forms of the amount, so the printed text is
    ''' framed by it on each side.
    ''' </summary>
    Private _CHEQUE_SECURITE_Caractere As String = ""

    Public Property CHEQUE_SECURITE_Caractere As String
        Set(value As String)
            _CHEQUE_SECURITE_Caractere = value

            Actualiser()
        End Set
        Get
            Return _CHEQUE_SECURITE_Caractere
        End Get
    End Property

    Private _CHEQUE_Ordre As String = ""

    Private _CHEQUE_Date As String = ""

    Private _CHEQUE_Ville As String = ""

    ''' <summary>
    ''' Nothing for a Decimal is 0, so no amount, in figures or in words, is drawn until a value
    ''' above zero is set.
    ''' </summary>
    Private _CHEQUE_Montant As Decimal = Nothing

    Private _RECTO_Police As Font = Nothing

    ''' <summary>
    ''' Nothing for a Color gives the empty colour until a real one is set.
    ''' </summary>
    Private _RECTO_Couleur As Color = Nothing

    Private _RECTO_SIGNATURE_Is As Boolean = False

    Private _RECTO_SIGNATURE_Image As Image = Nothing

    ''' <summary>
    ''' Pixel rectangle of the cheque inside the control, rebuilt on every paint; Rectangle_Adapteur
    ''' and Rectangle_Inside read it, so they give valid results only after the Paint handler's
    ''' layout step.
    ''' </summary>
    Private CHEQUE_Zone As Rectangle = Nothing

    ''' <summary>
    ''' Pixels per cheque unit for the current paint, shared by zone mapping, text rendering and the
    ''' crossing-line pen width.
    ''' </summary>
    Private CHEQUE_Zone_Facteur As Double = 1

    Public Property CHEQUE_Ordre As String
        Set(value As String)
            _CHEQUE_Ordre = value

            Actualiser()
        End Set
        Get
            Return _CHEQUE_Ordre
        End Get
    End Property

    Public Property CHEQUE_Date As String
        Set(value As String)
            _CHEQUE_Date = value

            Actualiser()
        End Set
        Get
            Return _CHEQUE_Date
        End Get
    End Property

    Public Property CHEQUE_Ville As String
        Set(value As String)
            _CHEQUE_Ville = value

            Actualiser()
        End Set
        Get
            Return _CHEQUE_Ville
        End Get
    End Property

    Public Property CHEQUE_Montant As Decimal
        Set(value As Decimal)
            _CHEQUE_Montant = value

            Actualiser()
        End Set
        Get
            Return _CHEQUE_Montant
        End Get
    End Property

    ''' <summary>
    ''' Must be set before an amount above zero is painted, because the Paint handler reads its
    ''' family, size and style to build the larger amount font.
    ''' </summary>
    Public Property RECTO_Police As Font
        Set(value As Font)
            _RECTO_Police = value

            Actualiser()
        End Set
        Get
            Return _RECTO_Police
        End Get
    End Property

    Public Property RECTO_Couleur As Color
        Set(value As Color)
            _RECTO_Couleur = value

            Actualiser()
        End Set
        Get
            Return _RECTO_Couleur
        End Get
    End Property

    ''' <summary>
    ''' Turning the flag on loads the signature file from the data folder if it exists; turning it
    ''' off, or a missing file, clears the image so nothing stale is drawn.
    ''' </summary>
    Public Property RECTO_SIGNATURE_Is As Boolean
        Set(value As Boolean)
            _RECTO_SIGNATURE_Is = value

            If value Then
                If System.IO.File.Exists(ModFichier.DataFolderGet() & SIGNATURE_Path) Then
                    ' Assigning through the property also calls Actualiser, so this setter
                    ' requests a repaint twice; Windows Forms merges pending invalidations into
                    ' one paint.
                    RECTO_SIGNATURE_Image = FichierToImage(ModFichier.DataFolderGet() & SIGNATURE_Path)
                Else
                    RECTO_SIGNATURE_Image = Nothing
                End If
            Else
                RECTO_SIGNATURE_Image = Nothing
            End If

            Actualiser()
        End Set
        Get
            Return _RECTO_SIGNATURE_Is
        End Get
    End Property

    Public Property RECTO_SIGNATURE_Image As Image
        Set(value As Image)
            _RECTO_SIGNATURE_Image = value

            Actualiser()
        End Set
        Get
            Return _RECTO_SIGNATURE_Image
        End Get
    End Property

    ''' <summary>
    ''' Currency word for the whole part, passed to ModLettre.FromNombre together with
    ''' DEVISE_Decimale when the amount is written out.
    ''' </summary>
    Public Property DEVISE_Entier As String
        Set(value As String)
            _DEVISE_Entier = value

            Actualiser()
        End Set
        Get
            Return _DEVISE_Entier
        End Get
    End Property

    Public Property DEVISE_Decimale As String
        Set(value As String)
            _DEVISE_Decimale = value

            Actualiser()
        End Set
        Get
            Return _DEVISE_Decimale
        End Get
    End Property

    Private _CHEQUE_BARRE_Police As Font = Nothing

    Public Property CHEQUE_BARRE_Police As Font
        Set(value As Font)
            _CHEQUE_BARRE_Police = value

            Actualiser()
        End Set
        Get
            Return _CHEQUE_BARRE_Police
        End Get
    End Property

    Private _CHEQUE_BARRE_Couleur As Color = Nothing

    Public Property CHEQUE_BARRE_Couleur As Color
        Set(value As Color)
            _CHEQUE_BARRE_Couleur = value

            Actualiser()
        End Set
        Get
            Return _CHEQUE_BARRE_Couleur
        End Get
    End Property

    ''' <summary>
    ''' Starts as Nothing, which VB string comparison treats as equal to "", so no text is drawn
    ''' until a value is set.
    ''' </summary>
    Private _CHEQUE_BARRE_Texte As String

    Public Property CHEQUE_BARRE_Texte As String
        Set(value As String)
            _CHEQUE_BARRE_Texte = value
            Actualiser()
        End Set
        Get
            Return _CHEQUE_BARRE_Texte
        End Get
    End Property

    ''' <summary>
    ''' When true, the Paint handler draws three parallel diagonal lines across the cheque and
    ''' centres CHEQUE_BARRE_Texte on it.
    ''' </summary>
    Private _CHEQUE_BARRE_Is As Boolean

    Public Property CHEQUE_BARRE_Is As Boolean
        Set(value As Boolean)
            _CHEQUE_BARRE_Is = value

            Actualiser()
        End Set
        Get
            Return _CHEQUE_BARRE_Is
        End Get
    End Property

    ''' <summary>
    ''' Sizes the cheque and every zone from the bank's template, stored in cm and kept here in mm
    ''' as the printer converts them, and takes the bank's currency names for the words.
    ''' </summary>
    Public Sub Dimension_Init(ByVal Data As BANQUE.ModBANQUE.sData)
        ' Converts one template measurement to millimetres with the shared conversion module.
        Dim Mm = Function(Cm As Decimal) Conversion.Cm.ModConversion_Cm.ToMm(Cm)
        ' Builds a zone from a template position and size, converting all four values the same way
        ' so zones stay aligned with CHEQUE_Size.
        Dim Zone = Function(X As Decimal, Y As Decimal, Largeur As Decimal, Hauteur As Decimal) New Rectangle(Mm(X), Mm(Y), Mm(Largeur), Mm(Hauteur))

        ' Each assignment below goes through a property setter and requests a repaint; they are
        ' merged into a single paint.
        CHEQUE_Size = New Size(Mm(Data.BANQUE_CHEQUE_Largeur), Mm(Data.BANQUE_CHEQUE_Hauteur))
        ZONE_MONTANT_Lettre_01 = Zone(Data.BANQUE_MONTANT_LETTRE_01_X, Data.BANQUE_MONTANT_LETTRE_01_Y, Data.BANQUE_MONTANT_LETTRE_01_Largeur, Data.BANQUE_MONTANT_LETTRE_01_Hauteur)
        ZONE_MONTANT_Lettre_02 = Zone(Data.BANQUE_MONTANT_LETTRE_02_X, Data.BANQUE_MONTANT_LETTRE_02_Y, Data.BANQUE_MONTANT_LETTRE_02_Largeur, Data.BANQUE_MONTANT_LETTRE_02_Hauteur)
        ZONE_Ordre = Zone(Data.BANQUE_ORDRE_X, Data.BANQUE_ORDRE_Y, Data.BANQUE_ORDRE_Largeur, Data.BANQUE_ORDRE_Hauteur)
        ZONE_MONTANT_Chiffre = Zone(Data.BANQUE_MONTANT_CHIFFRE_X, Data.BANQUE_MONTANT_CHIFFRE_Y, Data.BANQUE_MONTANT_CHIFFRE_Largeur, Data.BANQUE_MONTANT_CHIFFRE_Hauteur)
        ZONE_Ville = Zone(Data.BANQUE_VILLE_X, Data.BANQUE_VILLE_Y, Data.BANQUE_VILLE_Largeur, Data.BANQUE_VILLE_Hauteur)
        ZONE_Date = Zone(Data.BANQUE_DATE_X, Data.BANQUE_DATE_Y, Data.BANQUE_DATE_Largeur, Data.BANQUE_DATE_Hauteur)
        ZONE_Signature = Zone(Data.BANQUE_SIGNATURE_X, Data.BANQUE_SIGNATURE_Y, Data.BANQUE_SIGNATURE_Largeur, Data.BANQUE_SIGNATURE_Hauteur)
        DEVISE_Entier = Data.BANQUE_DEVISE_Entier
        DEVISE_Decimale = Data.BANQUE_DEVISE_Decimale
    End Sub

    ''' <summary>
    ''' Invalidate only marks the control for redrawing, so many property changes in a row cost one
    ''' paint.
    ''' </summary>
    Public Sub Actualiser()
        Invalidate()
    End Sub

    ''' <summary>
    ''' Lays out the cheque first, since every later step reads CHEQUE_Zone and CHEQUE_Zone_Facteur,
    ''' then draws the background, the zones with their texts, the signature and the crossing, in
    ''' that order.
    ''' </summary>
    Private Sub usrCHEQUE_Recto_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' A zero dimension would make the scale divisions below meaningless, so nothing is drawn.
        If CHEQUE_Size.Width = 0 Then Exit Sub
        If CHEQUE_Size.Height = 0 Then Exit Sub

        CHEQUE_Zone = Nothing

        ' For a wide cheque the width is fitted first: with a 400 x 200 control, no padding and a
        ' 175 x 80 cheque, width 399, height 80*399/175 = 182.4 stored as 182, factor 399/175 =
        ' 2.28.
        If CHEQUE_Size.Width > CHEQUE_Size.Height Then
            CHEQUE_Zone.Width = Width - Padding.Left - Padding.Right - 1
            CHEQUE_Zone.Height = CHEQUE_Size.Height * CHEQUE_Zone.Width / CHEQUE_Size.Width
            CHEQUE_Zone_Facteur = CHEQUE_Zone.Width / CHEQUE_Size.Width

            ' If the fitted height does not fit, the height becomes the limit instead: with a
            ' 150-pixel-high control, height 149, width 175*149/80 = 325.9 stored as 326, factor
            ' 1.8625.
            If CHEQUE_Zone.Height > (Height - Padding.Top - Padding.Bottom - 1) Then
                CHEQUE_Zone.Height = Height - Padding.Top - Padding.Bottom - 1
                CHEQUE_Zone.Width = CHEQUE_Size.Width * CHEQUE_Zone.Height / CHEQUE_Size.Height
                CHEQUE_Zone_Facteur = CHEQUE_Zone.Height / CHEQUE_Size.Height
            End If
        Else
            ' A tall or square cheque fits its height first and falls back to the width, mirroring
            ' the branch above.
            CHEQUE_Zone.Height = Height - Padding.Top - Padding.Bottom - 1
            CHEQUE_Zone.Width = CHEQUE_Size.Width * CHEQUE_Zone.Height / CHEQUE_Size.Height
            CHEQUE_Zone_Facteur = CHEQUE_Zone.Height / CHEQUE_Size.Height

            If CHEQUE_Zone.Width > (Width - Padding.Left - Padding.Right - 1) Then
                CHEQUE_Zone.Width = Width - Padding.Left - Padding.Right - 1
                CHEQUE_Zone.Height = CHEQUE_Size.Height * CHEQUE_Zone.Width / CHEQUE_Size.Width
                CHEQUE_Zone_Facteur = CHEQUE_Zone.Width / CHEQUE_Size.Width
            End If
        End If

        CHEQUE_Zone.X = (Width - CHEQUE_Zone.Width) / 2
        CHEQUE_Zone.Y = (Height - CHEQUE_Zone.Height) / 2

        ' The cheque is drawn one pixel in from the top-left, leaving room for the outline drawn
        ' one pixel outside CHEQUE_Zone.
        CHEQUE_Zone.X = 1
        CHEQUE_Zone.Y = 1

        ' Vertical gradient, white to light grey, across the cheque background.
        Dim BrushFond As New System.Drawing.Drawing2D.LinearGradientBrush(CHEQUE_Zone, Color.White, Color.Gainsboro, 90.0, True)
        Dim BordureColor As New Pen(Color.Gray)
        BordureColor.DashStyle = Drawing2D.DashStyle.Dot
        BordureColor.DashCap = Drawing2D.DashCap.Round
        BordureColor.DashOffset = 150
        ' One-pixel dots separated by three-pixel gaps for the zone outlines.
        BordureColor.DashPattern = {1, 3, 1, 3}
        Dim LigneColor As New Pen(Brushes.DimGray)
        Dim ZoneColor As New Pen(Color.Silver)
        ZoneColor.Width = 3

        e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias

        Dim Rectangle As Rectangle
        Dim Image As Image = Nothing
        Dim Texte As String = ""

        ' Background and outline use the cheque rectangle grown by one pixel on every side, so the
        ' border sits just outside the area that zones are tested against.
        Rectangle = CHEQUE_Zone
        Rectangle.Y -= 1
        Rectangle.Height += 2
        Rectangle.X -= 1
        Rectangle.Width += 2
        e.Graphics.FillRectangle(BrushFond, Rectangle)
        e.Graphics.DrawRectangle(Pens.DimGray, Rectangle)

        ' Remember which amount-in-words lines were drawn inside the cheque; the amount section
        ' below uses them to choose one or two lines.
        Dim Montant_Lettre_01_Is As Boolean = False
        Dim Montant_Lettre_02_Is As Boolean = False

        If ZONE_MONTANT_Lettre_01.Width > 0 And ZONE_MONTANT_Lettre_01.Height > 0 Then
            ' Converts the zone from cheque units to pixels; with factor 2.28 and cheque left 1,
            ' an X of 20 becomes 20*2.28+1 = 46.6, rounded to 47.
            Rectangle = Rectangle_Adapteur(New Rectangle(ZONE_MONTANT_Lettre_01.X, ZONE_MONTANT_Lettre_01.Y, ZONE_MONTANT_Lettre_01.Width, ZONE_MONTANT_Lettre_01.Height))
            ' Zones reaching past the cheque are not outlined, and for the amount lines they also
            ' leave the flag false, so no words are written there.
            If Rectangle_Inside(Rectangle) Then
                Montant_Lettre_01_Is = True

                e.Graphics.DrawRectangle(BordureColor, Rectangle)
                e.Graphics.DrawLine(LigneColor, Rectangle.Left, Rectangle.Bottom, Rectangle.Right, Rectangle.Bottom)
                ' Short upright ticks at each end of the baseline, 20% of the zone height tall,
                ' framing the writing line.
                e.Graphics.DrawLine(LigneColor, Rectangle.Left, Rectangle.Bottom - CInt(Rectangle.Height * 0.2), Rectangle.Left, Rectangle.Bottom)
                e.Graphics.DrawLine(LigneColor, Rectangle.Right, Rectangle.Bottom - CInt(Rectangle.Height * 0.2), Rectangle.Right, Rectangle.Bottom)
            End If
        End If

        If ZONE_MONTANT_Lettre_02.Width > 0 And ZONE_MONTANT_Lettre_02.Height > 0 Then
            Rectangle = Rectangle_Adapteur(New Rectangle(ZONE_MONTANT_Lettre_02.X, ZONE_MONTANT_Lettre_02.Y, ZONE_MONTANT_Lettre_02.Width, ZONE_MONTANT_Lettre_02.Height))
            If Rectangle_Inside(Rectangle) Then
                Montant_Lettre_02_Is = True

                e.Graphics.DrawRectangle(BordureColor, Rectangle)
                e.Graphics.DrawLine(LigneColor, Rectangle.Left, Rectangle.Bottom, Rectangle.Right, Rectangle.Bottom)
                e.Graphics.DrawLine(LigneColor, Rectangle.Left, Rectangle.Bottom - CInt(Rectangle.Height * 0.2), Rectangle.Left, Rectangle.Bottom)
                e.Graphics.DrawLine(LigneColor, Rectangle.Right, Rectangle.Bottom - CInt(Rectangle.Height * 0.2), Rectangle.Right, Rectangle.Bottom)
            End If
        End If


        If ZONE_Ordre.Width > 0 And ZONE_Ordre.Height > 0 Then
            Rectangle = Rectangle_Adapteur(New Rectangle(ZONE_Ordre.X, ZONE_Ordre.Y, ZONE_Ordre.Width, ZONE_Ordre.Height))
            If Rectangle_Inside(Rectangle) Then
                e.Graphics.DrawRectangle(BordureColor, Rectangle)
                e.Graphics.DrawLine(LigneColor, Rectangle.Left, Rectangle.Bottom, Rectangle.Right, Rectangle.Bottom)
                e.Graphics.DrawLine(LigneColor, Rectangle.Left, Rectangle.Bottom - CInt(Rectangle.Height * 0.2), Rectangle.Left, Rectangle.Bottom)
                e.Graphics.DrawLine(LigneColor, Rectangle.Right, Rectangle.Bottom - CInt(Rectangle.Height * 0.2), Rectangle.Right, Rectangle.Bottom)
            End If

            ' The payee text is drawn whenever it is non-empty, even when the zone was not
            ' outlined because it reaches past the cheque.
            If Not CHEQUE_Ordre = "" Then
                Texte = CHEQUE_SECURITE_Caractere & CHEQUE_Ordre & CHEQUE_SECURITE_Caractere
                Image = TexteToImage(Texte, RECTO_Police, RECTO_Couleur, Me, CHEQUE_Zone_Facteur, ModImpression.eAlign_X.Gauche)
                ' Bottom-aligned: the image's lower edge sits on the zone's baseline; the image is
                ' disposed after each draw because a new one is made per paint.
                e.Graphics.DrawImage(Image, Rectangle.Left, Rectangle.Top + (Rectangle.Height - Image.Height))
                Image.Dispose()
            End If
        End If

        If ZONE_Date.Width > 0 And ZONE_Date.Height > 0 Then
            Rectangle = Rectangle_Adapteur(New Rectangle(ZONE_Date.X, ZONE_Date.Y, ZONE_Date.Width, ZONE_Date.Height))
            If Rectangle_Inside(Rectangle) Then
                e.Graphics.DrawRectangle(BordureColor, Rectangle)
                e.Graphics.DrawLine(LigneColor, Rectangle.Left, Rectangle.Bottom, Rectangle.Right, Rectangle.Bottom)
                e.Graphics.DrawLine(LigneColor, Rectangle.Left, Rectangle.Bottom - CInt(Rectangle.Height * 0.2), Rectangle.Left, Rectangle.Bottom)
                e.Graphics.DrawLine(LigneColor, Rectangle.Right, Rectangle.Bottom - CInt(Rectangle.Height * 0.2), Rectangle.Right, Rectangle.Bottom)
            End If

            ' Date and city follow the same pattern as the payee, but without the security
            ' characters.
            If Not CHEQUE_Date = "" Then
                Texte = CHEQUE_Date
                Image = TexteToImage(Texte, RECTO_Police, RECTO_Couleur, Me, CHEQUE_Zone_Facteur, ModImpression.eAlign_X.Gauche)
                e.Graphics.DrawImage(Image, Rectangle.Left, Rectangle.Top + (Rectangle.Height - Image.Height))
                Image.Dispose()
            End If
        End If

        If ZONE_Ville.Width > 0 And ZONE_Ville.Height > 0 Then
            Rectangle = Rectangle_Adapteur(New Rectangle(ZONE_Ville.X, ZONE_Ville.Y, ZONE_Ville.Width, ZONE_Ville.Height))
            If Rectangle_Inside(Rectangle) Then
                e.Graphics.DrawRectangle(BordureColor, Rectangle)
                e.Graphics.DrawLine(LigneColor, Rectangle.Left, Rectangle.Bottom, Rectangle.Right, Rectangle.Bottom)
                e.Graphics.DrawLine(LigneColor, Rectangle.Left, Rectangle.Bottom - CInt(Rectangle.Height * 0.2), Rectangle.Left, Rectangle.Bottom)
                e.Graphics.DrawLine(LigneColor, Rectangle.Right, Rectangle.Bottom - CInt(Rectangle.Height * 0.2), Rectangle.Right, Rectangle.Bottom)
            End If

            If Not CHEQUE_Ville = "" Then
                Texte = CHEQUE_Ville
                Image = TexteToImage(Texte, RECTO_Police, RECTO_Couleur, Me, CHEQUE_Zone_Facteur, ModImpression.eAlign_X.Gauche)
                e.Graphics.DrawImage(Image, Rectangle.Left, Rectangle.Top + (Rectangle.Height - Image.Height))
                Image.Dispose()
            End If
        End If

        If ZONE_MONTANT_Chiffre.Width > 0 And ZONE_MONTANT_Chiffre.Height > 0 Then
            Rectangle = Rectangle_Adapteur(New Rectangle(ZONE_MONTANT_Chiffre.X, ZONE_MONTANT_Chiffre.Y, ZONE_MONTANT_Chiffre.Width, ZONE_MONTANT_Chiffre.Height))
            If Rectangle_Inside(Rectangle) Then
                ' A thicker silver frame marks the box for the amount in figures, unlike the
                ' dotted writing zones.
                e.Graphics.DrawRectangle(ZoneColor, Rectangle)
            End If

            If CHEQUE_Montant > 0 Then
                Texte = CHEQUE_SECURITE_Caractere & Nombre.ModNombre.Format(CHEQUE_Montant) & CHEQUE_SECURITE_Caractere
                ' The figure amount uses a font two points larger than RECTO_Police; the font is
                ' disposed once the image has been made from it.
                Using Police As New Font(RECTO_Police.FontFamily, RECTO_Police.Size + 2, RECTO_Police.Style)
                    Image = TexteToImage(Texte, Police, RECTO_Couleur, Me, CHEQUE_Zone_Facteur, ModImpression.eAlign_X.Gauche)
                End Using
                ' Right-aligned in the box and centred vertically, so the figures end at the box's
                ' right edge whatever their length.
                e.Graphics.DrawImage(Image, Rectangle.Right - Image.Width, CInt(Rectangle.Top + ((Rectangle.Height - Image.Height) / 2)))
                Image.Dispose()

                ' The amount in words is written only when its first line is drawn inside the
                ' cheque; the second line is used only if it is also inside.
                If Montant_Lettre_01_Is Then
                    If Montant_Lettre_02_Is Then
                        Dim i As Integer = 0
                        Dim Mots() As String = {}
                        Dim O As Single = 0
                        Dim D As Single = 0

                        ' The words are split on spaces so they can flow from the first line onto
                        ' the second.
                        Texte = CHEQUE_SECURITE_Caractere & ModLettre.FromNombre(CHEQUE_Montant, DEVISE_Entier, DEVISE_Decimale) & CHEQUE_SECURITE_Caractere
                        Mots = Texte.Split(" "c)

                        ' O is the pen position on the line and D its right limit, both in pixels.
                        Rectangle = Rectangle_Adapteur(New Rectangle(ZONE_MONTANT_Lettre_01.X, ZONE_MONTANT_Lettre_01.Y, ZONE_MONTANT_Lettre_01.Width, ZONE_MONTANT_Lettre_01.Height))
                        O = Rectangle.X
                        D = Rectangle.Right

                        While i < Mots.Length
                            ' Each word carries a trailing space, so adding its image width to O
                            ' also leaves the gap before the next word.
                            Texte = Mots(i) & " "
                            Rectangle = New Rectangle(CInt(O), Rectangle.Y, Rectangle.Width, Rectangle.Height)
                            Image = TexteToImage(Texte, RECTO_Police, RECTO_Couleur, Me, CHEQUE_Zone_Facteur, ModImpression.eAlign_X.Gauche)
                            ' A word that would reach the right edge stops the first line without
                            ' advancing i, so that same word begins the second line.
                            If O + Image.Width >= D Then Exit While
                            e.Graphics.DrawImage(Image, Rectangle.Left, Rectangle.Top + (Rectangle.Height - Image.Height))
                            i += 1
                            O += Image.Width
                            Image.Dispose()
                        End While

                        Rectangle = Rectangle_Adapteur(New Rectangle(ZONE_MONTANT_Lettre_02.X, ZONE_MONTANT_Lettre_02.Y, ZONE_MONTANT_Lettre_02.Width, ZONE_MONTANT_Lettre_02.Height))
                        O = Rectangle.X
                        ' The second line takes every remaining word with no width limit, so a
                        ' long text can run past the zone's right edge.
                        While i < Mots.Length
                            Texte = Mots(i) & " "
                            Rectangle = New Rectangle(CInt(O), Rectangle.Y, Rectangle.Width, Rectangle.Height)
                            Image = TexteToImage(Texte, RECTO_Police, RECTO_Couleur, Me, CHEQUE_Zone_Facteur, ModImpression.eAlign_X.Gauche)
                            e.Graphics.DrawImage(Image, Rectangle.Left, Rectangle.Top + (Rectangle.Height - Image.Height))
                            i += 1
                            O += Image.Width
                            Image.Dispose()
                        End While
                    Else
                        ' With only one line available, the whole text is drawn as a single image
                        ' from the zone's left edge.
                        Rectangle = Rectangle_Adapteur(New Rectangle(ZONE_MONTANT_Lettre_01.X, ZONE_MONTANT_Lettre_01.Y, ZONE_MONTANT_Lettre_01.Width, ZONE_MONTANT_Lettre_01.Height))
                        Texte = CHEQUE_SECURITE_Caractere & ModLettre.FromNombre(CHEQUE_Montant, DEVISE_Entier, DEVISE_Decimale) & CHEQUE_SECURITE_Caractere
                        Image = TexteToImage(Texte, RECTO_Police, RECTO_Couleur, Me, CHEQUE_Zone_Facteur, ModImpression.eAlign_X.Gauche)
                        e.Graphics.DrawImage(Image, Rectangle.Left, Rectangle.Top + (Rectangle.Height - Image.Height))
                        Image.Dispose()
                    End If
                End If
            End If
        End If

        ' The signature is drawn only when enabled, an image is loaded and its zone lies inside
        ' the cheque.
        If ZONE_Signature.Width > 0 And ZONE_Signature.Height > 0 Then
            If RECTO_SIGNATURE_Is Then
                If Not IsNothing(RECTO_SIGNATURE_Image) Then
                    Rectangle = Rectangle_Adapteur(New Rectangle(ZONE_Signature.X, ZONE_Signature.Y, ZONE_Signature.Width, ZONE_Signature.Height))
                    If Rectangle_Inside(Rectangle) Then
                        ' The image is resized to the zone's pixel rectangle for this paint and
                        ' the copy is disposed straight after drawing; the dotted outline is drawn
                        ' over it.
                        Using Signature As Image = Redimensionner(RECTO_SIGNATURE_Image, Rectangle)
                            e.Graphics.DrawImage(Signature, Rectangle)
                        End Using
                        e.Graphics.DrawRectangle(BordureColor, Rectangle)
                    End If
                End If
            End If
        End If

        'BARRE
        If CHEQUE_BARRE_Is Then
            Rectangle = CHEQUE_Zone
            ' Spacing between the three crossing lines is 80% of a third of the cheque width; with
            ' width 399 that is 106.4 pixels.
            Dim LargeurUnite As Single = Rectangle.Width / 3 * 0.8
            ' The pen width follows the scale, so the lines thicken as the preview grows: factor
            ' 2.28 gives 2.28 pixels.
            Dim Largeur As Single = 1 * CHEQUE_Zone_Facteur
            Dim Pivot_Debut, Pivot_Fin As Point
            Pivot_Debut = Nothing
            Pivot_Fin = Nothing

            ' Each line runs from near the bottom up to near the top, both ends pulled in by 10%
            ' of the cheque width and height.
            Pivot_Debut.X = Rectangle.X
            Pivot_Debut.Y = Rectangle.Bottom

            Pivot_Fin.X = CInt(LargeurUnite)
            Pivot_Fin.Y = Rectangle.Top

            ' With the cheque at (1,1), 399 x 182: start (1,183) becomes (41,165); the end, which
            ' began at X 106 and Y 1, becomes (146,19).
            Pivot_Debut.X = CInt(Pivot_Debut.X + Rectangle.Width * 0.1)
            Pivot_Debut.Y = CInt(Pivot_Debut.Y - Rectangle.Height * 0.1)

            Pivot_Fin.X = CInt(Pivot_Fin.X + Rectangle.Width * 0.1)
            Pivot_Fin.Y = CInt(Pivot_Fin.Y + Rectangle.Height * 0.1)

            Dim BarreColor As New Pen(CHEQUE_BARRE_Couleur, Largeur)
            e.Graphics.DrawLine(BarreColor, Pivot_Debut, Pivot_Fin)

            ' Both ends shift right by the spacing for the second and third lines: 147 to 252,
            ' then 253 to 358.
            Pivot_Debut.X = CInt(Pivot_Debut.X + LargeurUnite)
            Pivot_Fin.X = CInt(Pivot_Fin.X + LargeurUnite)
            e.Graphics.DrawLine(BarreColor, Pivot_Debut, Pivot_Fin)

            Pivot_Debut.X = CInt(Pivot_Debut.X + LargeurUnite)
            Pivot_Fin.X = CInt(Pivot_Fin.X + LargeurUnite)
            e.Graphics.DrawLine(BarreColor, Pivot_Debut, Pivot_Fin)
            BarreColor.Dispose()

            If Not CHEQUE_BARRE_Texte = "" Then
                Texte = CHEQUE_BARRE_Texte
                Image = TexteToImage(Texte, CHEQUE_BARRE_Police, CHEQUE_BARRE_Couleur, Me, CHEQUE_Zone_Facteur, ModImpression.eAlign_X.Gauche)
                ' The crossing text is centred on the whole cheque, not on the lines.
                e.Graphics.DrawImage(Image, CInt(Rectangle.Left + ((Rectangle.Width - Image.Width) / 2)), CInt(Rectangle.Top + ((Rectangle.Height - Image.Height) / 2)))
                Image.Dispose()
            End If
        End If

        ' The pens and brush were created for this paint only, so they are disposed here.
        ZoneColor.Dispose()
        ZoneColor = Nothing

        BordureColor.Dispose()
        BordureColor = Nothing

        LigneColor.Dispose()
        LigneColor = Nothing

        BrushFond.Dispose()
        BrushFond = Nothing
    End Sub

    ''' <summary>
    ''' Scales a zone by CHEQUE_Zone_Facteur and offsets it by the cheque's pixel position; each
    ''' value is rounded to whole pixels.
    ''' </summary>
    Private Function Rectangle_Adapteur(ByVal Objet As Rectangle) As Rectangle
        Objet.X = CInt((Objet.X * CHEQUE_Zone_Facteur) + CHEQUE_Zone.Left)
        Objet.Y = CInt((Objet.Y * CHEQUE_Zone_Facteur) + CHEQUE_Zone.Top)
        Objet.Width = CInt(Objet.Width * CHEQUE_Zone_Facteur)
        Objet.Height = CInt(Objet.Height * CHEQUE_Zone_Facteur)
        Return Objet
    End Function

    ''' <summary>
    ''' True only when every edge lies within CHEQUE_Zone; touching an edge still counts as inside.
    ''' </summary>
    Private Function Rectangle_Inside(ByVal Objet As Rectangle) As Boolean
        If Objet.Left < CHEQUE_Zone.Left Then Return False
        If Objet.Right > CHEQUE_Zone.Right Then Return False
        If Objet.Top < CHEQUE_Zone.Top Then Return False
        If Objet.Bottom > CHEQUE_Zone.Bottom Then Return False
        Return True
    End Function

End Class
