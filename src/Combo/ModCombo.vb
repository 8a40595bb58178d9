' Fills and reads ComboBoxes whose items are ClsItem objects pairing an ID with a label. Peupler
' takes or builds a SELECT and clears the combo. It can put sentinel items first, with labels from
' Variable_GetLibelle in masculine or feminine form, then adds one item per row read through the
' caller's ClsDatabase_Access_2003. The table-name overload derives its columns from the
' convention Table_ID, Table_Nom and Table_Inactif and passes them to the two-column overload.
' Selectionner and Dupliquer then work on the filled items, by ID or by copying them.
Imports MimeNex.Chaine

Namespace Combo
Public Module ModCombo
    ''' <summary>
    ''' Sentinel IDs share the ID space with database rows, so code reading an item's ID must treat
    ''' 0, -1 and -2 as these choices.
    ''' </summary>
    Public Enum eVariable
        Vide = 0
        Aucun = -1
        Tous = -2
    End Enum

    Public Enum eGenre
        Masculin = 0
        Feminin = 1
    End Enum

    ''' <summary>
    ''' Picks the label by genre, then by value; for example, Tous with Feminin gives
    ''' "&lt;Toutes&gt;". Vide and any unmatched case give an empty string.
    ''' </summary>
    Public Function Variable_GetLibelle(Variable As eVariable, Optional Genre As eGenre = eGenre.Masculin) As String
        If Genre = eGenre.Masculin Then
            Select Case Variable
                Case eVariable.Aucun
                    Return "<Aucun>"
                Case eVariable.Tous
                    Return "<Tous>"
                Case eVariable.Vide
                    Return ""
            End Select

        ElseIf Genre = eGenre.Feminin Then
            Select Case Variable
                Case eVariable.Aucun
                    Return "<Aucune>"
                Case eVariable.Tous
                    Return "<Toutes>"
                Case eVariable.Vide
                    Return ""
            End Select
        End If

        Return ""
    End Function

    ''' <summary>
    ''' Scans in order and selects the first item with that ID. Every item must be a ClsItem or the
    ''' cast throws. Returns False and leaves the selection unchanged when nothing matches.
    ''' </summary>
    Public Function Selectionner(Combo As ComboBox, ID As Long) As Boolean
        Dim Cpt As Integer
        For Cpt = 0 To Combo.Items.Count - 1
            If CType(Combo.Items(Cpt), ClsItem).ID = ID Then
                Combo.SelectedIndex = Cpt
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' For Table "Client" this runs SELECT Client_ID, Client_Nom FROM Client WHERE Client_Inactif=0
    ''' ORDER BY Client_Nom.
    ''' </summary>
    Public Sub Peupler(ByVal Combo As ComboBox, ByVal Table As String, ByVal DB As ClsDatabase_Access_2003, Optional ByVal Genre As eGenre = eGenre.Masculin, Optional ByVal AddVide As Boolean = False, Optional ByVal AddAucun As Boolean = False, Optional ByVal AddTous As Boolean = False)
        Dim SQL As String = ""
        SQL = "SELECT " & Table & "_ID, " & Table & "_Nom "
        SQL &= "FROM " & Table & " "
        SQL &= "WHERE " & Table & "_Inactif=0 "
        SQL &= "ORDER BY " & Table & "_Nom"
        Peupler(Combo, SQL, Table & "_ID", Table & "_Nom", DB, Genre, AddVide, AddAucun, AddTous)
    End Sub

    Public Sub Peupler(ByVal Combo As ComboBox, ByVal SQL As String, ByVal Champ_ID As String, ByVal Champ_Nom As String, ByVal DB As ClsDatabase_Access_2003, Optional ByVal Genre As eGenre = eGenre.Masculin, Optional ByVal AddVide As Boolean = False, Optional ByVal AddAucun As Boolean = False, Optional ByVal AddTous As Boolean = False)
        DB.SQL = SQL

        ' BeginUpdate and EndUpdate must pair so that the combo repaints once, after all items are
        ' in.
        Combo.BeginUpdate()

        Combo.Items.Clear()
        Combo.DisplayMember = "Libelle"
        Combo.ValueMember = "ID"

        ' Sentinels go in before any row, always in the order Vide, Aucun, Tous.
        If AddVide = True Then Combo.Items.Add(New ClsItem(eVariable.Vide, Variable_GetLibelle(eVariable.Vide, Genre)))
        If AddAucun = True Then Combo.Items.Add(New ClsItem(eVariable.Aucun, Variable_GetLibelle(eVariable.Aucun, Genre)))
        If AddTous = True Then Combo.Items.Add(New ClsItem(eVariable.Tous, Variable_GetLibelle(eVariable.Tous, Genre)))

        DB.Reader()
        Do While DB.Reader_Next = True
            Combo.Items.Add(New ClsItem(DB.Read(Champ_ID), DB.Read(Champ_Nom)))
        Loop
        ' The reader is closed before returning so that the same DB can run another query.
        DB.Reader_Close()

        Combo.EndUpdate()
    End Sub

    ''' <summary>
    ''' Works like the two-column overload, except that each label is built by Format_Code from the
    ''' code and name columns.
    ''' </summary>
    Public Sub Peupler(ByVal Combo As ComboBox, ByVal SQL As String, ByVal Champ_ID As String, ByVal Champ_Code As String, ByVal Champ_Nom As String, ByVal DB As ClsDatabase_Access_2003, Optional ByVal Genre As eGenre = eGenre.Masculin, Optional ByVal AddVide As Boolean = False, Optional ByVal AddAucun As Boolean = False, Optional ByVal AddTous As Boolean = False)
        DB.SQL = SQL

        Combo.BeginUpdate()

        Combo.Items.Clear()
        Combo.DisplayMember = "Libelle"
        Combo.ValueMember = "ID"

        If AddVide = True Then Combo.Items.Add(New ClsItem(eVariable.Vide, Variable_GetLibelle(eVariable.Vide, Genre)))
        If AddAucun = True Then Combo.Items.Add(New ClsItem(eVariable.Aucun, Variable_GetLibelle(eVariable.Aucun, Genre)))
        If AddTous = True Then Combo.Items.Add(New ClsItem(eVariable.Tous, Variable_GetLibelle(eVariable.Tous, Genre)))

        DB.Reader()
        Do While DB.Reader_Next = True
            Combo.Items.Add(New ClsItem(DB.Read(Champ_ID), Format_Code(DB.Read(Champ_Code), DB.Read(Champ_Nom))))
        Loop
        DB.Reader_Close()

        Combo.EndUpdate()
    End Sub

    ''' <summary>
    ''' Clears Destination, then adds each source item object, so both combos list the same items in
    ''' the same order.
    ''' </summary>
    Public Sub Dupliquer(Source As ComboBox, Destination As ComboBox)
        Dim Cpt As Integer

        Destination.BeginUpdate()

        Destination.Items.Clear()
        Destination.DisplayMember = "Libelle"
        Destination.ValueMember = "ID"

        For Cpt = 0 To Source.Items.Count - 1
            Destination.Items.Add(Source.Items(Cpt))
        Next

        ' Copied only after the items exist, so the index points at the matching item; -1 carries
        ' over as no selection.
        Destination.SelectedIndex = Source.SelectedIndex

        Destination.EndUpdate()
    End Sub
End Module
End Namespace
