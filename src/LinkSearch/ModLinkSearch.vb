Namespace LinkSearch
Public Module ModLinkSearch

    ''' <summary>Réponse de frmLINKLABEL_Search, lue dans son champ Result.</summary>
    Public Enum eResult
        Annuler = 0
        Selection = 1
        Ajout = 2
        Modifier = 3
        Supprimer = 4
    End Enum

End Module
End Namespace
