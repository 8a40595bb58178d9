' A drop-down picker that opens over a LinkLabel. Init runs a query, fills the grid TabData,
' shrinks the form to fit the rows, and preselects the row or rows whose ID matches the label's
' Tag. The user filters through txtRechercher and picks with a click, a double-click, Enter or a
' button. Every exit ends in Fermer, which writes the chosen text and ID list back into the
' label's Text and Tag, sets Result and closes the form. Init must run before any handler that
' closes the form, because those handlers read Objet.
Imports System.Runtime.InteropServices

Public Class frmLINKLABEL_Search
    ''' <summary>
    ''' Stays Annuler unless Fermer stores another value, so a caller reads it after the dialog
    ''' returns.
    ''' </summary>
    Public Result As LinkSearch.eResult = LinkSearch.eResult.Annuler
    ''' <summary>
    ''' The LinkLabel given to Init. Its Tag is read for preselection and for Cancel, and Fermer
    ''' overwrites both its Text and its Tag.
    ''' </summary>
    Private Objet As LinkLabel
    ''' <summary>
    ''' Screen cursor position at the previous step of a resize drag on picAgrandir.
    ''' </summary>
    Private Mouse_Position As Point

    ''' <summary>
    ''' Set once by Init. When true, a boolean "MULTIPLE" column sits before the data columns, so
    ''' each data field is written one column to the right.
    ''' </summary>
    Private AllowMultiple As Boolean

    <DllImport("user32", EntryPoint:="PostMessageA", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)> _
    Private Shared Function PostMessage(ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    End Function

    Private Const WA_INACTIVE As Integer = 0
    Private Const WM_ACTIVATE As Integer = &H6
    Private Const WM_CLOSE As Integer = &H10

    Private WithEvents mobjSubclassing As SubClassing
    ''' <summary>
    ''' Sliding window of the last three hooked messages, each stored as "Msg_WParam", with the
    ''' oldest at index 0.
    ''' </summary>
    Private Hook_History(2) As String

    ''' <summary>
    ''' Shifts the window before storing the new message. When the three stored entries match the
    ''' fixed sequence, it acts exactly like the Cancel button.
    ''' </summary>
    Private Sub mobjSubclassing_CallBackProc(ByRef m As System.Windows.Forms.Message) Handles mobjSubclassing.CallBackProc
        Hook_History(0) = Hook_History(1)
        Hook_History(1) = Hook_History(2)
        Hook_History(2) = CStr(m.Msg) & "_" & CStr(m.WParam.ToInt32)

        If Hook_History(0) = "70_0" And Hook_History(1) = "134_0" And Hook_History(2) = "134_1" Then
            cmdAnnuler_Click(Nothing, Nothing)

        End If
    End Sub

    Private Sub frmLINKLABEL_Search_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Hooks the form's own window. The handle is available by the time Load fires.
        mobjSubclassing = New SubClassing(Me.Handle)
    End Sub

    Private Sub frmLINKLABEL_Search_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Releasing the hook before the window goes away stops further callbacks into a closing
        ' form.
        mobjSubclassing.ReleaseHandle()
        mobjSubclassing = Nothing
    End Sub
    ''' <summary>
    ''' Sender.Tag must hold the current ID, or a comma list of IDs when pAllowMultiple is set. The
    ''' Add* flags only show or hide the matching buttons.
    ''' </summary>
    Public Sub Init(ByVal Sender As LinkLabel, _
                    ByVal SQL_or_Table As String, _
                    Optional ByVal AddTous As Boolean = False, _
                    Optional ByVal AddAucun As Boolean = False, _
                    Optional ByVal AddAjouter As Boolean = False, _
                    Optional ByVal AddModifier As Boolean = False, _
                    Optional ByVal AddSupprimer As Boolean = False, _
                    Optional ByVal pAllowMultiple As Boolean = False)

        Cursor.Current = Cursors.WaitCursor
        Objet = Sender
        AllowMultiple = pAllowMultiple

        ' PointToScreen(Location) equals the label's screen origin plus Location, so subtracting
        ' Top and Left leaves the origin itself. Example: a label at (10,40) in a parent whose
        ' client area starts at screen (200,300) gives (220,380) − (10,40) = (210,340).
        Me.Top = Objet.PointToScreen(Objet.Location).Y - Objet.Top
        Me.Left = Objet.PointToScreen(Objet.Location).X - Objet.Left

        Me.Width = Objet.Width

        cmdSELECTIONNER_Tous.Visible = AddTous
        cmdSELECTIONNER_Aucun.Visible = AddAucun
        cmdAjouter.Visible = AddAjouter
        cmdModifier.Visible = AddModifier
        cmdSupprimer.Visible = AddSupprimer

        Dim ClsDB As New ClsDatabase_Access_2003
        Dim Col As C1.Win.C1FlexGrid.Column
        Dim SQL As String = ""
        Dim Col_i As Integer = 0, Col_j As Integer = 0, Row_i As Integer = 0
        Dim FieldType As String

        Dim HT As Integer

        Dim INT_32 As Integer = 0
        Dim INT_64 As Long = 0
        Dim Type_Decimal As Decimal = 0
        Dim type_DTP As Date = Now
        Dim Type_Bool As Boolean = False
        Dim type_Str As String = ""

        ' Any text not starting with "select", in any case, is taken as a table name. "Client"
        ' builds SELECT Client_ID, Client_Nom FROM Client WHERE Client_Inactif=0 ORDER BY
        ' Client_Nom. Either way, the first field must be the ID and the second the label, because
        ' they are renamed ID and Nom.
        If SQL_or_Table.ToLower.StartsWith("select") = False Then
            SQL = "SELECT " & SQL_or_Table & "_ID, " & SQL_or_Table & "_Nom "
            SQL &= "FROM " & SQL_or_Table & " "
            SQL &= "WHERE " & SQL_or_Table & "_Inactif=0 "
            SQL &= "ORDER BY " & SQL_or_Table & "_Nom"
        Else
            SQL = SQL_or_Table
        End If

        With TabData
            .BeginInit()
            ' Drops the data rows and keeps the fixed header rows.
            .Rows.Count = .Rows.Fixed

            ClsDB.SQL = SQL
            ClsDB.Reader()
            Do While ClsDB.Reader_Next = True
                ' Columns are built only while no data row exists yet, that is on the first
                ' record. A query with no results adds no columns here.
                If .Rows.Count = .Rows.Fixed Then 'Charger les entêtes de colonnes
                    If AllowMultiple Then
                        Col = .Cols.Add
                        Col.AllowSorting = False
                        Col.AllowResizing = False
                        Col.AllowDragging = False
                        Col.AllowEditing = True
                        Col.Width = 20
                        .AllowEditing = True
                        Col.Name = "MULTIPLE"
                        Col.DataType = Type_Bool.GetType
                        Col.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    End If
                    For Col_j = 0 To ClsDB.dbRead.FieldCount - 1
                        Col = .Cols.Add
                        Col.AllowSorting = False
                        Col.AllowResizing = False
                        Col.AllowDragging = False
                        Col.AllowEditing = False

                        Col.Name = ClsDB.dbRead.GetName(Col_j)
                        ' Column 0 becomes the hidden "ID" column and column 1 becomes "Nom". The
                        ' rest of the form looks them up by these names.
                        If Col_j = 0 Then
                            Col.Visible = False
                            Col.Name = "ID"
                        ElseIf Col_j = 1 Then
                            Col.Name = "Nom"
                        End If
                        ' Matches on the full type name, such as "System.Int32". Decimal gets the
                        ' "N2" format, Date gets the short-date "d" format, and every unmatched
                        ' type is shown as String.
                        FieldType = ClsDB.dbRead.GetFieldType(Col_j).ToString
                        If FieldType = INT_32.GetType.ToString Then
                            Col.DataType = INT_32.GetType
                            Col.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                        ElseIf FieldType = INT_64.GetType.ToString Then
                            Col.DataType = INT_64.GetType
                            Col.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                        ElseIf FieldType = Type_Decimal.GetType.ToString Then
                            Col.DataType = Type_Decimal.GetType
                            Col.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

                            Col.Format = "N2"
                        ElseIf FieldType = type_DTP.GetType.ToString Then
                            Col.DataType = type_DTP.GetType
                            Col.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

                            Col.Format = "d"
                        Else
                            Col.DataType = type_Str.GetType
                            Col.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

                        End If
                    Next
                End If
                .Rows.Count += 1
                ' In multiple mode each row starts unchecked, and field i goes into column i+1,
                ' after the MULTIPLE column.
                If AllowMultiple Then
                    .Item(Row_i, "MULTIPLE") = False
                    For Col_i = 0 To ClsDB.dbRead.FieldCount - 1
                        .Item(Row_i, Col_i + 1) = ClsDB.dbRead.Item(Col_i)
                    Next
                Else
                    For Col_i = 0 To ClsDB.dbRead.FieldCount - 1
                        .Item(Row_i, Col_i) = ClsDB.dbRead.Item(Col_i)
                    Next
                End If
                Row_i += 1

            Loop

            ClsDB.Reader_Close()
            .EndInit()
            .AutoSizeCols()
            .AutoSizeRows()
            TabData.Refresh()
            ' Adds up the displayed heights of every row, headers included. If the total is below
            ' the grid's visible height, the form shrinks by the gap. For example, 300 visible
            ' minus 120 used removes 180 pixels.
            HT = 0
            For Row_i = 0 To .Rows.Count - 1
                HT += .Rows(Row_i).HeightDisplay
            Next

            If HT < TabData.DisplayRectangle.Height Then
                Me.Height -= TabData.DisplayRectangle.Height - HT

                Dim DéplacerDeX As Integer

                ' Shifting every button by this distance puts cmdAnnuler 2 pixels left of where
                ' the hidden grip started.
                DéplacerDeX = picAgrandir.Left - cmdAnnuler.Left - 2
                picAgrandir.Visible = False

                'Déplacer les commandes
                cmdAjouter.Left += DéplacerDeX
                cmdModifier.Left += DéplacerDeX
                cmdSupprimer.Left += DéplacerDeX
                cmdSelectionner.Left += DéplacerDeX
                cmdAnnuler.Left += DéplacerDeX


            End If

            ' Val turns a non-numeric Tag into 0. The guard avoids a search on a grid without data
            ' rows.
            If AllowMultiple = False Then

                If .Rows.Count > .Rows.Fixed Then
                    Flexgrid.Selectionner(TabData, "ID", CLng(Val(Sender.Tag)))
                End If

            Else
                ' Each non-negative ID in the comma list checks the first row with that ID.
                ' Negative values are skipped. The cursor then goes to the first listed ID.
                Dim tabLng() As Long = Chaine.EnumerateurToArrayInt64(Sender.Tag, ",")
                For Col_i = 0 To tabLng.Length - 1
                    If tabLng(Col_i) >= 0 Then

                        For Row_i = 0 To .Rows.Count - 1
                            If .Item(Row_i, "ID") = tabLng(Col_i) Then
                                .Item(Row_i, "MULTIPLE") = True
                                Exit For
                            End If
                        Next
                    End If
                Next

                If tabLng.Length > 0 AndAlso .Rows.Count > .Rows.Fixed Then
                    Flexgrid.Selectionner(TabData, "ID", tabLng(0))
                End If
            End If

        End With

        ' Disposed only after the reader is closed and the grid is filled.
        ClsDB.Dispose()
        ClsDB = Nothing

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Enter picks, and in multiple mode it checks the current row first. Up and Down jump to the
    ''' next visible row and skip filtered ones; if none is found, the code falls through to the
    ''' filter. Escape cancels. Any other key refilters.
    ''' </summary>
    Private Sub txtRechercher_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtRechercher.KeyUp
        Dim Col_i As Integer, Row_i As Integer
        Dim Idx As Integer

        If e.KeyCode = Keys.Enter Then
            If AllowMultiple Then
                Row_i = TabData.Row
                If Row_i >= 0 Then
                    TabData.Item(Row_i, "MULTIPLE") = True
                    Selectionner()
                End If
            Else
                Selectionner()
            End If
            Exit Sub
        ElseIf e.KeyCode = Keys.Down Then
            For Row_i = TabData.Row + 1 To TabData.Rows.Count - 1
                If TabData.Rows(Row_i).Visible Then
                    TabData.Row = Row_i
                    Exit Sub
                End If
            Next
        ElseIf e.KeyCode = Keys.Up Then
            For Row_i = TabData.Row - 1 To TabData.Rows.Fixed Step -1
                If TabData.Rows(Row_i).Visible Then
                    TabData.Row = Row_i
                    Exit Sub
                End If
            Next
        ElseIf e.KeyCode = Keys.Escape Then
            cmdAnnuler_Click(Nothing, Nothing)
            Exit Sub
        End If

        ' Empty search text makes every row visible again.
        If txtRechercher.Text = "" Then
            TabData.BeginInit()
            For Row_i = 0 To TabData.Rows.Count - 1
                TabData.Rows(Row_i).Visible = True
            Next
            TabData.EndInit()
            TabData.Refresh()
            Exit Sub
        End If

        ' A row stays visible when any visible column, from Nom rightward, contains the text under
        ' a culture-aware, case-insensitive search. A non-matching column hides the row, but a
        ' later match shows it again. Idx keeps the first matching row, which becomes current, or
        ' −1 when nothing matches.
        TabData.BeginInit()
        Idx = -1
        For Row_i = 0 To TabData.Rows.Count - 1
            Col_i = TabData.Cols("Nom").Index
            For Col_i = Col_i To TabData.Cols.Count - 1
                If TabData.Cols(Col_i).Visible Then

                    If Convert.ToString(TabData.Item(Row_i, Col_i)).IndexOf(txtRechercher.Text, 0, StringComparison.CurrentCultureIgnoreCase) > -1 Then
                        TabData.Rows(Row_i).Visible = True
                        If Idx <> -1 Then
                            GoTo Next_Row
                        End If
                        Idx = Row_i

                        GoTo Next_Row
                    Else
                        TabData.Rows(Row_i).Visible = False

                    End If
                End If
            Next
