Public Class frmVERSO_Enregistrer
    ''' <summary>Vide le nom ; un nom déjà pris par un modèle actif le remplace (ModVERSO.Enregistrer).</summary>
    Public Sub Init()
        txtVERSO_Nom.Text = ""
    End Sub
End Class
