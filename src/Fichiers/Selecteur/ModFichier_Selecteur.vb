' Asks the user for a folder and returns it with a trailing backslash, or an empty string when the
' dialog is not confirmed.
Imports System.Windows.Forms

Namespace Fichiers.Selecteur
    Public Module ModFichier_Selecteur

        Public Function Dossier(ByVal DefaultPath As String, Optional ByVal Description As String = "", Optional ByVal Show_NewDir As Boolean = True) As String
            Dim Path As String = ""
            Dim FBD As New FolderBrowserDialog

            If Description = "" Then
                Description = "Veuillez sélectionner un dossier : "
            End If

            FBD.SelectedPath = DefaultPath
            FBD.ShowNewFolderButton = Show_NewDir
            FBD.Description = Description

            If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then
                Path = FBD.SelectedPath
                ' With the trailing backslash, a file name can be appended to the result directly.
                If Path.EndsWith("\") = False Then
                    Path &= "\"
                End If
            End If

            ' The dialog is disposed on both paths, confirmed or not.
            FBD.Dispose()
            FBD = Nothing

            Return Path
        End Function

    End Module
End Namespace
