' Gives week numbers and weekday numbers counted from the system's first day, with week 1 holding
' January 1, and also French day names.
Namespace Semaine
    Public Module ModSemaine
        Public Function Semaine_Get(ByVal Valeur As Date) As Integer
            Return DatePart(DateInterval.WeekOfYear, Valeur, Microsoft.VisualBasic.FirstDayOfWeek.System, Microsoft.VisualBasic.FirstWeekOfYear.Jan1)
        End Function
        Public Function Jour_Num_Get(ByVal Valeur As Date) As Integer
            Return Weekday(Valeur, FirstDayOfWeek.System)
        End Function
        Public Function Jour_Nom_Get(ByVal Num As Integer) As String
            ' Both 0 and 7 give Dimanche, so numbers 1 to 7 from a Monday-first Jour_Num_Get map
            ' to Lundi through Dimanche. Any other value returns "".
            Select Case Num
                Case 0 : Return "Dimanche"
                Case 1 : Return "Lundi"
                Case 2 : Return "Mardi"
                Case 3 : Return "Mercredi"
                Case 4 : Return "Jeudi"
                Case 5 : Return "Vendredi"
                Case 6 : Return "Samedi"
                Case 7 : Return "Dimanche"
                Case Else : Return ""
            End Select
        End Function
    End Module
End Namespace