Next_Row:
        Next
        TabData.EndInit()
        TabData.Refresh()
        TabData.Row = Idx
    End Sub

    ''' <summary>
    ''' In single mode a click picks at once. In multiple mode a click anywhere else toggles the
    ''' row's check, and the MULTIPLE cell itself is left to the grid's own editing, which Init
    ''' enabled.
    ''' </summary>
    Private Sub TabData_Click(sender As Object, e As System.EventArgs) Handles TabData.Click
        If TabData.Row < 0 Then Exit Sub

        If AllowMultiple = False Then
            Selectionner()
        Else

            If TabData.Cols("MULTIPLE").Index <> TabData.Col Then
                TabData.Item(TabData.Row, "MULTIPLE") = Bool.ModBool.Inverser(CBool(TabData.Item(TabData.Row, "MULTIPLE")))
            End If
        End If

    End Sub

    ''' <summary>
    ''' A double-click also raises Click first, so forcing the check to True undoes any toggle Click
    ''' made before selecting.
    ''' </summary>
    Private Sub TabData_DoubleClick(sender As Object, e As System.EventArgs) Handles TabData.DoubleClick
        If TabData.Row < 0 Then Exit Sub
        If AllowMultiple Then
            TabData.Item(TabData.Row, "MULTIPLE") = True
        End If
        Selectionner()
    End Sub

    ''' <summary>
    ''' Single mode returns the current row. Multiple mode joins every checked row: IDs 3 "A" and 7
    ''' "B" give Texte "A, B" and Tag "3,7". Nothing checked returns without closing. A current row
    ''' is required in both modes.
    ''' </summary>
    Private Sub Selectionner()
        Dim ID As String
        Dim Libelle As String

        If TabData.Row < 0 Then Exit Sub

        Libelle = ""
        ID = ""

        If AllowMultiple = False Then
            ID = CStr(TabData.Item(TabData.Row, "ID"))
            Libelle = CStr(TabData.Item(TabData.Row, "Nom"))
        Else

            Dim i As Integer = 0
            For i = 0 To TabData.Rows.Count - 1
                If TabData.Item(i, "MULTIPLE") = True Then
                    If ID <> "" Then
                        Libelle &= ", "
                        ID &= ","
                    End If

                    Libelle &= TabData.Item(i, "Nom")
                    ID &= TabData.Item(i, "ID")

                End If
            Next

            If ID = "" Then Exit Sub

        End If

        Fermer(LinkSearch.eResult.Selection, Libelle, ID)

    End Sub

    ''' <summary>
    ''' Writes the label's own Text and Tag back, so the label is left as it was.
    ''' </summary>
    Private Sub cmdAnnuler_Click(sender As Object, e As System.EventArgs) Handles cmdAnnuler.Click
        Fermer(LinkSearch.eResult.Annuler, Objet.Text, CStr(Objet.Tag))
    End Sub

    ''' <summary>
    ''' Returns the library's label for "Tous" and that enum value as the Tag.
    ''' </summary>
    Private Sub cmdSELECTIONNER_Tous_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles cmdSELECTIONNER_Tous.LinkClicked
        Fermer(LinkSearch.eResult.Selection, Combo.ModCombo.Variable_GetLibelle(Combo.eVariable.Tous, Combo.eGenre.Masculin), CStr(Combo.eVariable.Tous))
    End Sub

    Private Sub cmdSELECTIONNER_Aucun_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles cmdSELECTIONNER_Aucun.LinkClicked
        Fermer(LinkSearch.eResult.Selection, Combo.ModCombo.Variable_GetLibelle(Combo.eVariable.Aucun, Combo.eGenre.Masculin), CStr(Combo.eVariable.Aucun))
    End Sub
    ''' <summary>
    ''' Leaves the label unchanged. The caller tells this case apart through Result.
    ''' </summary>
    Private Sub cmdAjouter_Click(sender As Object, e As System.EventArgs) Handles cmdAjouter.Click
        Fermer(LinkSearch.eResult.Ajout, Objet.Text, CStr(Objet.Tag))
    End Sub

    ''' <summary>
    ''' Modifier and Supprimer both need a current row and return its Nom and ID.
    ''' </summary>
    Private Sub cmdModifier_Click(sender As Object, e As System.EventArgs) Handles cmdModifier.Click
        If TabData.Row < 0 Then Exit Sub
        Fermer(LinkSearch.eResult.Modifier, TabData.Item(TabData.Row, "Nom"), TabData.Item(TabData.Row, "ID"))
    End Sub

    Private Sub cmdSupprimer_Click(sender As Object, e As System.EventArgs) Handles cmdSupprimer.Click
        If TabData.Row < 0 Then Exit Sub
        Fermer(LinkSearch.eResult.Supprimer, TabData.Item(TabData.Row, "Nom"), TabData.Item(TabData.Row, "ID"))
    End Sub

    ''' <summary>
    ''' Records where the drag starts.
    ''' </summary>
    Private Sub picAgrandir_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picAgrandir.MouseDown
        Mouse_Position = System.Windows.Forms.Cursor.Position
        ' Mono lays an AutoSize form out again to its contents on every resize: the grip takes the
        ' size over from here, starting from the one the form has now.
        Me.Size = Me.Size
        Me.AutoSize = False
    End Sub

    ''' <summary>
    ''' Growth in a direction is allowed only while the grid shows a scroll bar that way, meaning
    ''' content is hidden. Shrinking is always allowed. For example, dragging right 15 pixels with
    ''' only a vertical bar leaves the width unchanged. Resetting Mouse_Position makes each move
    ''' apply only the step since the last one.
    ''' </summary>
    Private Sub picAgrandir_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picAgrandir.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim Dimension As Integer = 0
            Dimension = Cursor.Position.X - Mouse_Position.X
            If Dimension > 0 Then
                If TabData.ScrollBarsVisible = ScrollBars.Both Or _
                    TabData.ScrollBarsVisible = ScrollBars.Horizontal Then
                    Me.Width += Cursor.Position.X - Mouse_Position.X
                End If
            Else
                Me.Width += Dimension
            End If
            Dimension = Cursor.Position.Y - Mouse_Position.Y
            If Dimension > 0 Then

                If TabData.ScrollBarsVisible = ScrollBars.Both Or _
               TabData.ScrollBarsVisible = ScrollBars.Vertical Then
                    Me.Height += Cursor.Position.Y - Mouse_Position.Y
                End If
            Else
                Me.Height += Dimension
            End If
            Mouse_Position = Cursor.Position
        End If
    End Sub

    Private Sub cmdSelectionner_Click(sender As Object, e As System.EventArgs) Handles cmdSelectionner.Click
        Selectionner()
    End Sub

    Private Sub txtRechercher_TextChanged(sender As Object, e As System.EventArgs) Handles txtRechercher.TextChanged
    End Sub

    ''' <summary>
    ''' Single exit point. DialogResult is OK even on cancel, so callers must read Result to know
    ''' what happened.
    ''' </summary>
    Public Sub Fermer(Resultat As LinkSearch.eResult, Texte As String, Tag As String)

        Objet.Text = Texte
        Objet.Tag = Tag

        Result = Resultat
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
