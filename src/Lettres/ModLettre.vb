Namespace Lettres
Public Module ModLettre
    Private ReadOnly Unites() As String = {"zéro", "un", "deux", "trois", "quatre", "cinq", "six", "sept", "huit", "neuf", "dix", "onze", "douze", "treize", "quatorze", "quinze", "seize"}
    ''' <summary>70 and 90 are written from 60 and 80 plus 10 to 19, so their slots stay empty.</summary>
    Private ReadOnly Dizaines() As String = {"", "dix", "vingt", "trente", "quarante", "cinquante", "soixante", "", "quatre-vingt"}

    ''' <summary>
    ''' The amount in French words as written on a cheque: 1234.56 with "euros" / "centimes" gives
    ''' "mille deux cent trente-quatre euros et cinquante-six centimes". The amount is rounded to the
    ''' cent. No cents writes no cents part ("cent euros"), and no whole part writes only the cents.
    ''' A currency name ending in s loses it below two ("un euro"), and a round million takes
    ''' "de" / "d'" ("un million d'euros").
    ''' </summary>
    Public Function FromNombre(Montant As Decimal, Devise_Entier As String, Devise_Decimale As String) As String
        Montant = Math.Round(Montant, 2, MidpointRounding.AwayFromZero)
        Dim Partie As Long = Decimal.Truncate(Montant)
        Dim Cents As Integer = CInt((Montant - Partie) * 100)
        Dim Texte As String = ""

        If Partie > 0 Or Cents = 0 Then Texte = Nombre_Lettre(Partie) & Devise(Partie, Devise_Entier)
        If Cents > 0 Then
            If Texte <> "" Then Texte &= " et "
            Texte &= Dizaine(Cents, True) & Devise(Cents, Devise_Decimale)
        End If
        Return Texte
    End Function

    ''' <summary>mille is invariable and never preceded by "un"; million and milliard take an s.</summary>
    Private Function Nombre_Lettre(N As Long) As String
        If N = 0 Then Return Unites(0)
        Dim Milliards As Long = N \ 1000000000
        Dim Millions As Integer = CInt((N \ 1000000) Mod 1000)
        Dim Milliers As Integer = CInt((N \ 1000) Mod 1000)
        Dim Reste As Integer = CInt(N Mod 1000)
        Dim Texte As String = ""

        If Milliards > 0 Then Texte &= Nombre_Lettre(Milliards) & " milliard" & If(Milliards > 1, "s ", " ")
        If Millions > 0 Then Texte &= Centaine(Millions, True) & " million" & If(Millions > 1, "s ", " ")
        If Milliers > 1 Then Texte &= Centaine(Milliers, False) & " "
        If Milliers > 0 Then Texte &= "mille "
        If Reste > 0 Then Texte &= Centaine(Reste, True)
        Return Trim(Texte)
    End Function

    ''' <summary>
    ''' 1 to 999. Final is False before "mille", where cent and quatre-vingt stay without s
    ''' ("deux cent mille"); "deux cents" and "quatre-vingts" take it only at the end.
    ''' </summary>
    Private Function Centaine(N As Integer, Final As Boolean) As String
        Dim C As Integer = N \ 100
        Dim R As Integer = N Mod 100
        Dim Texte As String = ""

        If C > 0 Then Texte = If(C > 1, Unites(C) & " ", "") & "cent" & If(C > 1 And R = 0 And Final, "s", "")
        If R > 0 Then Texte = Trim(Texte & " " & Dizaine(R, Final))
        Return Texte
    End Function

    ''' <summary>1 to 99: "vingt et un", "soixante et onze", "quatre-vingt-un", "quatre-vingt-onze".</summary>
    Private Function Dizaine(N As Integer, Final As Boolean) As String
        If N <= 16 Then Return Unites(N)
        Dim D As Integer = N \ 10
        Dim U As Integer = N Mod 10

        If D = 7 Or D = 9 Then
            D -= 1
            U += 10
        End If
        If U = 0 Then Return Dizaines(D) & If(D = 8 And Final, "s", "")
        If (U = 1 Or U = 11) And D < 8 Then Return Dizaines(D) & " et " & Unites(U)
        Return Dizaines(D) & "-" & Dizaine(U, Final)
    End Function

    Private Function Devise(N As Long, Nom As String) As String
        If Nom = "" Then Return ""
        If N < 2 And Nom.EndsWith("s") Then Nom = Nom.Substring(0, Nom.Length - 1)
        If N >= 1000000 And N Mod 1000000 = 0 Then Nom = If("aeiouyé".Contains(Char.ToLower(Nom(0))), "d'", "de ") & Nom
        Return " " & Nom
    End Function
End Module
End Namespace
