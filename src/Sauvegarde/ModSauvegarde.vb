Imports MimeNex.Variables

Namespace Sauvegarde
Public Module ModSauvegarde

    ''' <summary>Sauvegarde du dossier des données dans un fichier choisi par l'utilisateur</summary>
    Public Sub Sauvegarder()
        Dim Fichier As String = Fichiers.Selecteur.Enregistrer.ModFichier_Selecteur_Enregistrer.Fichier( _
            "Sauvegarde " & Now.ToString("yyyy-MM-dd") & "." & SAUVEGARDE_Extension, "Sauvegarde", SAUVEGARDE_Extension, _
            "Sauvegarder les données...")
        If Fichier = "" Then Exit Sub
        Try
            Sauvegarder(Fichier)
        Catch ex As Exception
            MsgBox("Une erreur s'est produite lors de la sauvegarde : " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Allarex-Chèque")
            Exit Sub
        End Try
        MsgBox("La sauvegarde a été effectuée.", MsgBoxStyle.Information, "Allarex-Chèque")
    End Sub

    ''' <summary>Compresse tout le dossier des données (base et signature) dans Fichier, avec le mot de passe des sauvegardes.</summary>
    Public Sub Sauvegarder(ByVal Fichier As String)
        Dim Zip As New clsZip(Fichier, SAUVEGARDE_Password)
        Zip.AddFolder(Fichiers.ModFichier.DataFolderGet())
        Zip.CreateZip()
    End Sub

    ''' <summary>Restauration d'une sauvegarde choisie par l'utilisateur, après confirmation</summary>
    Public Sub Restaurer()
        Dim Fichier As String = Fichiers.Selecteur.Ouvrir.ModFichier_Selecteur_Ouvrir.Fichier( _
            "Sauvegarde", SAUVEGARDE_Extension, "Veuillez choisir la sauvegarde à restaurer...")
        If Fichier = "" Then Exit Sub
        If MsgBox("Les données actuelles vont être remplacées par celles de la sauvegarde." & vbCrLf & _
                  "Voulez-vous continuer ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Allarex-Chèque") = MsgBoxResult.No Then Exit Sub
        Restaurer(Fichier)
        MsgBox("La restauration a été effectuée.", MsgBoxStyle.Information, "Allarex-Chèque")
    End Sub

    ''' <summary>Extrait la sauvegarde Fichier par-dessus le dossier des données.</summary>
    Public Sub Restaurer(ByVal Fichier As String)
        Dim Zip As New clsZip(Fichier, SAUVEGARDE_Password)
        Zip.ExtractAll(Fichiers.ModFichier.DataFolderGet())
    End Sub

End Module
End Namespace
