Imports System.IO

Namespace Fichiers
    Public Module ModFichier

        Public Sub Executer(ByVal Fichier As String)
            Try
                ' Process.Start opens the file with its associated program. A failure shows a
                ' message instead of throwing.
                ' Mono ne confie pas un document à xdg-open : on l'appelle nous-mêmes (un .exe est lancé tel quel).
                If Environment.OSVersion.Platform = PlatformID.Unix AndAlso Not Fichier.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then System.Diagnostics.Process.Start("xdg-open", """" & Fichier & """") Else System.Diagnostics.Process.Start(Fichier)
            Catch ex As Exception
                MsgBox("Impossible d'ouvrir le fichier '" & Fichier & "' : " & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Replaces characters Windows forbids in file names. '\' and '/' are replaced too, so pass
        ''' only a name, not a path.
        ''' </summary>
        Public Function Format(ByVal Fichier As String) As String
            Format = Fichier
            Format = Replace(Format, "/", "_")
            Format = Replace(Format, "\", "_")
            Format = Replace(Format, ":", "_")
            Format = Replace(Format, "|", "_")
            Format = Replace(Format, "*", "_")
            Format = Replace(Format, "?", "_")
            Format = Replace(Format, """", "_")
            Format = Replace(Format, "<", "_")
            Format = Replace(Format, ">", "_")
        End Function

        ' Retourne le dossier de sauvegarde dans AppData\Local\Editeur\Logiciel\Data
        ' Ou dans le dossier du logiciel dans un dossier Data
        Public Function DataFolderGet() As String
            Dim Dossier As String = ""

            ' If a Data folder sits next to the executable, it is used (portable mode). Otherwise
            ' the folder is under LocalApplicationData. The folder is not created here, and the
            ' returned path has no trailing '\'.
            If Directory.Exists(Application.StartupPath & "\Data") = False Then
                Dossier = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData)
                Dossier &= "\" & General.ModGeneral.Logiciel_Editeur
                Dossier &= "\" & General.ModGeneral.Logiciel_Nom
                Dossier &= "\Data"
            Else
                Dossier = Application.StartupPath
                Dossier &= "\Data"
            End If

            Return Dossier
        End Function

    End Module
End Namespace
