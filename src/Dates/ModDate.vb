' Formats dates in several day-first and month-name patterns, and checks and parses "dd/MM/yyyy"
' text. Is_Date(String) screens the text that FromString then splits, and SQL(String) chains
' FromString into the "yyyy-MM-dd" form. Because of that chain, both string entry points fall back
' to today's date on bad input.
Imports System.Windows.Forms

Namespace Dates
    Public Module ModDate

        Public Function Format(ByVal Valeur As Date) As String
            Return Strings.Format(Valeur, "dd/MM/yyyy")
        End Function

        Public Function Format_dd_MM_yyyy(ByVal Valeur As Date) As String
            Return Strings.Format(Valeur, "dd-MM-yyyy")
        End Function

        Public Function Format_MMMM_yyyy(ByVal Valeur As Date) As String
            Return Strings.Format(Valeur, "MMMM yyyy")
        End Function

        Public Function Format_yyyy(ByVal Valeur As Date) As String
            Return Strings.Format(Valeur, "yyyy")
        End Function

        Public Function Format_MMMM(ByVal Valeur As Date) As String
            Return Strings.Format(Valeur, "MMMM")
        End Function

        Public Function Format_MMM(ByVal Valeur As Date) As String
            ' The month name is the current culture's long form, cut to its first three letters.
            Return Strings.Format(Valeur, "MMMM").Substring(0, 3)
        End Function

        Public Function Format_Long(ByVal Valeur As Date) As String
            Return Strings.Format(Valeur, "ddd dd/MM/yyyy")
        End Function

        ''' <summary>
        ''' Val turns non-numeric text into 0, so blank or letter-only parts are rejected before the
        ''' date is built. An impossible combination such as 31/02/2024 then throws in the
        ''' constructor and gives False.
        ''' </summary>
        Public Function Is_Date(ByVal Jour As String, ByVal Mois As String, ByVal Annee As String) As Boolean
            If Val(Jour) <= 0 Then
                Return False
            End If
            If Val(Mois) <= 0 Then
                Return False
            End If
            If Val(Annee) <= 0 Then
                Return False
            End If
            Try
                Dim MaDate As New Date(Annee, Mois, Jour)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Function Is_Date(ByVal MaDate As String) As Boolean
            If MaDate = "" Then
                Return False
            End If
            Dim Annee, Mois, Jour As String
            Dim Char_Valide As String = "0123456789/"
            Dim MyDate As New Date
            Dim I, Pos As Integer
            ' Only digits and slashes pass, so text with spaces, a time part or dashes is rejected
            ' before parsing.
            For I = 0 To MaDate.Length - 1
                If InStr(Char_Valide, MaDate.Substring(I, 1)) = 0 Then
                    Return False
                End If
            Next
            Pos = 0
            Try
                Pos = MaDate.IndexOf("/")
                Jour = MaDate.Substring(0, Pos)
                Pos += 1
                ' This is the same split as FromString. If the second slash is missing, IndexOf
                ' gives -1, the length goes negative and Substring throws, which yields False.
                Mois = MaDate.Substring(Pos, MaDate.IndexOf("/", Pos) - Len(Jour) - 1)
                Annee = MaDate.Substring(MaDate.IndexOf("/", Pos) + 1)
                MyDate = New Date(Annee, Mois, Jour)
            Catch ex As Exception
                Return False
            End Try
            Return True
        End Function

        Public Function FromString(ByVal Valeur As String) As Date
            Dim Jour As Integer = 0
            Dim Mois As Integer = 0
            Dim Annee As Integer = 0
            Dim Jour_Texte As String
            Dim Pos As Integer = 0

            ' Invalid text returns today's date at midnight, so a caller cannot tell it from a
            ' real entry of today.
            If Is_Date(Valeur) = False Then
                Return Today
            End If

            Try
                Pos = Valeur.IndexOf("/")
                Jour = Valeur.Substring(0, Pos)
                Jour_Texte = Valeur.Substring(0, Pos)
                Pos += 1
                Mois = Valeur.Substring(Pos, Valeur.IndexOf("/", Pos) - Len(Jour_Texte) - 1)
                Annee = Valeur.Substring(Valeur.IndexOf("/", Pos) + 1)
                Return New Date(Annee, Mois, Jour)
            Catch ex As Exception
                Return Today
            End Try
        End Function

        ''' <summary>
        ''' For example "05/03/2024" becomes "2024-03-05", and unparsable text yields today's date
        ''' in that form.
        ''' </summary>
        Public Function SQL(ByVal Valeur As String) As String
            Return SQL(FromString(Valeur))
        End Function
        Public Function SQL(ByVal Valeur As Date) As String
            Return Strings.Format(Valeur, "yyyy-MM-dd")
        End Function
    End Module
End Namespace
