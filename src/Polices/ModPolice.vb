Namespace Polices
Public Module ModPolice
    ''' <summary>
    ''' Shows a modal font dialog preset to Police. Cancel returns Police unchanged.
    ''' </summary>
    Public Function Selecteur(Police As Font) As Font
        Dim selecteur_police As New FontDialog

        selecteur_police.ShowHelp = False
        selecteur_police.Font = Police

        If selecteur_police.ShowDialog() = DialogResult.OK Then
            Police = selecteur_police.Font
        End If

        selecteur_police.Dispose()
        selecteur_police = Nothing
        Return Police
    End Function
End Module
End Namespace
