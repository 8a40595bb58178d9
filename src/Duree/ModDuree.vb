' Handles durations both as "hours:minutes" text and as whole minute counts. Dots and commas are
' accepted as separators and turned into colons first. Is_Duree validates the text before
' FromString splits it with the Partie_ getters, while ToMinute, FromMinute and Format convert
' between the two forms.
Namespace Duree
    Public Module ModDuree
        Public Function FromDate(ByVal Valeur As Date) As String
            Return Strings.Format(Valeur.Hour, "#00") & ":" & Strings.Format(Valeur.Minute, "#00")
        End Function

        ' En entrée une durée au format 00:00
        ' En retour, le même format si valide sinon "00:00"
        Public Function FromString(ByVal Duree As String) As String
            Duree = Replace(Duree, ".", ":")
            Duree = Replace(Duree, ",", ":")
            Dim Minutes, Heures As Integer

            ' For example "7.5" becomes "7:5" here, which is read as 5 minutes and returned as
            ' "07:05".
            If Is_Duree(Duree) = False Then
                Return "00:00"
            End If

            If InStr(Duree, ":") > 0 Then
                Minutes = Partie_Minute_Get(Duree)
                Heures = Partie_Heure_Get(Duree)
                Return Strings.Format(Heures, "#00") & ":" & Strings.Format(Minutes, "#00")
            End If

            Return Strings.Format(Entier.ModEntier.FromString(Duree, True), "#00") & ":00"
        End Function

        Public Function Format(ByVal Heure As Integer, ByVal Minute As Integer) As String
            ' Extra minutes carry into the hours, so Format(1, 135) gives "03:15"; hours are not
            ' capped at 24.
            If Minute > 59 Then
                Heure += Minute \ 60
                Minute = Minute Mod 60
            End If

            Return Strings.Format(Heure, "#00") & ":" & Strings.Format(Minute, "#00")
        End Function

        Public Function Is_Duree(ByVal Valeur As String) As Boolean
            If Valeur = "" Then
                Return False
            End If

            Valeur = Replace(Valeur, ".", ":")
            Valeur = Replace(Valeur, ",", ":")

            Dim Heures, Minutes As String
            Heures = ""
            Minutes = ""

            ' Only the first colon splits the text; with no separator at all the value is not a
            ' duration.
            If InStr(Valeur, ":") > 0 Then
                Heures = Valeur.Substring(0, InStr(Valeur, ":") - 1)
                Minutes = Valeur.Substring(InStr(Valeur, ":"))
            Else
                Return False
            End If

            If Entier.ModEntier.Is_Entier(Heures, True) = False Then
                Return False
            End If
            If Entier.ModEntier.Is_Entier(Minutes, False) = False Then
                Return False
            End If

            ' Minutes above 59 are refused here, although ToMinute and Format accept them.
            If CInt(Minutes) > 59 Then
                Return False
            End If

            Return True
        End Function
        Public Function ToMinute(ByVal Duree As String) As Integer
            If Duree = "" Then
                Return 0
            End If
            Duree = Replace(Duree, ".", ":")
            Duree = Replace(Duree, ",", ":")

            Dim Valeur As Integer

            On Error GoTo Erreur

            ' InStr is one-based, so Substring(InStr) starts just after the colon. For "1:30" that
            ' gives 30, then 1 * 60 is added, 90 in all. Text with no colon or non-numeric parts
            ' lands on Erreur and returns 0.
            Valeur = Duree.Substring(InStr(Duree, ":"))
            Valeur += Duree.Substring(0, InStr(Duree, ":") - 1) * 60
            Return Valeur

Erreur:
            Return 0

        End Function
        Public Function ToMinute(ByVal Heures As Integer, ByVal Minutes As Integer) As Integer
            Return Heures * 60 + Minutes
        End Function
        Public Function FromMinute(ByVal Minutes As Integer) As String
            Dim H, M As Integer
            H = Minutes \ 60
            M = Minutes Mod 60
            Return Format(H, M)
        End Function

        Public Function ToHeure(ByVal Minutes As Integer) As Integer
            Return Minutes \ 60
        End Function

        Public Function ToJour(ByVal Minutes As Integer) As Integer
            Return Minutes \ 1440
        End Function

        Public Function ToHeure_Reste(ByVal Minutes As Integer) As Integer
            ' These are the hours left once whole days are removed: 3000 minutes is 2 days (2880),
            ' which leaves 120 minutes, so the result is 2.
            Return ToHeure(Minutes - JourToMin(ToJour(Minutes)))
        End Function

        Public Function ToMinute_Reste(ByVal Minutes As Integer) As Integer
            Return Minutes Mod 60
        End Function

        ''' <summary>
        ''' Both getters need a colon and numeric parts and throw otherwise; FromString calls them
        ''' only after Is_Duree has passed.
        ''' </summary>
        Public Function Partie_Minute_Get(ByVal Duree As String) As Integer
            Return Duree.Substring(InStr(Duree, ":"))
        End Function
        Public Function Partie_Heure_Get(ByVal Duree As String) As Integer
            Return Duree.Substring(0, InStr(Duree, ":") - 1)
        End Function
        Public Function HeureToMin(ByVal Heures As Integer) As Integer
            Return Heures * 60
        End Function
        Public Function JourToMin(ByVal Jour As Integer) As Integer
            Return Jour * 1440
        End Function

        ''' <summary>
        ''' Stores a duration as its total minutes, so "1:30" becomes "90".
        ''' </summary>
        Public Function SQL(ByVal Duree As String) As String
            Return ToMinute(Duree)
        End Function
        Public Function SQL(ByVal Heures As Integer, ByVal Minutes As Integer) As String
            Return ToMinute(Heures, Minutes)
        End Function

    End Module
End Namespace
