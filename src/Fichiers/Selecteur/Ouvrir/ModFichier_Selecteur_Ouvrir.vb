Imports System.Windows.Forms

Namespace Fichiers.Selecteur.Ouvrir
    ''' <summary>
    ''' Wraps the Windows Forms open-file dialog in four functions. Each one builds its own
    ''' OpenFileDialog, sets its filter and title, shows it modally, then disposes it. No state is
    ''' shared between calls, so they can be made in any order. Fichier and Fichier_Multiple build
    ''' the filter from the caller's label and extension, while Image and Excel use fixed filters. A
    ''' dialog closed without OK leaves the initial empty string or empty array as the result, which
    ''' callers can test to detect that nothing was chosen.
    ''' </summary>
    Public Module ModFichier_Selecteur_Ouvrir

        ''' <summary>
        ''' Pass Extension without a dot or star, for example "csv", because it is placed after "*."
        ''' in the filter.
        ''' </summary>
        Public Function Fichier(ByVal Format As String, ByVal Extension As String, Optional ByVal Titre As String = "") As String
            Dim Sel As String = ""
            Dim OFD As New OpenFileDialog
            OFD.AutoUpgradeEnabled = True
            OFD.AddExtension = True
            ' These two checks make the dialog itself refuse names that don't exist, so a
            ' non-empty result names a file that existed when it was picked.
            OFD.CheckFileExists = True
            OFD.CheckPathExists = True
            ' The filter text is "label|pattern". Returns "" if the dialog is cancelled.
            OFD.DefaultExt = "Fichiers " & Format & " (*." & Extension & ")|*." & Extension & ""
            ' With Format "CSV" and Extension "csv" this gives "Fichiers CSV (*.csv)|*.csv", where
            ' the text before the bar is shown and the pattern after it limits the listing.
            OFD.Filter = "Fichiers " & Format & " (*." & Extension & ")|*." & Extension & ""
            OFD.Multiselect = False
            OFD.ShowHelp = False
            ' An empty Titre, including the default, falls back to a title built from Format.
            If Titre = "" Then
                OFD.Title = "Veuillez choisir un fichier " & Format & "..."
            Else
                OFD.Title = Titre
            End If

            If OFD.ShowDialog = Windows.Forms.DialogResult.OK Then
                Sel = OFD.FileName
            End If

            ' FileName has already been copied into Sel, so the dialog is no longer needed after
            ' this point.
            OFD.Dispose()
            OFD = Nothing

            Return Sel
        End Function

        Public Function Image() As String
            Dim Sel As String = ""
            Dim OFD As New OpenFileDialog
            OFD.AutoUpgradeEnabled = True
            OFD.AddExtension = True
            OFD.CheckFileExists = True
            OFD.CheckPathExists = True
            ' *.jpeg is accepted even though the label lists only three types.
            OFD.DefaultExt = "Fichiers images (*.jpg;*.gif;*.png)|*.jpg;*.jpeg;*.gif;*.png"
            OFD.Filter = "Fichiers images (*.jpg;*.gif;*.png)|*.jpg;*.jpeg;*.gif;*.png"
            OFD.Multiselect = False
            OFD.ShowHelp = False
            OFD.Title = "Veuillez choisir une image..."

            ' Only OK copies the path; any other result keeps Sel empty.
            If OFD.ShowDialog = Windows.Forms.DialogResult.OK Then
                Sel = OFD.FileName
            End If

            OFD.Dispose()
            OFD = Nothing

            Return Sel
        End Function

        Public Function Excel() As String
            Dim Sel As String = ""
            Dim OFD As New OpenFileDialog
            OFD.AutoUpgradeEnabled = True
            OFD.AddExtension = True
            OFD.CheckFileExists = True
            OFD.CheckPathExists = True
            OFD.DefaultExt = "Fichiers Excel (*.xls;*.xlsx)|*.xls;*.xlsx"
            ' Three filter entries: both formats together, then .xls only, then .xlsx only. The
            ' first one is shown by default.
            OFD.Filter = "Fichiers Excel (*.xls;*.xlsx)|*.xls;*.xlsx|Fichiers Excel 97-XP (*.xls)|*.xls|Fichiers Excel 2007 (*.xlsx)|*.xlsx"
            OFD.ShowHelp = False
            OFD.Title = "Sélectionner un fichier Excel..."

            ' The chosen filter entry decides which extensions are listed, so the returned path
            ' may end in either .xls or .xlsx and callers must handle both.
            If OFD.ShowDialog = Windows.Forms.DialogResult.OK Then
                Sel = OFD.FileName
            End If

            OFD.Dispose()
            OFD = Nothing

            Return Sel
        End Function

        ''' <summary>
        ''' Returns an empty array, never Nothing, when the dialog is cancelled.
        ''' </summary>
        Public Function Fichier_Multiple(ByVal Format As String, ByVal Extension As String) As String()
            Dim OFD As New OpenFileDialog
            Dim Sel() As String = New String() {}
            OFD.AutoUpgradeEnabled = True
            OFD.AddExtension = True
            OFD.CheckFileExists = True
            OFD.CheckPathExists = True
            OFD.DefaultExt = "Fichiers " & Format & " (*." & Extension & ")|*." & Extension & ""
            OFD.Filter = "Fichiers " & Format & " (*." & Extension & ")|*." & Extension & ""
            ' With Multiselect on, the result is read from FileNames, which holds one full path
            ' per selected file, rather than from FileName.
            OFD.Multiselect = True
            OFD.ShowHelp = False
            ' There is no title parameter here, so the title is always built from Format.
            OFD.Title = "Veuillez choisir un fichier " & Format & "..."

            If OFD.ShowDialog = Windows.Forms.DialogResult.OK Then
                Sel = OFD.FileNames
            End If

            OFD.Dispose()
            OFD = Nothing

            Return Sel
        End Function

    End Module
End Namespace
