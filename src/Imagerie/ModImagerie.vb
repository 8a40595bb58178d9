Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO


Namespace Imagerie
Friend Module ModImagerie
    ''' <summary>
    ''' Convertit un fichier image sur le disque en un objet image
    ''' </summary>
    ''' <param name="Fichier">Le fichier à convertir</param>
    ''' <returns>L'objet image du fichier</returns>
    ''' <remarks></remarks>
    Public Function FichierToImage(ByVal Fichier As String) As Image
        Dim FS As FileStream
        Dim Img As Image

        ' FileMode.Open throws when the file does not exist. The file is only read, and closed
        ' even when it holds no image.
        FS = New FileStream(Fichier, FileMode.Open, FileAccess.Read)
        Try
            ' The image reads its stream for as long as it lives: it gets a copy in memory.
            Dim Copie As New MemoryStream
            FS.CopyTo(Copie)
            Copie.Position = 0
            Img = Image.FromStream(Copie)
        Finally
            FS.Close()
            FS.Dispose()
            FS = Nothing
        End Try
        Return Img
    End Function

    ''' <summary>
    ''' Créer une image de dégradé
    ''' </summary>
    ''' <param name="Couleur">Couleur à dégrader (Blanc vers couleur saisie)</param>
    ''' <remarks>Source : http://www.pcreview.co.uk/forums/vb-net-converting-html-picture-vb-net-image-t1897991.html </remarks>
    Public Function DegradeToImage( _
               ByVal Couleur As Color _
               ) As Image

        'Etape 1 : Dimension
        Dim Blanc As Color = Color.FromArgb(100, Couleur.R, Couleur.G, Couleur.B)
        ' Blanc is Couleur at alpha 100 of 255. The 100x100 gradient runs at 20 degrees from that
        ' translucent shade to the opaque colour.
        Dim Dimension As Rectangle = New Rectangle(0, 0, 100, 100)
        Dim Bmp As Bitmap = New Bitmap(100, 100)
        Dim myBrush As LinearGradientBrush = New LinearGradientBrush(Dimension, Blanc, Couleur, 20.0!, True)
        Dim myGraphic As Graphics = Graphics.FromImage(Bmp)

        'Etape 2 : Créer l'image
        myGraphic.SmoothingMode = SmoothingMode.AntiAlias
        myGraphic.FillRectangle(myBrush, 0, 0, 100, 100)
        myGraphic.Dispose()
        myBrush.Dispose()
        Return Bmp

    End Function


    ''' <summary>
    ''' Convertit une image en GrayScale
    ''' </summary>
    ''' <param name="Img">Image à convertir</param>
    ''' <returns>Image downgrade en GrayScale</returns>
    ''' <remarks>Source : http://www.experts-exchange.com/Programming/Languages/.NET/Visual_Basic/Q_23717983.html</remarks>
    Public Function ImageToGrayScale(ByVal Img As Image) As Image

        'Initialisation
        Dim Bmp As New Bitmap(Img.Width, Img.Height)
        Dim MyColorMatrix As ColorMatrix
        Dim MyGraphics As Graphics = Graphics.FromImage(Bmp)
        Dim MyImageAttributes As ImageAttributes
        Dim ArrayTemp As Single()()


        'Création d'une image ajustée en niveaux de gris
        ArrayTemp = New Single(4)() {}
        ' Each output channel is half of R+G+B: (100, 60, 40) becomes 100 on all three, and sums
        ' above 510 clip at 255. The alpha row passes through unchanged.
        ArrayTemp(0) = New Single(4) {0.5F, 0.5F, 0.5F, 0F, 0F}
        ArrayTemp(1) = New Single(4) {0.5F, 0.5F, 0.5F, 0F, 0F}
        ArrayTemp(2) = New Single(4) {0.5F, 0.5F, 0.5F, 0F, 0F}
        ArrayTemp(3) = New Single(4) {0F, 0F, 0F, 1F, 0F}
        ArrayTemp(4) = New Single(4) {0F, 0F, 0F, 0F, 1F}
        MyColorMatrix = New ColorMatrix(ArrayTemp)
        MyImageAttributes = New ImageAttributes
        MyImageAttributes.SetColorMatrix(MyColorMatrix)

        MyGraphics.DrawImage(Img, New Rectangle(0, 0, Img.Width, Img.Height), 0, 0, _
            Img.Width, Img.Height, GraphicsUnit.Pixel, MyImageAttributes)
        MyGraphics.Dispose()
        MyImageAttributes.Dispose()
        Return Bmp
    End Function

    ''' <summary>
    ''' Crée une image Transparente depuis une image GrayScale
    ''' </summary>
    ''' <param name="Img">Image source (convertis en GrayScale)</param>
    ''' <param name="Tolerance">Niveau de tolérance 0 - 255</param>
    ''' <returns>Image transparente</returns>
    ''' <remarks></remarks>
    Public Function Transparence_GrayScale_Creer(ByVal Img As Image, _
                                                 Optional ByVal Tolerance As Integer = 50) As Image
        ' The grey copy is a new bitmap, so the caller's image is not altered by MakeTransparent.
        Img = ImageToGrayScale(Img)
        Dim F As frmTraitement
        Dim Level As Integer = 0
        Dim Bmp As Bitmap

        'Initialisation
        F = New frmTraitement
        F.Init()
        F.Progression.Minimum = 0
        F.Progression.Value = 0
        ' The loop runs Tolerance+1 times, which matches this maximum. Tolerance 50 clears the
        ' greys 205 to 255.
        F.Progression.Maximum = Tolerance + 1
        F.Show()
        System.Windows.Forms.Application.DoEvents()
        Bmp = Img

        'Niveaux de gris
        For Level = 255 - Tolerance To 255
            F.Progression.Value += 1
            ' DoEvents lets the progress window repaint during the loop.
            System.Windows.Forms.Application.DoEvents()
            Bmp.MakeTransparent(Color.FromArgb(Level, Level, Level))
        Next
        F.Dispose()
        F = Nothing
        Return Bmp
    End Function

    ''' <summary>
    ''' Créer l'image transparente par rapport à une couleur de fond
    ''' </summary>
    ''' <param name="Img">Image à rendre transparente</param>
    ''' <param name="Couleur_De">A partir de la couleur</param>
    ''' <param name="Couleur_A">Vers la couleur</param>
    ''' <remarks></remarks>
    Public Function Transparence_Creer( _
               ByVal Img As Image, _
               ByVal Couleur_De As Color, _
               ByVal Couleur_A As Color _
               ) As Image
        Dim R As Integer = 0
        Dim G As Integer = 0
        Dim B As Integer = 0
        Dim Bmp As Bitmap
        Dim F As frmTraitement

        'Initialisation
        F = New frmTraitement
        F.Init()
        F.Progression.Minimum = 0
        F.Progression.Value = 0
        ' Progress counts only the R steps. Each R step makes (G range x B range) MakeTransparent
        ' calls, so ranges 10 wide give 121 calls per step.
        F.Progression.Maximum = Couleur_A.R - Couleur_De.R + 1
        F.Show()
        System.Windows.Forms.Application.DoEvents()
        ' Bmp refers to Img itself, so Img must be a Bitmap. The caller's image is changed in
        ' place and returned.
        Bmp = Img

        'Gestion des traitements des couleurs unis
        For R = Couleur_De.R To Couleur_A.R
            F.Progression.Value += 1
            System.Windows.Forms.Application.DoEvents()
            For G = Couleur_De.G To Couleur_A.G
                For B = Couleur_De.B To Couleur_A.B
                    Bmp.MakeTransparent(Color.FromArgb(R, G, B))
                Next
            Next
        Next
        F.Dispose()
        F = Nothing
        Return Bmp
    End Function


End Module
End Namespace
