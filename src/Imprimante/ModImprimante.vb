' Holds the shared page geometry in millimetres that the printing modules read: four margins of 15
' and a printable width and height. Init sets the printable size from the paper, and until it runs
' the size stays 0. Also lists installed printers and finds the default one.
Imports SD = System.Drawing
Imports SDP = System.Drawing.Printing
Imports SWF = System.Windows.Forms

Namespace Imprimante
Friend Module ModImprimante

    ''' <summary>
    ''' Margins in millimetres, since Init subtracts them from the paper size converted to
    ''' millimetres.
    ''' </summary>
    Public Marge_Gauche As Single = 15
    Public Marge_Droite As Single = 15
    Public Marge_Haut As Single = 15
    Public Marge_Bas As Single = 15

    ''' <summary>
    ''' Printable area inside the margins, written only by Init.
    ''' </summary>
    Public Page_Hauteur As Single = 0
    Public Page_Largeur As Single = 0


    Public Function Is_Imprimante() As Boolean

        If SDP.PrinterSettings.InstalledPrinters.Count = 0 Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' A new PrintDocument starts on the system default printer, so its name is that printer's. The
    ''' result is empty if this fails.
    ''' </summary>
    Public Function Defaut_GetNom() As String

        Dim Nom As String = ""

        Try

            Dim Doc As New SDP.PrintDocument

            Nom = Doc.PrinterSettings.PrinterName

            Doc.Dispose()
            Doc = Nothing

        Catch ex As Exception

        End Try

        Return Nom
    End Function

    ''' <summary>
    ''' Appends every installed printer to whatever the combo already holds and selects the default
    ''' one, using the index Add returns.
    ''' </summary>
    Public Sub Combo_Peupler(ByVal Combo As SWF.ComboBox)

        Dim NomDefaut As String = Imprimante.ModImprimante.Defaut_GetNom()

        For Index As Integer = 0 To SDP.PrinterSettings.InstalledPrinters.Count - 1

            If NomDefaut = SDP.PrinterSettings.InstalledPrinters(Index) Then
                Combo.SelectedIndex = Combo.Items.Add(SDP.PrinterSettings.InstalledPrinters(Index))
            Else
                Combo.Items.Add(SDP.PrinterSettings.InstalledPrinters(Index))
            End If


        Next

    End Sub

    Public Sub Init(ByVal Printer As SDP.PrintDocument, ByVal Landscape As Boolean)

        ' Switches to A4 when the printer offers it; otherwise the current paper is kept.
        If Printer.DefaultPageSettings.PaperSize.Kind <> SDP.PaperKind.A4 Then
            For index As Integer = 0 To Printer.PrinterSettings.PaperSizes.Count - 1
                If Printer.PrinterSettings.PaperSizes.Item(index).Kind = SDP.PaperKind.A4 Then
                    Printer.DefaultPageSettings.PaperSize = Printer.PrinterSettings.PaperSizes.Item(index)
                    Exit For
                End If
            Next
        End If

        ' Orientation and zero margins are written both to the document's page settings and to the
        ' printer's default page settings, so whichever is read later has them.
        Printer.DefaultPageSettings.Landscape = Landscape

        Printer.DefaultPageSettings.PrinterSettings.DefaultPageSettings.Landscape = Landscape

        Printer.DefaultPageSettings.Margins.Bottom = 0
        Printer.DefaultPageSettings.Margins.Top = 0
        Printer.DefaultPageSettings.Margins.Left = 0
        Printer.DefaultPageSettings.Margins.Right = 0

        Printer.PrinterSettings.DefaultPageSettings.Margins.Bottom = 0
        Printer.PrinterSettings.DefaultPageSettings.Margins.Top = 0
        Printer.PrinterSettings.DefaultPageSettings.Margins.Left = 0
        Printer.PrinterSettings.DefaultPageSettings.Margins.Right = 0

        Printer.PrinterSettings.DefaultPageSettings.Landscape = Landscape


        If Not Landscape Then
            ' Paper sizes are in hundredths of an inch. A4 at 827×1169 gives about 210×297 mm, so
            ' the printable area is 180 wide and 267 high.
            Page_Largeur = Conversion.Inch.ModConversion_Inch.ToMm(Printer.PrinterSettings.DefaultPageSettings.PaperSize.Width) - Marge_Droite - Marge_Gauche
            Page_Hauteur = Conversion.Inch.ModConversion_Inch.ToMm(Printer.PrinterSettings.DefaultPageSettings.PaperSize.Height) - Marge_Haut - Marge_Bas
        Else
            ' In landscape the paper sides swap: for A4, Page_Hauteur is about 210 − 30 = 180 and
            ' Page_Largeur about 297 − 30 = 267.
            Page_Hauteur = Conversion.Inch.ModConversion_Inch.ToMm(Printer.PrinterSettings.DefaultPageSettings.PaperSize.Width) - Marge_Droite - Marge_Gauche
            Page_Largeur = Conversion.Inch.ModConversion_Inch.ToMm(Printer.PrinterSettings.DefaultPageSettings.PaperSize.Height) - Marge_Haut - Marge_Bas
        End If


    End Sub

End Module
End Namespace
