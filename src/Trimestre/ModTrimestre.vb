' Maps a date or a month number to its quarter, either as a French label or as a number from 1 to
' 4.
Namespace Trimestre
    Public Module ModTrimestre
        Public Function Libelle_Get(ByVal Valeur As Date) As String
            Return Libelle_Get(Valeur.Month)
        End Function
        Public Function Libelle_Get(ByVal Mois As Integer) As String
            ' Months 1–3 give the first quarter, 4–6 the second and 7–9 the third. Anything from
            ' 10 up, even above 12, gives the fourth, and zero or negatives the first; for example
            ' 6 gives "2nd Trimestre".
            Select Case Mois
                Case Is < 4
                    Return "1er Trimestre"
                Case Is < 7
                    Return "2nd Trimestre"
                Case Is < 10
                    Return "3ème Trimestre"
                Case Else
                    Return "4ème Trimestre"
            End Select
        End Function
        Public Function Numero_Get(ByVal Valeur As Date) As Integer
            Select Case Valeur.Month
                Case Is < 4
                    Return 1
                Case Is < 7
                    Return 2
                Case Is < 10
                    Return 3
                Case Else
                    Return 4
            End Select
        End Function
    End Module
End Namespace
