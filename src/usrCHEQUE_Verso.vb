' Draws an on-screen preview of the back of a cheque. Bank dimensions in millimetres, set directly
' or through Dimension_Init, are scaled to fit the control. The preview is then painted as a
' gradient card with an optional verso text and an optional signature image. Every property setter
' calls Actualiser, which only invalidates, so all layout work happens in the Paint handler. Paint
' computes CHEQUE_Zone and CHEQUE_Zone_Facteur first, and Rectangle_Adapteur and Rectangle_Inside
' read those fields. When both a text and a signature exist, they are stacked vertically as one
' block with the text on top.
Imports MimeNex.Impression
Imports MimeNex.Variables
Imports MimeNex.Imagerie
Imports MimeNex.Imagerie.Dimension

Public Class usrCHEQUE_Verso
    ''' <summary>Taille du cheque (en mm)</summary>
    Private _CHEQUE_Size As Size

    ''' <summary>Verso text</summary>
    Private _Verso_Content As String = ""

    ''' <summary>Verso text font</summary>
    Private _Verso_Police As Font = Nothing

    ''' <summary>Verso text couleur</summary>
    Private _Verso_Couleur As Color = Nothing

    ''' <summary>Verso text alignment (horizontal)</summary>
    Private _Verso_Align_X As eAlign_X = eAlign_X.Gauche

    ''' <summary>Verso text alignment (vertical)</summary>
    Private _Verso_Align_Y As eAlign_Y = eAlign_Y.Haut

    ''' <summary>Verso Signature est active?</summary>
    Private _Verso_SIGNATURE_Is As Boolean = False

    ''' <summary>Verso Signature image</summary>
    Private _Verso_SIGNATURE_Image As Image = Nothing

    ''' <summary>Verso Zone de la signature</summary>
    Private _ZONE_Signature As Rectangle

    ''' <summary>Zone banque impression</summary>
    Private CHEQUE_Zone As Rectangle = Nothing

    ''' <summary>Facteur de transformation entre mm et pixel (definie dans CHEQUE_Zone)</summary>
    Private CHEQUE_Zone_Facteur As Double = 1


    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        Actualiser()

    End Sub

    ''' <summary>
    ''' Every setter below stores its value and then calls Actualiser, so any change to size, text,
    ''' font, colour, alignment, signature or zone repaints the preview.
    ''' </summary>
    Public Property CHEQUE_Size As Size
        Get
            Return _CHEQUE_Size
        End Get
        Set(value As Size)
            _CHEQUE_Size = value
            Actualiser()
        End Set
    End Property
    Public Property Verso_Content As String
        Get
            Return _Verso_Content
        End Get
        Set(value As String)
            _Verso_Content = value
            Actualiser()
        End Set
    End Property
    Public Property Verso_Police As Font
        Get
            Return _Verso_Police
        End Get
        Set(value As Font)
            _Verso_Police = value
            Actualiser()
        End Set
    End Property
    Public Property Verso_Couleur As Color
        Get
            Return _Verso_Couleur
        End Get
        Set(value As Color)
            _Verso_Couleur = value
            Actualiser()
        End Set
    End Property
    Public Property VERSO_Align_X As eAlign_X
        Get
            Return _Verso_Align_X
        End Get
        Set(value As eAlign_X)
            _Verso_Align_X = value
            Actualiser()
        End Set
    End Property
    Public Property VERSO_Align_Y As eAlign_Y
        Get
            Return _Verso_Align_Y
        End Get
        Set(value As eAlign_Y)
            _Verso_Align_Y = value
            Actualiser()
        End Set
    End Property
    Public Property Verso_SIGNATURE_Is As Boolean
        Get
            Return _Verso_SIGNATURE_Is
        End Get
        Set(value As Boolean)
            _Verso_SIGNATURE_Is = value
            ' Turning the flag on loads the signature file from the data folder when it exists and
            ' clears the image otherwise; turning it off always clears it. The image is assigned
            ' through its property, so Actualiser runs once there and again below.
            If value Then
                If IO.File.Exists(Fichiers.DataFolderGet & SIGNATURE_Path) Then
                    Verso_SIGNATURE_Image = FichierToImage(Fichiers.DataFolderGet & SIGNATURE_Path)
                Else
                    Verso_SIGNATURE_Image = Nothing
                End If
            Else
                Verso_SIGNATURE_Image = Nothing
            End If
            Actualiser()
        End Set
    End Property
    Public Property Verso_SIGNATURE_Image As Image
        Get
            Return _Verso_SIGNATURE_Image
        End Get
        Set(value As Image)
            _Verso_SIGNATURE_Image = value
            Actualiser()
        End Set
    End Property
    Public Property ZONE_Signature As Rectangle
        Get
            Return _ZONE_Signature
        End Get
        Set(value As Rectangle)
            _ZONE_Signature = value
            Actualiser()
        End Set
    End Property

    ''' <summary>
    ''' Sizes the cheque and the signature zone from the bank's template, stored in cm and kept
    ''' here in mm as the printer converts them.
    ''' </summary>
    Public Sub Dimension_Init(ByVal Data As BANQUE.ModBANQUE.sData)
        ' The bank template stores centimetres; the results land in integer Size and Rectangle
        ' fields, so fractions of a millimetre cannot be kept. Each of the two assignments below
        ' repaints through its setter.
        Dim Mm = Function(Cm As Decimal) Conversion.Cm.ModConversion_Cm.ToMm(Cm)

        CHEQUE_Size = New Size(Mm(Data.BANQUE_CHEQUE_Largeur), Mm(Data.BANQUE_CHEQUE_Hauteur))
        ZONE_Signature = New Rectangle(Mm(Data.BANQUE_SIGNATURE_X), Mm(Data.BANQUE_SIGNATURE_Y), Mm(Data.BANQUE_SIGNATURE_Largeur), Mm(Data.BANQUE_SIGNATURE_Hauteur))
    End Sub

    Public Sub Actualiser()
        ' Invalidate defers drawing to the next Paint event, so several property changes in a row
        ' cost one redraw rather than one each.
        Invalidate()
    End Sub
    Private Sub usrCHEQUE_Verso_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Dim LinearBrush As Drawing2D.LinearGradientBrush
        Dim Zone As Rectangle = Nothing
        Dim Signature_Image As Image = Nothing
        Dim Textes_Image As Image = Nothing

        ' The scaling below divides by both cheque dimensions, so nothing is drawn until a
        ' non-zero size has been set.
        If CHEQUE_Size.Width = 0 Then
            Return
        End If
        If CHEQUE_Size.Height = 0 Then
            Return
        End If

        ' Determiner la zone (en pixel) où imprimer le cheque
        CHEQUE_Zone = New Rectangle
        ' A landscape cheque is first fitted to the available width, then refitted to the height
        ' if it would overflow; a portrait cheque does the opposite. Example: 175 x 80 mm in a 400
        ' x 300 control without padding gives width 399, height 80*399/175 = 182.4 stored as 182,
        ' and factor 399/175 = 2.28 pixels per mm; 182 fits under 299, so the width fit stays.
        If CHEQUE_Size.Width > CHEQUE_Size.Height Then
            ' Cheque à l'italienne
            ' Verifier que nous pouvons imprimer le cheque sur la largeur du panel
            CHEQUE_Zone.Width = Me.Width - Me.Padding.Left - Me.Padding.Right - 1
            CHEQUE_Zone.Height = CHEQUE_Size.Height * CHEQUE_Zone.Width / CHEQUE_Size.Width
            CHEQUE_Zone_Facteur = CHEQUE_Zone.Width / CHEQUE_Size.Width
            If CHEQUE_Zone.Height > Me.Height - Me.Padding.Top - Me.Padding.Bottom - 1 Then
                ' Imprimer le cheque sur la hauteur du panel
                CHEQUE_Zone.Height = Me.Height - Me.Padding.Top - Me.Padding.Bottom - 1
                CHEQUE_Zone.Width = CHEQUE_Size.Width * CHEQUE_Zone.Height / CHEQUE_Size.Height
                CHEQUE_Zone_Facteur = CHEQUE_Zone.Height / CHEQUE_Size.Height
            End If
        Else
            ' Cheque à la française
            ' Verifier que nous pouvons imprimer le cheque sur la hauteur du panel
            CHEQUE_Zone.Height = Me.Height - Me.Padding.Top - Me.Padding.Bottom - 1
            ' Example: 80 x 175 mm in the same 400 x 300 control gives height 299, width
            ' 80*299/175 = 136.7 stored as 137, and factor about 1.709; 137 fits under 399, so the
            ' height fit stays.
            CHEQUE_Zone.Width = CHEQUE_Size.Width * CHEQUE_Zone.Height / CHEQUE_Size.Height
            CHEQUE_Zone_Facteur = CHEQUE_Zone.Height / CHEQUE_Size.Height
            If CHEQUE_Zone.Width > Me.Width - Me.Padding.Left - Me.Padding.Right - 1 Then
                ' Imprimer le cheque sur la largeur du panel
                CHEQUE_Zone.Width = Me.Width - Me.Padding.Left - Me.Padding.Right - 1
                CHEQUE_Zone.Height = CHEQUE_Size.Height * CHEQUE_Zone.Width / CHEQUE_Size.Width
                CHEQUE_Zone_Facteur = CHEQUE_Zone.Width / CHEQUE_Size.Width
            End If
        End If
        CHEQUE_Zone.X = (Me.Width - CHEQUE_Zone.Width) / 2
        CHEQUE_Zone.Y = (Me.Height - CHEQUE_Zone.Height) / 2

        ' The cheque is pinned one pixel from the top-left corner, leaving room for the frame
        ' drawn one pixel outside it.
        CHEQUE_Zone.X = 1
        CHEQUE_Zone.Y = 1


        ' Dessiner le fond
        LinearBrush = New Drawing2D.LinearGradientBrush(CHEQUE_Zone, Color.White, Color.Gainsboro, 90.0!, True)
        ' The background is a vertical gradient from white at the top to gainsboro at the bottom,
        ' built on the cheque zone itself.
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        Zone = CHEQUE_Zone
        ' The zone is grown by one pixel on every side, so the frame and fill surround the cheque
        ' zone instead of covering its edge pixels.
        Zone.Y -= 1
        Zone.Height += 2
        Zone.X -= 1
        Zone.Width += 2
        e.Graphics.FillRectangle(LinearBrush, Zone)
        e.Graphics.DrawRectangle(Pens.DimGray, Zone)

        ' Afficher la signature
        Signature_Image = Nothing
        ' A signature is prepared only when the bank zone has a positive size, the flag is on and
        ' an image is loaded.
        If Me.ZONE_Signature.Width > 0 And Me.ZONE_Signature.Height > 0 Then
            If Verso_SIGNATURE_Is AndAlso Not IsNothing(Verso_SIGNATURE_Image) Then
                ' The millimetre zone is converted to pixels here to size the image; the drawing
                ' position is computed later from the alignment settings, not from this zone's X
                ' and Y.
                Zone = Rectangle_Adapteur(New Rectangle(Me.ZONE_Signature.X, Me.ZONE_Signature.Y, Me.ZONE_Signature.Width, Me.ZONE_Signature.Height))
                ' A signature zone that does not fit inside the scaled cheque is dropped rather
                ' than clipped.
                If Rectangle_Inside(Zone) Then
                    Signature_Image = Redimensionner(Verso_SIGNATURE_Image, Zone)
                End If
            End If
        End If

        ' Afficher les textes
        Textes_Image = Nothing
        If CHEQUE_Zone.Width > 0 And CHEQUE_Zone.Height > 0 Then
            Zone = Rectangle_Adapteur(CHEQUE_Zone)

            If Verso_Content <> "" Then
                ' The scale factor is passed along, so the text grows and shrinks with the
                ' preview. Only the horizontal alignment reaches the text renderer; vertical
                ' placement is done below.
                Textes_Image = TexteToImage(Verso_Content, Verso_Police, Verso_Couleur, Me, CHEQUE_Zone_Facteur, VERSO_Align_X)
            End If
        End If

        ' Imprimer les textes
        If Not IsNothing(Textes_Image) And Not IsNothing(Signature_Image) Then
            ' Imprimer les textes
            Zone = CHEQUE_Zone
            ' When both parts exist they form one block: horizontally each is aligned on its own
            ' width, and vertically the text sits directly above the signature.
            Select Case VERSO_Align_X
                Case eAlign_X.Gauche
                    Zone.X = 1
                Case eAlign_X.Centre
                    Zone.X = (Zone.Width - Textes_Image.Width) / 2
                Case eAlign_X.Droite
                    Zone.X = Zone.Width - Textes_Image.Width
            End Select
            Select Case VERSO_Align_Y
                Case eAlign_Y.Haut
                    Zone.Y = 1
                Case eAlign_Y.Centre
                    ' Centring uses the combined height. Example: zone height 182, text 40,
                    ' signature 60 gives text Y = (182-40-60)/2 = 41 and signature Y = 41+40 = 81.
                    Zone.Y = (Zone.Height - Textes_Image.Height - Signature_Image.Height) / 2
                Case eAlign_Y.Bas
                    Zone.Y = Zone.Height - Textes_Image.Height - Signature_Image.Height
            End Select
            Zone.Width = Textes_Image.Width
            Zone.Height = Textes_Image.Height
            If Rectangle_Inside(Zone) Then
                e.Graphics.DrawImage(Textes_Image, Zone.Left, Zone.Top)
            End If

            ' Afficher la signature
            Zone = CHEQUE_Zone
            Select Case VERSO_Align_X
                Case eAlign_X.Gauche
                    Zone.X = 1
                Case eAlign_X.Centre
                    Zone.X = (Zone.Width - Signature_Image.Width) / 2
                Case eAlign_X.Droite
                    Zone.X = Zone.Width - Signature_Image.Width
            End Select
            Select Case VERSO_Align_Y
                Case eAlign_Y.Haut
                    ' At the top, the signature starts just below the text. At the bottom, it
                    ' takes the last rows and the text ends where it begins.
                    Zone.Y = 1 + Textes_Image.Height
                Case eAlign_Y.Centre
                    Zone.Y = (Zone.Height - Textes_Image.Height - Signature_Image.Height) / 2 + Textes_Image.Height
                Case eAlign_Y.Bas
                    Zone.Y = Zone.Height - Signature_Image.Height
            End Select
            Zone.Width = Signature_Image.Width
            Zone.Height = Signature_Image.Height
            If Rectangle_Inside(Zone) Then
                ' The one-pixel shift happens after the bounds check, so the check uses the
                ' unshifted position.
                Zone.X += 1
                e.Graphics.DrawImage(Signature_Image, Zone.Left, Zone.Top)
            End If


        ElseIf Not IsNothing(Textes_Image) Then
            ' Imprimer les textes
            Zone = CHEQUE_Zone
            ' With only a text, it is aligned alone within the cheque zone using its own height.
            Select Case VERSO_Align_X
                Case eAlign_X.Gauche
                    Zone.X = 1
                Case eAlign_X.Centre
                    Zone.X = (Zone.Width - Textes_Image.Width) / 2
                Case eAlign_X.Droite
                    Zone.X = Zone.Width - Textes_Image.Width
            End Select
            Select Case VERSO_Align_Y
                Case eAlign_Y.Haut
                    Zone.Y = 1
                Case eAlign_Y.Centre
                    Zone.Y = (Zone.Height - Textes_Image.Height) / 2
                Case eAlign_Y.Bas
                    Zone.Y = Zone.Height - Textes_Image.Height
            End Select
            Zone.Width = Textes_Image.Width
            Zone.Height = Textes_Image.Height
            If Rectangle_Inside(Zone) Then
                e.Graphics.DrawImage(Textes_Image, Zone.Left, Zone.Top)
            End If

        ElseIf Not IsNothing(Signature_Image) Then
            ' Afficher la signature
            Zone = CHEQUE_Zone
            ' With only a signature, it is aligned alone within the cheque zone using its own
            ' size.
            Select Case VERSO_Align_X
                Case eAlign_X.Gauche
                    Zone.X = 1
                Case eAlign_X.Centre
                    Zone.X = (Zone.Width - Signature_Image.Width) / 2
                Case eAlign_X.Droite
                    Zone.X = Zone.Width - Signature_Image.Width
            End Select
            Select Case VERSO_Align_Y
                Case eAlign_Y.Haut
                    Zone.Y = 1
                Case eAlign_Y.Centre
                    Zone.Y = (Zone.Height - Signature_Image.Height) / 2
                Case eAlign_Y.Bas
                    Zone.Y = Zone.Height - Signature_Image.Height
            End Select
            Zone.Width = Signature_Image.Width
            Zone.Height = Signature_Image.Height
            If Rectangle_Inside(Zone) Then
                e.Graphics.DrawImage(Signature_Image, Zone.Left, Zone.Top)
            End If
        End If

        ' The brush and the images hold GDI+ handles and are released at the end of each paint.
        LinearBrush.Dispose()
        LinearBrush = Nothing
        If Not IsNothing(Signature_Image) Then Signature_Image.Dispose()
        If Not IsNothing(Textes_Image) Then Textes_Image.Dispose()
    End Sub
    ''' <summary>
    ''' Turns a millimetre rectangle into control pixels: positions are scaled and offset by the
    ''' cheque zone origin, and sizes are only scaled. Example: X 10 mm with factor 2.28 and Left 1
    ''' gives 23.8, stored as 24.
    ''' </summary>
    Private Function Rectangle_Adapteur(ByVal Objet As Rectangle) As Rectangle
        Objet.X = Objet.X * CHEQUE_Zone_Facteur + CHEQUE_Zone.Left
        Objet.Y = Objet.Y * CHEQUE_Zone_Facteur + CHEQUE_Zone.Top

        Objet.Width = Objet.Width * CHEQUE_Zone_Facteur
        Objet.Height = Objet.Height * CHEQUE_Zone_Facteur

        Return Objet
    End Function
    ''' <summary>
    ''' Right and Bottom are X+Width and Y+Height, so a rectangle exactly matching the cheque zone
    ''' passes, and anything crossing any edge fails.
    ''' </summary>
    Private Function Rectangle_Inside(ByVal Objet As Rectangle) As Boolean
        If Objet.Left < CHEQUE_Zone.Left Then
            Return False
        End If
        If Objet.Right > CHEQUE_Zone.Right Then
            Return False
        End If
        If Objet.Top < CHEQUE_Zone.Top Then
            Return False
        End If
        If Objet.Bottom > CHEQUE_Zone.Bottom Then
            Return False
        End If
        Return True
    End Function
End Class
