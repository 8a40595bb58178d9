Public Class frmORDRE_Modifier
    ''' <summary>Remplit la feuille avec le bénéficiaire ; OK et Annuler ferment avec leur DialogResult.</summary>
    Public Sub Init(ByVal Data As ORDRE.sData)
        txtORDRE_Nom.Text = Data.ORDRE_Nom
    End Sub
End Class
