Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Namespace Imagerie.Dimension
Friend Module ModImagerie_Dimension
    ''' <summary>
    ''' Charge la dimension d'une image
    ''' </summary>
    ''' <param name="Fichier">Image à charger</param>
    ''' <returns>La dimension de l'image</returns>
    ''' <remarks></remarks>
    Public Function Dimension_Get(ByVal Fichier As String) As Size
        Dim Img As Image
        Dim Dimension As Size

        ' The whole image is decoded only to read its size, then released.
        Img = ModImagerie.FichierToImage(Fichier)
        Dimension = Img.Size
        Img.Dispose()
        Img = Nothing
        Return Dimension
    End Function

    ''' <summary>
    ''' Redimensionne une image
    ''' </summary>
    ''' <param name="Source">Fichier à redimensionner</param>
    ''' <param name="Destination">Sauvegarder vers</param>
    ''' <param name="Largeur">Largeur</param>
    ''' <param name="Hauteur">Hauteur</param>
    ''' <param name="Couleur">Couleur (Brushes.transparent pour la transparence)</param>
    ''' <param name="Format">Format du fichier de sortie</param>
    ''' <remarks></remarks>
    Public Sub Redimensionner( _
                      ByVal Source As String, _
                      ByVal Destination As String, _
                      ByVal Largeur As Integer, _
                      ByVal Hauteur As Integer, _
                      ByVal Couleur As Brush, _
                      ByVal Format As ImageFormat _
                      )
        Dim Img As New Bitmap(Source)
        Dim ImgResult As Bitmap
        Dim objGraphics As Graphics
        Dim ZoneY, ImageSizeY, ZoneX, ImageSizeX As Integer
        Dim X As Integer = 0
        Dim Y As Integer = 0

        ImageSizeX = 0
        ImageSizeY = 0
        ZoneX = 0
        ZoneY = 0
        'Redimensionnement de l'image à la Largeur maximum
        If Largeur = -1 Then
            If Img.Size.Height <= Hauteur Then
                ImageSizeX = Img.Size.Width
                ImageSizeY = Img.Size.Height
                'Image plus petite que la zone spécifiée
                ZoneX = Img.Size.Width
                ZoneY = Hauteur
                ' This compares the brush by reference, so only the shared Brushes.Transparent
                ' matches, not a brush created separately.
                If Couleur Is Brushes.Transparent Then
                    ZoneY = ImageSizeY
                End If
            Else
                ' Keeps the aspect ratio, rounded on assignment to Integer: 400x300 with Hauteur
                ' 150 gives 200x150.
                ImageSizeX = ((Img.Size.Width * Hauteur) / Img.Size.Height)
                ImageSizeY = Hauteur
                ZoneX = ImageSizeX
                ZoneY = ImageSizeY
            End If
        ElseIf Hauteur = -1 Then
            'Redimensionnement de l'image à la Hauteur maximum
            If Img.Size.Width <= Largeur Then
                ImageSizeX = Img.Size.Width
                ImageSizeY = Img.Size.Height
                'Image plus petite que la zone spécifiée
                ZoneX = Largeur
                ZoneY = Img.Size.Height
                If Couleur Is Brushes.Transparent Then
                    ZoneX = ImageSizeX
                End If
            Else
                ImageSizeX = Largeur
                ImageSizeY = ((Img.Size.Height * Largeur) / Img.Size.Width)
                ZoneX = ImageSizeX
                ZoneY = ImageSizeY
            End If
        Else
            ' With both sides given, the image is scaled on the side that the zone limits first
            ' and centred in exactly Largeur x Hauteur. For example, 400x300 into 200x200 gives
            ' 200x150 with 25 px bands above and below, and 400x100 into 300x50 gives 200x50.
            If Img.Size.Width * Hauteur > Img.Size.Height * Largeur Then
                'Redimensionnement de l'image à la Largeur maximum
                ImageSizeX = Largeur
                ImageSizeY = ((Img.Size.Height * Largeur) / Img.Size.Width)
            Else
                'Redimensionnement de l'image à la Hauteur maximum
                ImageSizeX = ((Img.Size.Width * Hauteur) / Img.Size.Height)
                ImageSizeY = Hauteur
            End If
            ZoneX = Largeur
            ZoneY = Hauteur
        End If
        ' 32 bpp ARGB keeps a transparent fill transparent in output formats that store alpha.
        ImgResult = New Bitmap(ZoneX, ZoneY, Imaging.PixelFormat.Format32bppArgb)
        objGraphics = Graphics.FromImage(ImgResult)
        'Qualité de l'image
        objGraphics.CompositingMode = Drawing2D.CompositingMode.SourceOver
        objGraphics.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
        objGraphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        objGraphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        objGraphics.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
        'Couleur de fond
        objGraphics.FillRectangle(Couleur, New Rectangle(0, 0, ZoneX, ZoneY))
        'Positionnement de l'image
        X = (ZoneX - ImageSizeX) \ 2
        Y = (ZoneY - ImageSizeY) \ 2
        objGraphics.DrawImage(Img, X, Y, ImageSizeX, ImageSizeY)
        objGraphics.Dispose()
        ' The format is compared by reference to the shared Jpeg instance. Any other ImageFormat
        ' object is saved with the default encoder settings.
        Try
            If Format Is Imaging.ImageFormat.Jpeg Then
                'Enregistrement de l'image Qualité 80%
                Dim jgpEncoder As ImageCodecInfo = GetEncoder(Imaging.ImageFormat.Jpeg)
                Dim myEncoder As System.Drawing.Imaging.Encoder = System.Drawing.Imaging.Encoder.Quality
                Dim myEncoderParameters As New EncoderParameters(1)
                Dim myEncoderParameter As New EncoderParameter(myEncoder, 80L)
                myEncoderParameters.Param(0) = myEncoderParameter
                ImgResult.Save(Destination, jgpEncoder, myEncoderParameters)
            Else
                ImgResult.Save(Destination, Format)
            End If
        Finally
            ImgResult.Dispose()
            Img.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Fits img inside the size of Container, ignoring its position, keeping the ratio and trying
    ''' the width first. For example, 400x300 into 100x100 gives 100x75 at Y 12. The margins are not
    ''' filled and stay transparent.
    ''' </summary>
    Public Function Redimensionner(ByVal img As Image, ByVal Container As Rectangle) As Image
        Dim Bmp As New Bitmap(img)
        Dim ImgResult As Bitmap
        Dim objGraphics As Graphics
        Dim newH, newW As Integer
        Dim X As Integer = 0
        Dim Y As Integer = 0

        newW = 0
        newH = 0

        If Bmp.Size.Width > Bmp.Size.Height Then
            'Redimensionnement de l'image à la Largeur maximum
            newW = Container.Width
            newH = (Bmp.Size.Height * Container.Width) / Bmp.Size.Width
            If newH > Container.Height Then
                newW = (Bmp.Size.Width * Container.Height) / Bmp.Size.Height
                newH = Container.Height
            End If
        Else
            'Redimensionnement de l'image à la Hauteur maximum
            newW = (Bmp.Size.Width * Container.Height) / Bmp.Size.Height
            newH = Container.Height
            If newW > Container.Width Then
                newW = Container.Width
                newH = (Bmp.Size.Height * Container.Width) / Bmp.Size.Width
            End If
        End If

        ImgResult = New Bitmap(Container.Width, Container.Height, Imaging.PixelFormat.Format32bppArgb)
        objGraphics = Graphics.FromImage(ImgResult)

        'Qualité de l'image
        objGraphics.CompositingMode = CompositingMode.SourceOver
        objGraphics.CompositingQuality = CompositingQuality.HighQuality
        objGraphics.SmoothingMode = SmoothingMode.HighQuality
        objGraphics.InterpolationMode = InterpolationMode.HighQualityBicubic
        objGraphics.PixelOffsetMode = PixelOffsetMode.HighQuality

        'Positionnement de l'image
        X = (Container.Width - newW) \ 2
        Y = (Container.Height - newH) \ 2
        objGraphics.DrawImage(Bmp, X, Y, newW, newH)
        objGraphics.Dispose()
        ' The returned image is a clone of ImgResult; the img passed in is not disposed here.
        img = DirectCast(ImgResult.Clone(), Image)
        ImgResult.Dispose()
        Bmp.Dispose()
        Return img
    End Function

    ''' <summary>
    ''' Recadre une image
    ''' </summary>
    ''' <param name="Source">Fichier à redimensionner</param>
    ''' <param name="Destination">Sauvegarder vers</param>
    ''' <param name="Largeur">Largeur de la zone</param>
    ''' <param name="Hauteur">Hauteur de la zone</param>
    ''' <param name="Couleur">Couleur (Brushes.transparent pour la transparence)</param>
    ''' <param name="Format">Format du fichier de sortie</param>
    ''' <remarks></remarks>
    Public Sub Recadrer( _
                      ByVal Source As String, _
                      ByVal Destination As String, _
                      ByVal Largeur As Integer, _
                      ByVal Hauteur As Integer, _
                      ByVal Couleur As Brush, _
                      ByVal Format As ImageFormat _
                      )
        ' Fills the whole zone: the image is scaled to Largeur, or to Hauteur if that leaves it
        ' too short, and the overflow is cut at the canvas edges. For example, 400x300 into
        ' 100x100 gives 133x100 drawn at X -16.
        Dim Img As New Bitmap(Source)
        Dim ImgResult As Bitmap
        Dim objGraphics As Graphics
        Dim ZoneY, ImageSizeY, ZoneX, ImageSizeX As Integer
        Dim X As Integer = 0
        Dim Y As Integer = 0

        ZoneX = Largeur
        ZoneY = Hauteur
        ImageSizeX = 0
        ImageSizeY = 0
        ImageSizeX = Largeur
        ImageSizeY = ((Img.Size.Height * Largeur) / Img.Size.Width)
        If ImageSizeY < Hauteur Then
            ImageSizeX = ((Img.Size.Width * Hauteur) / Img.Size.Height)
            ImageSizeY = Hauteur
        End If
        ImgResult = New Bitmap(ZoneX, ZoneY, Imaging.PixelFormat.Format32bppArgb)
        objGraphics = Graphics.FromImage(ImgResult)
        'Qualité de l'image
        objGraphics.CompositingMode = Drawing2D.CompositingMode.SourceOver
        objGraphics.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
        objGraphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        objGraphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        objGraphics.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
        'Couleur de fond
        objGraphics.FillRectangle(Couleur, New Rectangle(0, 0, ZoneX, ZoneY))
        'Positionnement de l'image
        X = (ZoneX - ImageSizeX) \ 2
        Y = (ZoneY - ImageSizeY) \ 2
        objGraphics.DrawImage(Img, X, Y, ImageSizeX, ImageSizeY)
        objGraphics.Dispose()
        Try
            If Format Is System.Drawing.Imaging.ImageFormat.Jpeg Then
                'Enregistrement de l'image Qualité 80%
                Dim jgpEncoder As ImageCodecInfo = GetEncoder(System.Drawing.Imaging.ImageFormat.Jpeg)
                Dim myEncoder As System.Drawing.Imaging.Encoder = System.Drawing.Imaging.Encoder.Quality
                Dim myEncoderParameters As New EncoderParameters(1)
                Dim myEncoderParameter As New EncoderParameter(myEncoder, 80L)
                myEncoderParameters.Param(0) = myEncoderParameter
                ImgResult.Save(Destination, jgpEncoder, myEncoderParameters)
            Else
                ImgResult.Save(Destination, Format)
            End If
        Finally
            ImgResult.Dispose()
            Img.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first codec whose FormatID equals format.Guid, or Nothing when there is none.
    ''' </summary>
    Private Function GetEncoder(ByVal format As System.Drawing.Imaging.ImageFormat) As System.Drawing.Imaging.ImageCodecInfo

        Dim codecs As System.Drawing.Imaging.ImageCodecInfo() = System.Drawing.Imaging.ImageCodecInfo.GetImageDecoders()

        Dim codec As System.Drawing.Imaging.ImageCodecInfo
        For Each codec In codecs
            If codec.FormatID = format.Guid Then
                Return codec
            End If
        Next codec
        Return Nothing

    End Function

    ''' <summary>
    ''' Redimensionne une image avec le zoom automatique
    ''' </summary>
    ''' <param name="Source">Image à redimensionner</param>
    ''' <param name="Destination">Enregistrer le nouveau fichier vers</param>
    ''' <param name="Format">Format de l'image</param>
    ''' <remarks></remarks>
    Public Sub Redimensionner_Zoom(ByVal Source As String, _
                                   ByVal Destination As String, _
                                   ByVal Format As ImageFormat)
        Dim Img As New Bitmap(Source)
        Dim ImgResult As Bitmap
        Dim objGraphics As Graphics
        Dim ZoneY As Integer
        Dim ZoneX As Integer = 0

        ZoneY = 0
        ' Taller images are capped at 550 px high, and all others, including squares, at 800 px
        ' wide. Smaller images keep their size and are never enlarged. For example, 1600x1200
        ' gives 800x600 and 600x1100 gives 300x550.
        If Img.Size.Height > Img.Size.Width Then
            'Redimensionnement de l'image à la Hauteur maximum
            If Img.Size.Height > 550 Then
                ZoneX = ((Img.Size.Width * 550) / Img.Size.Height)
                ZoneY = 550
            Else
                ZoneX = Img.Size.Width
                ZoneY = Img.Size.Height
            End If
        Else
            'Redimensionnement de l'image à la Largeur maximum
            If Img.Size.Width > 800 Then
                ZoneX = 800
                ZoneY = ((Img.Size.Height * 800) / Img.Size.Width)
            Else
                ZoneX = Img.Size.Width
                ZoneY = Img.Size.Height
            End If
        End If
        ImgResult = New Bitmap(ZoneX, ZoneY, Imaging.PixelFormat.Format32bppArgb)
        objGraphics = Graphics.FromImage(ImgResult)
        'Qualité de l'image
        objGraphics.CompositingMode = Drawing2D.CompositingMode.SourceOver
        objGraphics.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
        objGraphics.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        objGraphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        objGraphics.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
        'Couleur de fond
        objGraphics.FillRectangle(Brushes.White, New Rectangle(0, 0, ZoneX, ZoneY))
        'Positionnement de l'image
        objGraphics.DrawImage(Img, 0, 0, ZoneX, ZoneY)
        objGraphics.Dispose()
        Try
            If Format Is System.Drawing.Imaging.ImageFormat.Jpeg Then
                'Enregistrement de l'image Qualité 80%
                Dim jgpEncoder As ImageCodecInfo = GetEncoder(System.Drawing.Imaging.ImageFormat.Jpeg)
                Dim myEncoder As System.Drawing.Imaging.Encoder = System.Drawing.Imaging.Encoder.Quality
                Dim myEncoderParameters As New EncoderParameters(1)
                Dim myEncoderParameter As New EncoderParameter(myEncoder, 80L)
                myEncoderParameters.Param(0) = myEncoderParameter
                ImgResult.Save(Destination, jgpEncoder, myEncoderParameters)
            Else
                ImgResult.Save(Destination, Format)
            End If
        Finally
            ImgResult.Dispose()
            Img.Dispose()
        End Try
    End Sub

End Module
End Namespace
