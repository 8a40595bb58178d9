' Finds the start of a date's week and tests for weekends, counting days from the system's first
' day of week.
Namespace Jour
    Public Module ModJour
        Public Function Lundi_Get(ByVal Valeur As Date) As Date
            ' Goes back weekday - 1 days and keeps the time of day.
            Return DateAdd(DateInterval.Day, (DatePart(DateInterval.Weekday, Valeur, Microsoft.VisualBasic.FirstDayOfWeek.System, Microsoft.VisualBasic.FirstWeekOfYear.Jan1) - 1) * -1, Valeur)
        End Function
        Public Function WeekEnd_Is(ByVal Valeur As Date) As Boolean
            Select Case Weekday(Valeur, FirstDayOfWeek.System)
                Case 7 : Return True
                Case 6 : Return True
                Case Else : Return False
            End Select
        End Function
    End Module
End Namespace
