Namespace Licence
Public Module ModLicence

    ''' <summary>
    ''' Indique si le logiciel tourne en version d'évaluation. Cette version ne contient aucun
    ''' enregistrement de licence : elle est donc toujours la version d'évaluation, et l'écran
    ''' d'accueil frmDEBRIDAGE_Accueil s'affiche à chaque démarrage.
    ''' </summary>
    Public Function Demo_Is() As Boolean
        Return True
    End Function

End Module
End Namespace
