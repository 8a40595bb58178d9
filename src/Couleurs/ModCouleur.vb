' Colour helpers. One shows a picker dialog, and one derives a repeatable colour from a string by
' integer arithmetic on its length and character codes. Another draws a random colour, and the
' last brightens a colour by adding to each channel with clamping. The functions share no state.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Couleurs
Public Module ModCouleur
    ''' <summary>
    ''' Opens the dialog fully expanded with the given colour preselected. On cancel the input
    ''' colour is returned unchanged, and the dialog is disposed either way.
    ''' </summary>
    Public Function Selecteur(Couleur As Color) As Color
        Dim selecteur_couleur As New ColorDialog

        selecteur_couleur.AnyColor = True
        selecteur_couleur.ShowHelp = False
        selecteur_couleur.SolidColorOnly = False

        selecteur_couleur.AllowFullOpen = True
        selecteur_couleur.FullOpen = True

        selecteur_couleur.Color = Couleur

        If selecteur_couleur.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Couleur = selecteur_couleur.Color
        End If

        selecteur_couleur.Dispose()
        selecteur_couleur = Nothing
        Return Couleur
    End Function

    ''' <summary>
    ''' The same text always yields the same colour. Texte needs at least two characters for the
    ''' Substring calls. For example, "Bonjour" ends as RGB (117, 166, 71).
    ''' </summary>
    Public Function Hazard(Texte As String) As Color
        Dim rouge, vert, bleu, lngYeah, lngLen As Integer

        lngLen = Len(Texte)
        ' Reshapes the length by divisibility: 6 gives 24, 9 gives 12, 25 gives 10. Lengths up to
        ' 2, and ones divisible by none of 2, 3 or 5 (such as 7), stay as they are.
        If lngLen > 2 Then

            '############################################################################################
            '############################### Recuperation longueur de chaine ############################
            '############################################################################################

            If lngLen Mod 2 = 0 Then
                If lngLen > 4 Then
                    lngLen = lngLen * 4
                Else
                    lngLen = lngLen * 2
                End If
            ElseIf lngLen Mod 3 = 0 Then
                If lngLen > 10 Then
                    lngLen = lngLen / 3
                Else
                    lngLen = lngLen + 3
                End If
            ElseIf lngLen Mod 5 = 0 Then
                If lngLen > 18 Then
                    lngLen = lngLen - 15
                Else
                    lngLen = lngLen + 1
                End If
            End If

        End If
        ' Grows in steps of Len*(lngLen+1) until it reaches 255, then subtracts the last
        ' character's code until it drops to 255 or below. For "Bonjour", steps of 56 reach 280,
        ' and subtracting 'r' (114) gives 166.
        Do While lngYeah < 255
            lngYeah = lngYeah + Len(Texte) * (lngLen + 1)
        Loop
        Do While lngYeah > 255
            lngYeah = lngYeah - Asc(Texte.Substring(Texte.Length - 1, 1))
        Loop
        ' For "Bonjour", lngLen 7 is odd, so blue is 8*8+7 = 71.
        If lngLen Mod 2 = 0 Then
            bleu = Len(Texte) * lngYeah
        Else
            bleu = (lngLen + 1) * (lngLen + 1) + Len(Texte)
        End If
        ' Subtracts the fifth lower-cased character's code; text shorter than five characters is
        ' prefixed so that index 4 exists.
        Do While bleu > 255
            If Len(Texte) < 5 Then
                bleu = bleu - Asc(("452447" & Texte).ToLower.Substring(4, 1))
            Else
                bleu = bleu - Asc(Texte.ToLower.Substring(4, 1))
            End If
        Loop
        Do While bleu < 0
            bleu = bleu + Len(Texte)
        Loop
        ' For "Bonjour": 71 - 166 + 79 ('O') - 98 ('b') = -114, and one +231 step of the next loop
        ' gives 117.
        rouge = bleu - lngYeah + Asc(Texte.ToUpper.Substring(1, 1)) - Asc(Texte.ToLower.Substring(0, 1))
        Do While rouge < 0
            rouge = rouge + Len(Texte) * 33
        Loop
        Do While rouge > 255
            rouge = rouge - Len(Texte) * 4
        Loop
        ' Color.FromArgb throws for channels outside 0 to 255, so any remaining negative value is
        ' replaced by a character code.
        If lngYeah < 0 Then lngYeah = Asc(Texte.ToLower.Substring(0, 1))
        If bleu < 0 Then bleu = Asc(Texte.ToLower.Substring(2, 1))
        If rouge < 0 Then rouge = Asc(Texte.ToUpper.Substring(1, 1))

        Dim tmpColor As Color
        ' Rotates channel order by lngLen mod 3; "Bonjour" gives 7 mod 3 = 1, so the colour is
        ' (117, 166, 71).
        If lngLen Mod 3 = 0 Then
            tmpColor = Color.FromArgb(bleu, rouge, lngYeah)
        ElseIf lngLen Mod 3 = 1 Then
            tmpColor = Color.FromArgb(rouge, lngYeah, bleu)
        Else
            tmpColor = Color.FromArgb(lngYeah, bleu, rouge)
        End If

        Return tmpColor
    End Function

    Public Function Hazard() As Color
        Dim Aleatoire As System.Random = New System.Random
        ' Next's upper bound is exclusive, so each channel falls between 0 and 254.
        Return Color.FromArgb(Aleatoire.[Next](0, 255), Aleatoire.[Next](0, 255), Aleatoire.[Next](0, 255))
    End Function

    ''' <summary>
    ''' Adds Valeur to each channel and clamps to 0 to 255, so a negative Valeur darkens; alpha is
    ''' kept. For example, (200, 100, 0) with 100 gives (255, 200, 100).
    ''' </summary>
    Public Function Eclaircir(Couleur As Color, Optional Valeur As Integer = 100) As Color
        Dim Rouge As Integer = Couleur.R + Valeur
        Dim Vert As Integer = Couleur.G + Valeur
        Dim Bleu As Integer = Couleur.B + Valeur

        If Rouge > 255 Then Rouge = 255
        If Vert > 255 Then Vert = 255
        If Bleu > 255 Then Bleu = 255

        If Rouge < 0 Then Rouge = 0
        If Vert < 0 Then Vert = 0
        If Bleu < 0 Then Bleu = 0

        Return Color.FromArgb(Couleur.A, Rouge, Vert, Bleu)
    End Function
End Module
End Namespace
