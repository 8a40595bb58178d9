Imports C1.Win.C1FlexGrid

Namespace Flexgrid
Friend Module ModFlexgrid
    ''' <summary>
    ''' Numérote une colonne de 1 a x pour toutes les lignes
    ''' </summary>
    ''' <param name="Tab">Tableau</param>
    ''' <param name="Col">Colonne à numéroter</param>
    ''' <remarks></remarks>
    Public Sub Ligne_Numeroter(ByVal Tab As C1FlexGrid, _
                               ByVal Col As String)
        Dim a As Integer
        Dim b As Integer = 0
        Dim c As Integer = 0
        ' Last row index; with AllowAddNew the final row is the new-row line and is left
        ' unnumbered.
        a = Tab.Rows.Count - 1
        If Tab.AllowAddNew Then
            a = a - 1
        End If
        ' BeginUpdate and EndUpdate stop the grid repainting after each cell write.
        Tab.BeginUpdate()
        'Ajoute 1 a chaque ligne
        For b = Tab.Rows.Fixed To a
            c += 1
            Tab(b, Col) = c
        Next
        Tab.EndUpdate()
    End Sub

    ''' <overloads>Selectionne une ligne suivant un numéro d'identification</overloads>
    ''' <summary>
    ''' Selectionne une ligne suivant un numéro d'identification
    ''' </summary>
    ''' <param name="Tab">Tableau</param>
    ''' <param name="Colonne">Colonne où rechercher le numéro d'identification</param>
    ''' <param name="ID">Numéro d'identification</param>
    ''' <remarks></remarks>
    Public Sub Selectionner(ByVal Tab As C1FlexGrid, _
                            ByVal Colonne As String, _
                            ByVal ID As Long)
        ' The column name is resolved to its index and the integer overload does the search.
        Selectionner(Tab, Tab.Cols(Colonne).Index, ID)
    End Sub
    ''' <summary>
    ''' Selectionne une ligne suivant un numéro d'identification
    ''' </summary>
    ''' <param name="Tab">Tableau</param>
    ''' <param name="Colonne">Numéro de la colonne où rechercher le numéro d'identification</param>
    ''' <param name="ID">Numéro d'identification</param>
    ''' <remarks></remarks>
    Public Sub Selectionner(ByVal Tab As C1FlexGrid, _
                            ByVal Colonne As Integer, _
                            ByVal ID As Long)
        Dim a As Integer

        ' The scan starts at row 1, so it assumes a single fixed row. The first matching row is
        ' selected and later duplicates are ignored. With no match the current row is unchanged.
        For a = 1 To Tab.Rows.Count - 1
            If Tab(a, Colonne) = ID Then
                Tab.Row = a
                Exit For
            End If
        Next
    End Sub

    ''' <overloads>Modifie la largeur de la colonne</overloads>
    ''' <summary>
    ''' Modifie la largeur de la colonne
    ''' </summary>
    ''' <param name="Fixed_Col">Nom de la colonne fixée</param>
    ''' <remarks></remarks>
    Public Sub ResizeByCol(ByVal Tab As C1FlexGrid, _
                           ByVal Fixed_Col As String)
        ResizeByCol(Tab, Tab.Cols(Fixed_Col).Index)
    End Sub
    ''' <summary>
    ''' Modifie la largeur de la colonne
    ''' </summary>
    ''' <param name="Fixed_Col">Index de la colonne fixée</param>
    ''' <remarks></remarks>
    Public Sub ResizeByCol(ByVal Tab As C1FlexGrid, _
                           ByVal Fixed_Col As Integer)
        Dim a As Integer = 0
        Dim Val As Integer = 0

        'Calcule les largeurs en pixels des cols
        For a = 0 To Tab.Cols.Count - 1
            If Tab.Cols(a).IsVisible And _
               a <> Fixed_Col Then
                Val += Tab.Cols(a).WidthDisplay
            End If
        Next

        'Calule le resize
        Tab.Cols(Fixed_Col).WidthDisplay = Tab.ScrollableRectangle.Width - Val
    End Sub

    ''' <overloads>Cache le curseur</overloads>
    ''' <summary>
    ''' Cache le curseur
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RowHeader_Hide(ByVal Tab As C1FlexGrid, _
                     Optional ByVal HideAlsoFocusedCol As Boolean = False)
        ' This replaces the whole renderer, so any renderer set before is discarded.
        If HideAlsoFocusedCol Then
            Tab.Renderer = New cRowHeader_Hide_All
        Else
            Tab.Renderer = New cRowHeader_Hide
        End If
    End Sub

    Private Class cRowHeader_Hide
        Inherits GridRendererOffice2010Silver

        Public Overrides Sub OnDrawCell(ByVal flex As C1FlexGridBase, ByVal e As OwnerDrawCellEventArgs, ByVal cellType As C1FlexGridRenderer.CellType)
            ' Cell types 3 and 5 are drawn as type 2 everywhere except in the current column.
            If cellType = 3 OrElse cellType = 5 Then
                If e.Col <> flex.Col Then
                    cellType = 2
                End If
            End If
            MyBase.OnDrawCell(flex, e, cellType)
        End Sub
    End Class

    Private Class cRowHeader_Hide_All
        Inherits GridRendererOffice2010Silver

        Public Overrides Sub OnDrawCell(ByVal flex As C1FlexGridBase, ByVal e As OwnerDrawCellEventArgs, ByVal cellType As C1FlexGridRenderer.CellType)
            ' Cell types 3 and 5 are drawn as type 2 in every column, including the current one.
            If cellType = 3 OrElse cellType = 5 Then
                cellType = 2
            End If
            MyBase.OnDrawCell(flex, e, cellType)
        End Sub
    End Class

End Module
End Namespace
