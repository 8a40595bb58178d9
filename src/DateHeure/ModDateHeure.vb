' Converts between Date values and the day-first text "dd/MM/yyyy HH:mm:ss" used for display, plus
' the "yyyy-MM-dd HH:mm:ss" form used for SQL. FromString reads back what Format writes, while the
' other functions only format or truncate.
Namespace DateHeure
    Public Module ModDateHeure

        Public Function FromString(ByVal Valeur As String) As Date
            Dim Jour As Integer = 0
            Dim Mois As Integer = 0
            Dim Annee As Integer = 0
            Dim Jour_Texte As String
            Dim DateAvant, DateApres As String
            Dim Pos As Integer = 0
            Dim Heure As Integer = 0
            Dim Minute As Integer = 0
            Dim Seconde As Integer = 0

            Try
                DateAvant = Valeur.Split(" "c)(0)
                DateApres = Valeur.Split(" "c)(1)

                Pos = DateAvant.IndexOf("/")
                Jour = DateAvant.Substring(0, Pos)
                Jour_Texte = DateAvant.Substring(0, Pos)
                Pos += 1
                ' The length comes to second slash minus first slash minus one. For "05/03/2024
                ' 14:07:09", Pos is 3 and the second slash is at 5, so 5 - 2 - 1 = 2 gives "03".
                Mois = DateAvant.Substring(Pos, DateAvant.IndexOf("/", Pos) - Len(Jour_Texte) - 1)
                Annee = DateAvant.Substring(DateAvant.IndexOf("/", Pos) + 1)

                Heure = DateApres.Split(":"c)(0)
                Minute = DateApres.Split(":"c)(1)
                Seconde = DateApres.Split(":"c)(2)

                Return New Date(Annee, Mois, Jour, Heure, Minute, Seconde)
            Catch ex As Exception
                ' Any failure returns the current date and time rather than throwing: no space, no
                ' seconds, non-numeric parts or an impossible date.
                Return Now()
            End Try
        End Function
        Public Function ToDate(ByVal Valeur As Date) As Date
            Return New Date(Valeur.Year, Valeur.Month, Valeur.Day)
        End Function
        Public Function SQL(ByVal MaDate As Date) As String
            Return Strings.Format(MaDate, "yyyy-MM-dd HH:mm:ss")
        End Function
        Public Function Format(ByVal Valeur As Date) As String
            Return Strings.Format(Valeur, "dd/MM/yyyy HH:mm:ss")
        End Function
        Public Function Format_Jour_HHmm(ByVal Valeur As Date) As String
            Return Strings.Format(Valeur, "dd/MM/yyyy HH:mm")
        End Function
    End Module
End Namespace
