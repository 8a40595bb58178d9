' Shows a save-file dialog and returns the path the user picks. There is a generic version for any
' format and extension, and two fixed versions for .xls/.xlsx and .pdf files. Each function builds
' its own dialog, sets its filter and title, shows it modally, and disposes it before returning.
' The result keeps its initial value unless the user confirms with OK.
Namespace Fichiers.Selecteur.Enregistrer
''' <summary>
''' Sélection d'un fichier à sauvegarder
''' </summary>
''' <remarks></remarks>
Public Module ModFichier_Selecteur_Enregistrer
    ''' <summary>
    ''' Sélecteur d'enregistrement vers un fichier
    ''' </summary>
    ''' <param name="Fichier_Nom">Nom par défaut</param>
    ''' <param name="Titre">Titre de la boite de dialogue</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Fichier(ByVal Fichier_Nom As String, _
                          ByVal Format As String, _
                          ByVal Extension As String, _
                   Optional ByVal Titre As String = "") As String
        Dim Selection As SaveFileDialog
        Dim Sauvegarde As String = ""

        Selection = New SaveFileDialog
        Selection.AutoUpgradeEnabled = True
        Selection.AddExtension = True
        Selection.FileName = Fichier_Nom
        ' CheckPathExists makes the dialog reject a path whose folder does not exist.
        Selection.CheckPathExists = True
        Selection.DefaultExt = "Fichiers " & Format & " (*." & Extension & ")|*." & Extension & ""
        ' The filter is a single entry built from the arguments; for example, Format "Texte" and
        ' Extension "txt" give "Fichiers Texte (*.txt)|*.txt".
        Selection.Filter = "Fichiers " & Format & " (*." & Extension & ")|*." & Extension & ""
        Selection.ShowHelp = False
        ' When Titre is omitted or empty, the title is built from Format instead, for example
        ' "Sauvegarder un fichier Texte...".
        If Titre = "" Then
            Selection.Title = "Sauvegarder un fichier " & Format & "..."
        Else
            Selection.Title = Titre
        End If
        ' ShowDialog blocks until the dialog closes, and only OK copies the chosen path, so
        ' cancelling returns Sauvegarde unchanged.
        If Selection.ShowDialog() = DialogResult.OK Then
            Sauvegarde = Selection.FileName
        End If
        Selection.Dispose()
        Selection = Nothing
        Return Sauvegarde
    End Function

    ''' <summary>
    ''' Sélecteur d'enregistrement d'un fichier Excel
    ''' </summary>
    ''' <param name="Fichier_Nom">Nom par défaut</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Excel(ByVal Fichier_Nom As String) As String
        Dim Selection As SaveFileDialog
        Dim Sauvegarde As String = ""

        Selection = New SaveFileDialog
        Selection.AutoUpgradeEnabled = True
        Selection.AddExtension = True
        Selection.FileName = Fichier_Nom
        Selection.CheckPathExists = True
        Selection.DefaultExt = "Fichiers Excel (*.xls;*.xlsx)|*.xls;*.xlsx"
        ' Three entries: the first accepts both extensions and is preselected, while the other two
        ' each allow a single extension.
        Selection.Filter = "Fichiers Excel (*.xls;*.xlsx)|*.xls;*.xlsx|Fichiers Excel 97-XP (*.xls)|*.xls|Fichiers Excel 2007 (*.xlsx)|*.xlsx"
        Selection.ShowHelp = False
        Selection.Title = "Sauvegarder vers un fichier Excel..."
        If Selection.ShowDialog() = DialogResult.OK Then
            Sauvegarde = Selection.FileName
        End If
        Selection.Dispose()
        Selection = Nothing
        Return Sauvegarde
    End Function

    ''' <summary>
    ''' Sélecteur d'enregistrement d'un fichier Pdf
    ''' </summary>
    ''' <param name="Fichier_Nom">Nom uniquement du fichier (par défaut)</param>
    ''' <returns>Le chemin et le nom du nouveau fichier</returns>
    ''' <remarks></remarks>
    Public Function Pdf(ByVal Fichier_Nom As String) As String
        Dim Selection As SaveFileDialog
        Dim Sauvegarde As String = ""

        Selection = New SaveFileDialog
        Selection.AutoUpgradeEnabled = True
        Selection.AddExtension = True
        Selection.FileName = Fichier_Nom
        Selection.CheckPathExists = True
        Selection.DefaultExt = "Fichiers Acrobat Reader (*.pdf)|*.pdf"
        Selection.Filter = "Fichiers Acrobat Reader (*.pdf)|*.pdf"
        Selection.ShowHelp = False
        Selection.Title = "Sauvegarder vers un fichier Acrobat Reader (pdf)..."
        If Selection.ShowDialog() = DialogResult.OK Then
            Sauvegarde = Selection.FileName
        End If
        ' The dialog is disposed only after its FileName has been copied into Sauvegarde, which is
        ' all the caller receives.
        Selection.Dispose()
        Selection = Nothing
        Return Sauvegarde
    End Function

End Module
End Namespace
