Imports MimeNex

''' <summary>
''' Verso (J10, J9) : un texte mesuré en millimètres tient sur une ligne dans sa propre largeur,
''' sinon l'aperçu l'étire en hauteur et l'impression le coupe en deux lignes.
''' </summary>
Public Class MesureTests

    <Theory>
    <InlineData("Verso trois")>
    <InlineData("Verso deux")>
    <InlineData("Dupont SARL")>
    Public Sub Texte_Mesure_Tient_Sur_Une_Ligne(ByVal Texte As String)
        Using Img As New Bitmap(10, 10), G As Graphics = Graphics.FromImage(Img), Police As New Font("Arial", 10)
            G.PageUnit = GraphicsUnit.Millimeter
            Dim Largeur As Single = Impression.Dimension.ModImpression_Dimension.Largeur_Get(Texte, Police, G)
            Dim Hauteur As Single = Impression.Dimension.ModImpression_Dimension.Hauteur_Get(Texte, Police, G, Largeur)
            Assert.Equal(Police.GetHeight(G), Hauteur, 3)
        End Using
    End Sub

End Class
