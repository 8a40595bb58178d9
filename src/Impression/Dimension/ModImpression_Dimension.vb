' Measures text for printing: the width of an unwrapped run, and the height of text wrapped to a
' given width. Both go through ModImpression.Texte_Mm, so measuring follows the same Mono unit
' handling as drawing. Each overload taking print event args forwards its Graphics. Height comes
' from the counted lines, not from the measured height.
Imports SD = System.Drawing
Imports SDP = System.Drawing.Printing

Namespace Impression.Dimension
Public Module ModImpression_Dimension


    Public Function Largeur_Get(ByVal Texte As String, ByVal Police As SD.Font, ByVal e As SDP.PrintPageEventArgs) As Single
        Return Largeur_Get(Texte, Police, e.Graphics)
    End Function
    Public Function Largeur_Get(ByVal Texte As String, ByVal Police As SD.Font, ByVal Graphics As SD.Graphics) As Single

        Dim Size As New SD.SizeF

        ' Zone is Empty and Sf is Nothing, so Texte_Mm measures with a zero layout width, which
        ' GDI+ treats as no width limit, so the text does not wrap. On Mono, Texte_Mm also makes a
        ' format that counts trailing spaces.
        Size = ModImpression.Texte_Mm(Graphics, Texte, Police, SD.RectangleF.Empty, Nothing)

        Return Size.Width

    End Function

    Public Function Hauteur_Get(ByVal Texte As String, ByVal Police As SD.Font, ByVal e As SDP.PrintPageEventArgs, ByVal Largeur As Single, Optional ByVal Align_X As ModImpression.eAlign_X = ModImpression.eAlign_X.Gauche) As Single
        Return Hauteur_Get(Texte, Police, e.Graphics, Largeur, Align_X)
    End Function
    Public Function Hauteur_Get(ByVal Texte As String, ByVal Police As SD.Font, ByVal Graphics As SD.Graphics, ByVal Largeur As Single, Optional ByVal Align_X As ModImpression.eAlign_X = ModImpression.eAlign_X.Gauche) As Single

        Dim Hauteur As Single = 0
        Dim intLines As Integer = 0
        Dim intChars As Integer = 0

        Dim Sf As New SD.StringFormat

        Sf.Trimming = SD.StringTrimming.Character
        ' The eAlign_X values 0, 1 and 2 equal StringAlignment Near, Center and Far, so the direct
        ' assignment maps Gauche to Near and Droite to Far.
        Sf.Alignment = Align_X
        Sf.LineAlignment = SD.StringAlignment.Near

        ' The height of 32767 is large enough that every wrapped line fits, so intLines counts
        ' them all; the text is measured, not drawn.
        ModImpression.Texte_Mm(Graphics, Texte, Police, New SD.RectangleF(0, 0, [Largeur], 32767), Sf, Nothing, intChars, intLines)

        ' Height is the font's line height in the Graphics page unit times the line count, so 3
        ' lines of a 4.2 mm line give 12.6 mm; empty text gives 0 lines and 0.
        Hauteur = (Police.GetHeight(Graphics)) * intLines

        Sf.Dispose()
        Sf = Nothing

        Return Hauteur

    End Function


End Module
End Namespace
