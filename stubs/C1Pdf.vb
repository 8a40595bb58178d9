' Stands in for ComponentOne C1Pdf (C1.C1Pdf): the members the program calls, handing on to
' PDFsharp. Pages take the paper size and orientation set on the document.
Imports System.Drawing.Printing
Imports System.IO
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Namespace C1.C1Pdf

    Public Class C1PdfDocument
        Implements IDisposable

        Private Document As PdfDocument
        Private Page As PdfPage
        Private mPaperKind As PaperKind = PaperKind.A4
        Private mLandscape As Boolean = False

        ''' <summary>A new document already holds one page.</summary>
        Public Sub New()
            Clear()
        End Sub

        Public Sub Clear()
            Document = New PdfDocument()
            NewPage()
        End Sub

        Public Sub NewPage()
            Page = Document.AddPage()
            Mettre_En_Page()
        End Sub

        ''' <summary>Sizes the current page: the PDFsharp size of the same name, else A4.</summary>
        Private Sub Mettre_En_Page()
            Dim Taille As PageSize
            If Not [Enum].TryParse(mPaperKind.ToString, Taille) Then Taille = PageSize.A4
            Page.Size = Taille
            Page.Orientation = If(mLandscape, PdfSharp.PageOrientation.Landscape, PdfSharp.PageOrientation.Portrait)
        End Sub

        Public Property PaperKind As PaperKind
            Get
                Return mPaperKind
            End Get
            Set(ByVal Valeur As PaperKind)
                mPaperKind = Valeur
                Mettre_En_Page()
            End Set
        End Property

        Public Property Landscape As Boolean
            Get
                Return mLandscape
            End Get
            Set(ByVal Valeur As Boolean)
                mLandscape = Valeur
                Mettre_En_Page()
            End Set
        End Property

        ''' <summary>The current page in points.</summary>
        Public ReadOnly Property PageRectangle As RectangleF
            Get
                Return New RectangleF(0, 0, CSng(Page.Width.Point), CSng(Page.Height.Point))
            End Get
        End Property

        ''' <summary>The image goes into the PDF as a PNG.</summary>
        Public Sub DrawImage(ByVal Image As Image, ByVal Zone As RectangleF)
            Using Flux As New MemoryStream()
                Image.Save(Flux, Imaging.ImageFormat.Png)
                Flux.Position = 0
                Using Dessin As XGraphics = XGraphics.FromPdfPage(Page), Img As XImage = XImage.FromStream(Flux)
                    Dessin.DrawImage(Img, Zone.X, Zone.Y, Zone.Width, Zone.Height)
                End Using
            End Using
        End Sub

        Public Sub Save(ByVal Fichier As String)
            Document.Save(Fichier)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Document.Dispose()
        End Sub
    End Class

End Namespace
