' Converts between Color and HTML colour text through ColorTranslator, which gives names for known
' colours and #RRGGBB for the others.
Imports System.Drawing
Imports System.Drawing.Color
Imports System.Windows.Forms

Namespace Couleurs.HTML
Public Module ModCouleur_Html
    Public Function FromColor(Couleur As Color) As String
        Return ColorTranslator.ToHtml(Couleur)
    End Function

    Public Function ToColor(CouleurHTML As String) As Color
        Return ColorTranslator.FromHtml(CouleurHTML)
    End Function
End Module
End Namespace
