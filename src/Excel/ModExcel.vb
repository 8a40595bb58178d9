' Fills a combo box with the letters A to Z, each a ClsItem shown by Libelle and keyed by ID. The
' Aucun and Tous entries from eVariable can optionally go first.
Imports System.Windows.Forms
Imports MimeNex.Combo.ModCombo

Namespace Excel
    Friend Module ModExcel

        Public Sub Lettre_Combo_Peupler(ByVal Combo As ComboBox, Optional ByVal AddAucun As Boolean = False, Optional ByVal AddTous As Boolean = False)
            Combo.BeginUpdate()
            Combo.Items.Clear()
            Combo.DisplayMember = "Libelle"
            Combo.ValueMember = "ID"

            If AddAucun = True Then
                Combo.Items.Add(New ClsItem(eVariable.Aucun, Variable_GetLibelle(eVariable.Aucun, eGenre.Feminin)))
            End If
            If AddTous = True Then
                Combo.Items.Add(New ClsItem(eVariable.Tous, Variable_GetLibelle(eVariable.Tous, eGenre.Feminin)))
            End If
            ' Codes 65 to 90 are A to Z. IDs start at 0, so A is 0 and Z is 25.
            For I As Integer = 65 To 90
                Combo.Items.Add(New ClsItem(I - 65, CStr(Chr(I))))
            Next
            Combo.EndUpdate()
        End Sub

    End Module
End Namespace
