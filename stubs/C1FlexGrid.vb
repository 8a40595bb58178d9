' A small stand-in for the ComponentOne C1FlexGrid, written from the program's calls, handing on
' to Windows Forms: a Control that draws its cells itself (through a renderer), with Windows Forms
' scroll bars and a TextBox as the cell editor. Only the members the program uses are here.
Imports System.ComponentModel
Imports Genre = C1.Win.C1FlexGrid.C1FlexGridRenderer.CellType

Namespace C1.Win.C1FlexGrid

    ''' <summary>
    ''' A grid control that keeps each row's values in a dictionary keyed by its Column object and
    ''' draws every cell through the Renderer. It edits with one hidden TextBox. Reafficher
    ''' recomputes the scroll bars after any change of size, count or visibility and is held back
    ''' between BeginInit and EndInit. Unlike C1FlexGrid it has no DataSource, so rows are filled
    ''' only through Rows.Count, Rows.Add and Item.
    ''' </summary>
    Public Enum SelectionModeEnum
        [Default]
        Row
        ListBox
    End Enum

    Public Enum HighLightEnum
        Never
        Always
    End Enum

    Public Enum FocusRectEnum
        None
        Light
    End Enum

    ''' <summary>Typing in a grid that is not edited moves to the first row whose text in the
    ''' current column starts with the keys typed (within a second), from the top or the cursor.</summary>
    Public Enum AutoSearchEnum
        None
        FromTop
        FromCursor
    End Enum

    ''' <summary>Horizontal part = value \ 3 (left, center, right, general: numbers right, other
    ''' text left), vertical part = value Mod 3 (top, center, bottom).</summary>
    Public Enum TextAlignEnum
        LeftTop
        LeftCenter
        LeftBottom
        CenterTop
        CenterCenter
        CenterBottom
        RightTop
        RightCenter
        RightBottom
        GeneralTop
        GeneralCenter
        GeneralBottom
    End Enum

    Namespace Util.BaseControls
        Public Enum BorderStyleEnum
            None
            FixedSingle
            Fixed3D
            Light3D
            XpThemes
        End Enum
    End Namespace

    Public Class RowColEventArgs
        Inherits EventArgs
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer
        Public Sub New(row As Integer, col As Integer)
            Me.Row = row : Me.Col = col
        End Sub
    End Class

    ''' <summary>A key released in the cell editor, with the cell being edited.</summary>
    Public Class KeyEditEventArgs
        Inherits KeyEventArgs
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer
        Public Sub New(row As Integer, col As Integer, keyData As Keys)
            MyBase.New(keyData)
            Me.Row = row : Me.Col = col
        End Sub
    End Class

    ''' <summary>The look of one cell as shown (selection colours included).</summary>
    Public Class CellStyle
        Public Property Font As Font
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property TextAlign As TextAlignEnum
        Public Property DataType As Type
        Public Property Format As String
    End Class

    Public Structure CellRange
        Public r1, c1, r2, c2 As Integer
        Public ReadOnly Property IsValid As Boolean
            Get
                Return r1 >= 0 AndAlso c1 >= 0 AndAlso r2 >= r1 AndAlso c2 >= c1
            End Get
        End Property
    End Structure

    Public Class OwnerDrawCellEventArgs
        Inherits EventArgs
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer
        Public ReadOnly Property Bounds As Rectangle
        Public ReadOnly Property Text As String
        Public ReadOnly Property Image As Image
        Public ReadOnly Property Style As CellStyle
        Public Sub New(g As Graphics, row As Integer, col As Integer, bounds As Rectangle, text As String, image As Image, style As CellStyle)
            Me.Graphics = g : Me.Row = row : Me.Col = col : Me.Bounds = bounds
            Me.Text = text : Me.Image = image : Me.Style = style
        End Sub
    End Class

    ''' <summary>Draws every cell of the grid: background, check box, image or text, grid lines.</summary>
    Public Class C1FlexGridRenderer
        Public Enum CellType
            Normal = 0
            Highlight = 1       ' a selected data cell
            Fixed = 2           ' a header cell
            FixedCursor = 3     ' the header of the current column
            Cursor = 4          ' the current cell
            FixedHighlight = 5  ' the header of a column the selection spans
        End Enum

        Protected Entete As Color = SystemColors.Control
        Protected EnteteAllume As Color = SystemColors.ControlDark

        Public Overridable Sub OnDrawCell(flex As C1FlexGridBase, e As OwnerDrawCellEventArgs, cellType As CellType)
            Dim g = e.Graphics, b = e.Bounds, fond = e.Style.BackColor
            If cellType = CellType.Fixed Then fond = Entete
            If cellType = CellType.FixedCursor OrElse cellType = CellType.FixedHighlight Then fond = EnteteAllume
            Using p As New SolidBrush(fond)
                g.FillRectangle(p, b)
            End Using
            If e.Image IsNot Nothing Then
                g.DrawImage(e.Image, New Rectangle(b.X + 2, b.Y + (b.Height - e.Image.Height) \ 2, e.Image.Width, e.Image.Height))
            ElseIf e.Row >= flex.Rows.Fixed AndAlso e.Row < flex.Rows.Liste.Count AndAlso e.Style.DataType Is GetType(Boolean) Then
                Dim v = flex(e.Row, e.Col)
                ControlPaint.DrawCheckBox(g, b.X + (b.Width - 13) \ 2, b.Y + (b.Height - 13) \ 2, 13, 13,
                                          If(v IsNot Nothing AndAlso CBool(v), ButtonState.Checked, ButtonState.Normal) Or ButtonState.Flat)
            Else
                Dim a = CInt(e.Style.TextAlign), h = a \ 3, v = flex(e.Row, e.Col)
                If h = 3 Then h = If(v IsNot Nothing AndAlso Not TypeOf v Is String AndAlso IsNumeric(v), 2, 0)
                Using sf As New StringFormat With {.Alignment = CType(h, StringAlignment), .LineAlignment = CType(a Mod 3, StringAlignment)},
                      p As New SolidBrush(e.Style.ForeColor)
                    g.DrawString(e.Text, e.Style.Font, p, New RectangleF(b.X + 2, b.Y + 1, b.Width - 4, b.Height - 2), sf)
                End Using
            End If
            g.DrawLine(Pens.Silver, b.Right - 1, b.Y, b.Right - 1, b.Bottom - 1)
            g.DrawLine(Pens.Silver, b.X, b.Bottom - 1, b.Right - 1, b.Bottom - 1)
        End Sub
    End Class

    ''' <summary>The same drawing with silver headers lit amber.</summary>
    Public Class GridRendererOffice2010Silver
        Inherits C1FlexGridRenderer
        Public Sub New()
            Entete = Color.FromArgb(233, 236, 240)
            EnteteAllume = Color.FromArgb(255, 220, 150)
        End Sub
    End Class

    Public Class Column
        Friend ReadOnly Grille As C1FlexGridBase
        Friend Largeur As Integer = -1
        Private _Visible As Boolean = True
        Private _Caption As String = ""
        Public Property Name As String = ""
        ''' <summary>Values written to the column are converted to this type.</summary>
        Public Property DataType As Type = GetType(Object)
        ''' <summary>.NET format string for the display, e.g. "N2" or "d".</summary>
        Public Property Format As String = ""
        Public Property TextAlign As TextAlignEnum = TextAlignEnum.GeneralCenter
        Public Property AllowEditing As Boolean = True
        Public Property AllowSorting As Boolean = True
        Public Property AllowResizing As Boolean = True
        Public Property AllowDragging As Boolean = True

        Friend Sub New(g As C1FlexGridBase)
            Grille = g
        End Sub

        Public ReadOnly Property Index As Integer
            Get
                Return Grille.Cols.Liste.IndexOf(Me)
            End Get
        End Property

        Public Property Caption As String
            Get
                Return _Caption
            End Get
            Set(value As String)
                _Caption = value : Grille.Invalidate()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _Visible
            End Get
            Set(value As Boolean)
                _Visible = value : Grille.Reafficher()
            End Set
        End Property

        Public ReadOnly Property IsVisible As Boolean
            Get
                Return _Visible
            End Get
        End Property

        ''' <summary>Width in pixels; a column never sized takes Cols.DefaultSize.</summary>
        Public Property Width As Integer
            Get
                Return If(Largeur < 0, Grille.Cols.DefaultSize, Largeur)
            End Get
            Set(value As Integer)
                Largeur = value : Grille.Reafficher()
            End Set
        End Property

        Public Property WidthDisplay As Integer
            Get
                Return Width
            End Get
            Set(value As Integer)
                Width = value
            End Set
        End Property
    End Class

    Public Class Row
        Friend ReadOnly Grille As C1FlexGridBase
        Friend ReadOnly Valeurs As New Dictionary(Of Column, Object)
        Friend Selectionnee As Boolean
        Friend Hauteur As Integer = -1
        Private _Visible As Boolean = True

        Friend Sub New(g As C1FlexGridBase)
            Grille = g
        End Sub

        Friend Function Valeur(c As Column) As Object
            Dim v As Object = Nothing
            Valeurs.TryGetValue(c, v)
            Return v
        End Function

        Public ReadOnly Property Index As Integer
            Get
                Return Grille.Rows.IndexOf(Me)
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return _Visible
            End Get
            Set(value As Boolean)
                _Visible = value : Grille.Reafficher()
            End Set
        End Property

        ''' <summary>Height in pixels; a row never sized takes Rows.DefaultSize.</summary>
        Public Property Height As Integer
            Get
                Return If(Hauteur < 0, Grille.Rows.DefaultSize, Hauteur)
            End Get
            Set(value As Integer)
                Hauteur = value : Grille.Reafficher()
            End Set
        End Property

        Public ReadOnly Property HeightDisplay As Integer
            Get
                Return If(_Visible, Height, 0)
            End Get
        End Property
    End Class

    ''' <summary>The rows, fixed (header) rows first. With AllowAddNew the new-row line is the last
    ''' row: it is counted but holds nothing until the user starts on it.</summary>
    Public Class RowCollection
        Private ReadOnly Grille As C1FlexGridBase
        Friend ReadOnly Liste As New List(Of Row)
        Private ReadOnly Nouvelle As Row
        Private _Fixed As Integer = 1
        Public Property DefaultSize As Integer = 17

        Friend Sub New(g As C1FlexGridBase)
            Grille = g
            Nouvelle = New Row(g)
            Liste.Add(New Row(g))
        End Sub

        Public Property Count As Integer
            Get
                Return Liste.Count + If(Grille.AllowAddNew, 1, 0)
            End Get
            Set(value As Integer)
                Dim n = value - If(Grille.AllowAddNew, 1, 0), avant = Liste.Count
                While Liste.Count < n : Liste.Add(New Row(Grille)) : End While
                If avant > n Then
                    Liste.RemoveRange(n, avant - n)
                    Grille.LignesOtees(n)
                Else
                    Grille.Reafficher()
                    ' As the grid does, the cursor goes to the first data row once there is one.
                    If Grille.Row < _Fixed AndAlso Liste.Count > _Fixed Then Grille.Row = _Fixed
                End If
            End Set
        End Property

        Public Property Fixed As Integer
            Get
                Return _Fixed
            End Get
            Set(value As Integer)
                _Fixed = value
                While Liste.Count < value : Liste.Add(New Row(Grille)) : End While
                Grille.Reafficher()
            End Set
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Row
            Get
                Return If(index = Liste.Count AndAlso Grille.AllowAddNew, Nouvelle, Liste(index))
            End Get
        End Property

        ''' <summary>Adds a data row (before the new-row line).</summary>
        Public Function Add() As Row
            Dim r As New Row(Grille)
            Liste.Add(r)
            Grille.Reafficher()
            Return r
        End Function

        Public Sub Remove(index As Integer)
            Liste.RemoveAt(index)
            Grille.LignesOtees(index)
        End Sub

        ''' <summary>The rows the user selected (moving the cursor selects its row; Ctrl+click adds
        ''' rows in ListBox mode). A removed row leaves the selection.</summary>
        Public ReadOnly Property Selected As List(Of Row)
            Get
                Return Liste.FindAll(Function(r) r.Selectionnee)
            End Get
        End Property

        Friend Function IndexOf(r As Row) As Integer
            Return If(r Is Nouvelle, Liste.Count, Liste.IndexOf(r))
        End Function
    End Class

    Public Class ColumnCollection
        Private ReadOnly Grille As C1FlexGridBase
        Friend ReadOnly Liste As New List(Of Column)
        Public Property DefaultSize As Integer = 85
        ''' <summary>The first columns, drawn as headers and never edited.</summary>
        Public Property Fixed As Integer

        Friend Sub New(g As C1FlexGridBase)
            Grille = g
        End Sub

        Public Property Count As Integer
            Get
                Return Liste.Count
            End Get
            Set(value As Integer)
                While Liste.Count < value : Liste.Add(New Column(Grille)) : End While
                If Liste.Count > value Then Liste.RemoveRange(value, Liste.Count - value)
                Grille.Reafficher()
            End Set
        End Property

        Default Public ReadOnly Property Item(index As Integer) As Column
            Get
                Return Liste(index)
            End Get
        End Property

        ''' <summary>The column of that name, whatever its case; Nothing when there is none.</summary>
        Default Public ReadOnly Property Item(name As String) As Column
            Get
                Return Liste.Find(Function(c) String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        Public Function Add() As Column
            Dim c As New Column(Grille)
            Liste.Add(c)
            Grille.Reafficher()
            Return c
        End Function
    End Class

    ''' <summary>The grid. Row and column indexes count the fixed rows: with Rows.Fixed = 1, row 0
    ''' is the header (Item(0, c) is the column caption) and data rows start at 1.</summary>
    Public Class C1FlexGridBase
        Inherits Control
        Implements ISupportInitialize

        Public Event AfterEdit As EventHandler(Of RowColEventArgs)
        Public Event AfterAddRow As EventHandler(Of RowColEventArgs)
        Public Event AfterDeleteRow As EventHandler(Of RowColEventArgs)
        Public Event KeyUpEdit As EventHandler(Of KeyEditEventArgs)
        Public Event RowColChange As EventHandler

        Public ReadOnly Property Rows As RowCollection
        Public ReadOnly Property Cols As ColumnCollection
        Public Property Renderer As C1FlexGridRenderer = New C1FlexGridRenderer
        Public Property AllowEditing As Boolean = True
        ''' <summary>The Delete key removes the selected rows.</summary>
        Public Property AllowDelete As Boolean
        Public Property SelectionMode As SelectionModeEnum = SelectionModeEnum.Default
        Public Property HighLight As HighLightEnum = HighLightEnum.Always
        Public Property FocusRect As FocusRectEnum = FocusRectEnum.Light
        Public Property AutoSearch As AutoSearchEnum = AutoSearchEnum.None
        Public Property BorderStyle As Util.BaseControls.BorderStyleEnum = Util.BaseControls.BorderStyleEnum.FixedSingle
        ''' <summary>The last visible column takes the width left.</summary>
        Public Property ExtendLastCol As Boolean
        ''' <summary>The look saved in the form's resources, kept as given (the Renderer draws).</summary>
        Public Property StyleInfo As String = ""
        ''' <summary>
        ''' Ranges added here are kept but never read: cells are always drawn one by one, unmerged,
        ''' unlike C1FlexGrid, which draws such ranges merged when AllowMerging is Custom.
        ''' </summary>
        Public ReadOnly Property MergedRanges As New List(Of CellRange)

        Private _AllowAddNew As Boolean
        Private _ColumnInfo As String = ""
        Private _Row As Integer = -1, _Col As Integer = -1
        Private Gel As Integer
        Private BarreV, BarreH As Boolean
        Private Zone As Rectangle
        Private WithEvents VBar As New VScrollBar With {.Visible = False}
        Private WithEvents HBar As New HScrollBar With {.Visible = False}
        Private WithEvents Saisie As New TextBox With {.BorderStyle = System.Windows.Forms.BorderStyle.None, .AutoSize = False, .Visible = False}
        Private EnEdition As Boolean, EditR As Integer, EditC As Integer
        Private Elargie As Integer = -1, Appui As Integer = -1
        Private TriColonne As Column, TriSigne As Integer
        Private Recherche As String = "", RechercheHeure As Date

        Public Sub New()
            Rows = New RowCollection(Me)
            Cols = New ColumnCollection(Me)
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            BackColor = SystemColors.Window
            Controls.AddRange(New Control() {VBar, HBar, Saisie})
        End Sub

#Region "Contents"
        Default Public Property Item(row As Integer, col As Integer) As Object
            Get
                If row = 0 AndAlso Rows.Fixed > 0 Then Return Cols(col).Caption
                Return Rows(row).Valeur(Cols(col))
            End Get
            Set(value As Object)
                If row = 0 AndAlso Rows.Fixed > 0 Then
                    Cols(col).Caption = CStr(value)
                Else
                    Rows(row).Valeurs(Cols(col)) = Convertir(value, Cols(col).DataType)
                    Invalidate()
                End If
            End Set
        End Property

        Default Public Property Item(row As Integer, col As String) As Object
            Get
                Return Item(row, Cols(col).Index)
            End Get
            Set(value As Object)
                Item(row, Cols(col).Index) = value
            End Set
        End Property

        Private Shared Function Convertir(v As Object, t As Type) As Object
            If v Is Nothing OrElse TypeOf v Is DBNull OrElse (TypeOf v Is String AndAlso CStr(v) = "" AndAlso t IsNot GetType(String)) Then Return Nothing
            If t.IsInstanceOfType(v) Then Return v
            Return Convert.ChangeType(v, t)
        End Function

        ''' <summary>The text shown: the value through the column Format; check boxes and images show none.</summary>
        Private Function Texte(r As Integer, c As Integer) As String
            Dim v = Item(r, c)
            If v Is Nothing OrElse TypeOf v Is Image OrElse (r >= Rows.Fixed AndAlso Cols(c).DataType Is GetType(Boolean)) Then Return ""
            If Cols(c).Format <> "" AndAlso TypeOf v Is IFormattable Then Return DirectCast(v, IFormattable).ToString(Cols(c).Format, Nothing)
            Return v.ToString
        End Function

        Public Function GetCellImage(row As Integer, col As Integer) As Image
            Return TryCast(Item(row, col), Image)
        End Function

        Public Function GetCellStyleDisplay(row As Integer, col As Integer) As CellStyle
            Dim c = Cols(col)
            ' The display style is built anew from the column and the grid's Font and colours,
            ' with fixed system colours for selection and headers. There is no Styles collection
            ' to change it, as there is in C1FlexGrid.
            Dim s As New CellStyle With {.Font = Font, .TextAlign = c.TextAlign, .DataType = c.DataType, .Format = c.Format, .BackColor = BackColor, .ForeColor = ForeColor}
            Select Case TypeCellule(row, col)
                Case Genre.Highlight, Genre.Cursor
                    s.BackColor = SystemColors.Highlight : s.ForeColor = SystemColors.HighlightText
                Case Genre.Fixed, Genre.FixedCursor, Genre.FixedHighlight
                    s.BackColor = SystemColors.Control : s.ForeColor = SystemColors.ControlText
            End Select
            Return s
        End Function

        Private Function TypeCellule(r As Integer, c As Integer) As Genre
            Dim montrer = HighLight <> HighLightEnum.Never
            Dim lignes = SelectionMode = SelectionModeEnum.Row OrElse SelectionMode = SelectionModeEnum.ListBox
            If c < Cols.Fixed Then Return Genre.Fixed
            If r < Rows.Fixed Then
                If Not montrer OrElse _Row < Rows.Fixed Then Return Genre.Fixed
                If c = _Col Then Return Genre.FixedCursor
                Return If(lignes, Genre.FixedHighlight, Genre.Fixed)
            End If
            If Not montrer Then Return Genre.Normal
            If r = _Row AndAlso c = _Col Then Return Genre.Cursor
            Return If(lignes AndAlso Rows(r).Selectionnee, Genre.Highlight, Genre.Normal)
        End Function

        ''' <summary>The designer's column text "count,…,default width,Columns:…": the column count
        ''' (first field) and the default column width (sixth field) are read from it.</summary>
        Public Property ColumnInfo As String
            Get
                Return _ColumnInfo
            End Get
            Set(value As String)
                _ColumnInfo = value
                ' Only the column count and the default width are applied. The per-column entries
                ' after "Columns:" are dropped here, while C1FlexGrid applies them to its columns.
                Dim champs = value.Split(","c)
                Cols.Count = CInt(champs(0))
                Cols.DefaultSize = CInt(champs(5))
            End Set
        End Property

        Public Property AllowAddNew As Boolean
            Get
                Return _AllowAddNew
            End Get
            Set(value As Boolean)
                _AllowAddNew = value : Reafficher()
            End Set
        End Property
#End Region

#Region "Cursor and selection"
        Public Property Row As Integer
            Get
                Return _Row
            End Get
            Set(value As Integer)
                Deplacer(value, _Col, False)
            End Set
        End Property

        Public Property Col As Integer
            Get
                Return _Col
            End Get
            Set(value As Integer)
                Deplacer(_Row, value, False)
            End Set
        End Property

        ''' <summary>Moves the cursor; unless garder, the selection becomes the cursor's row.</summary>
        Private Sub Deplacer(r As Integer, c As Integer, garder As Boolean)
            If Not garder Then
                For Each l In Rows.Liste : l.Selectionnee = False : Next
                If r >= Rows.Fixed AndAlso r < Rows.Liste.Count Then Rows(r).Selectionnee = True
            End If
            Invalidate()
            If r = _Row AndAlso c = _Col Then Return
            FinirEdition(True)
            _Row = r : _Col = c
            Visualiser(r, c)
            RaiseEvent RowColChange(Me, EventArgs.Empty)
        End Sub

        ''' <summary>After rows from index i on went away: the cursor stays in range.</summary>
        Friend Sub LignesOtees(i As Integer)
            If EnEdition AndAlso EditR >= i Then EnEdition = False : Saisie.Visible = False
            Reafficher()
            If _Row >= i Then
                Dim r = Math.Min(_Row, Rows.Count - 1)
                _Row = -2
                Deplacer(If(r < Rows.Fixed, -1, r), _Col, True)
            End If
        End Sub

        Private Function LigneVisible(r As Integer, pas As Integer) As Integer
            Do While r >= Rows.Fixed AndAlso r < Rows.Count
                If Rows(r).Visible Then Return r
                r += pas
            Loop
            Return -1
        End Function

        Private Function ColonneVisible(c As Integer, pas As Integer) As Integer
            Do While c >= 0 AndAlso c < Cols.Count
                If Cols(c).Visible Then Return c
                c += pas
            Loop
            Return -1
        End Function
#End Region

#Region "Layout and drawing"
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            Gel += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Gel -= 1
            Reafficher()
        End Sub

        Public Sub BeginUpdate()
            BeginInit()
        End Sub

        Public Sub EndUpdate()
            EndInit()
        End Sub

        ''' <summary>Places the scroll bars for the rows and columns there are, then repaints.</summary>
        Friend Sub Reafficher()
            If Rows Is Nothing OrElse Gel > 0 Then Return
            If _Col >= Cols.Count Then _Col = -1
            Dim hf = HauteurFixe(), hd = Somme(Rows.Fixed, Rows.Count - 1), lt = LargeurTotale()
            Dim w = ClientSize.Width, h = ClientSize.Height
            BarreV = hf + hd > h
            BarreH = lt > w - If(BarreV, VBar.Width, 0)
            If BarreH AndAlso Not BarreV Then BarreV = hf + hd > h - HBar.Height
            Zone = New Rectangle(0, 0, w - If(BarreV, VBar.Width, 0), h - If(BarreH, HBar.Height, 0))
            Regler(VBar, BarreV, hd, Zone.Height - hf, New Rectangle(Zone.Right, 0, VBar.Width, Zone.Height))
            Regler(HBar, BarreH, lt, Zone.Width, New Rectangle(0, Zone.Bottom, Zone.Width, HBar.Height))
            If EnEdition Then Saisie.Bounds = CelluleRect(EditR, EditC)
            Invalidate()
        End Sub

        Private Shared Sub Regler(b As ScrollBar, visible As Boolean, total As Integer, vue As Integer, place As Rectangle)
            b.Bounds = place
            b.Visible = visible
            If Not visible Then b.Value = 0 : Return
            b.Maximum = Math.Max(0, total - 1)
            b.LargeChange = Math.Max(1, vue)
            b.SmallChange = 17
            Positionner(b, b.Value)
        End Sub

        Private Shared Sub Positionner(b As ScrollBar, v As Integer)
            b.Value = Math.Max(0, Math.Min(v, b.Maximum - b.LargeChange + 1))
        End Sub

        Public ReadOnly Property ScrollBarsVisible As ScrollBars
            Get
                Return CType(If(BarreH, 1, 0) + If(BarreV, 2, 0), ScrollBars)
            End Get
        End Property

        ''' <summary>The area the cells are drawn in (the client area less the scroll bars).</summary>
        Public ReadOnly Property ScrollableRectangle As Rectangle
            Get
                Return Zone
            End Get
        End Property

        Private Function Somme(de As Integer, a As Integer) As Integer
            Dim s = 0
            For r = de To a : s += Rows(r).HeightDisplay : Next
            Return s
        End Function

        Private Function HauteurFixe() As Integer
            Return Somme(0, Rows.Fixed - 1)
        End Function

        Private Function LargeurTotale() As Integer
            Dim s = 0
            For Each c In Cols.Liste
                If c.Visible Then s += c.Width
            Next
            Return s
        End Function

        Private Function LargeurAffichee(c As Integer) As Integer
            If Not Cols(c).Visible Then Return 0
            If ExtendLastCol AndAlso c = ColonneVisible(Cols.Count - 1, -1) Then Return Cols(c).Width + Math.Max(0, Zone.Width - LargeurTotale())
            Return Cols(c).Width
        End Function

        Private Function GaucheColonne(c As Integer) As Integer
            Dim x = -HBar.Value
            For i = 0 To c - 1 : x += LargeurAffichee(i) : Next
            Return x
        End Function

        Private Function CelluleRect(r As Integer, c As Integer) As Rectangle
            Return New Rectangle(GaucheColonne(c), Somme(0, r - 1) - If(r >= Rows.Fixed, VBar.Value, 0), LargeurAffichee(c), Rows(r).HeightDisplay)
        End Function

        Private Function LigneA(y As Integer) As Integer
            Dim hf = HauteurFixe(), t = If(y < hf, 0, hf - VBar.Value)
            For r = If(y < hf, 0, Rows.Fixed) To Rows.Count - 1
                t += Rows(r).HeightDisplay
                If y < t Then Return r
            Next
            Return -1
        End Function

        Private Function ColonneA(x As Integer) As Integer
            Dim t = -HBar.Value
            For c = 0 To Cols.Count - 1
                t += LargeurAffichee(c)
                If x < t Then Return c
            Next
            Return -1
        End Function

        ''' <summary>Scrolls so that the cell is in view.</summary>
        Private Sub Visualiser(r As Integer, c As Integer)
            If BarreV AndAlso r >= Rows.Fixed AndAlso r < Rows.Count Then
                Dim haut = Somme(Rows.Fixed, r - 1), vue = Zone.Height - HauteurFixe()
                If haut < VBar.Value Then
                    Positionner(VBar, haut)
                ElseIf haut + Rows(r).HeightDisplay > VBar.Value + vue Then
                    Positionner(VBar, haut + Rows(r).HeightDisplay - vue)
                End If
            End If
            If BarreH AndAlso c >= 0 AndAlso c < Cols.Count Then
                Dim gauche = GaucheColonne(c) + HBar.Value
                If gauche < HBar.Value Then
                    Positionner(HBar, gauche)
                ElseIf gauche + LargeurAffichee(c) > HBar.Value + Zone.Width Then
                    Positionner(HBar, gauche + LargeurAffichee(c) - Zone.Width)
                End If
            End If
        End Sub

        Public Sub AutoSizeCols()
            Using b As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(b)
                For c = 0 To Cols.Count - 1
                    Dim w = 20
                    For r = 0 To Rows.Count - 1
                        If Rows(r).Visible Then w = Math.Max(w, CInt(Math.Ceiling(g.MeasureString(Texte(r, c), Font).Width)) + 6)
                    Next
                    Cols(c).Largeur = w
                Next
            End Using
            Reafficher()
        End Sub

        Public Sub AutoSizeRows()
            Using b As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(b)
                For r = 0 To Rows.Count - 1 : MesurerLigne(g, r) : Next
            End Using
            Reafficher()
        End Sub

        Public Sub AutoSizeRow(row As Integer)
            Using b As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(b)
                MesurerLigne(g, row)
            End Using
            Reafficher()
        End Sub

        ''' <summary>Row height for its texts wrapped in the column widths, at least Rows.DefaultSize.</summary>
        Private Sub MesurerLigne(g As Graphics, r As Integer)
            Dim h = Rows.DefaultSize
            For c = 0 To Cols.Count - 1
                If Cols(c).Visible Then h = Math.Max(h, CInt(Math.Ceiling(g.MeasureString(Texte(r, c), Font, Math.Max(1, LargeurAffichee(c) - 4)).Height)) + 2)
            Next
            Rows(r).Hauteur = h
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics, hf = HauteurFixe(), y = hf - VBar.Value
            g.Clear(BackColor)
            g.SetClip(Rectangle.FromLTRB(0, hf, Zone.Right, Zone.Bottom))
            For r = Rows.Fixed To Rows.Count - 1
                If y >= Zone.Bottom Then Exit For
                Dim h = Rows(r).HeightDisplay
                If h > 0 AndAlso y + h > hf Then PeindreLigne(g, r, y, h)
                y += h
            Next
            g.SetClip(Zone)
            y = 0
            For r = 0 To Rows.Fixed - 1
                PeindreLigne(g, r, y, Rows(r).HeightDisplay)
                y += Rows(r).HeightDisplay
            Next
            g.ResetClip()
            If BorderStyle = Util.BaseControls.BorderStyleEnum.Fixed3D Then
                ControlPaint.DrawBorder3D(g, ClientRectangle, Border3DStyle.Sunken)
            ElseIf BorderStyle <> Util.BaseControls.BorderStyleEnum.None Then
                ControlPaint.DrawBorder(g, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid)
            End If
        End Sub

        Private Sub PeindreLigne(g As Graphics, r As Integer, y As Integer, h As Integer)
            Dim x = -HBar.Value
            For c = 0 To Cols.Count - 1
                Dim w = LargeurAffichee(c)
                If w > 0 AndAlso x + w > 0 AndAlso x < Zone.Right Then
                    Dim a As New OwnerDrawCellEventArgs(g, r, c, New Rectangle(x, y, w, h), Texte(r, c), GetCellImage(r, c), GetCellStyleDisplay(r, c))
                    Renderer.OnDrawCell(Me, a, TypeCellule(r, c))
                    If FocusRect <> FocusRectEnum.None AndAlso r = _Row AndAlso c = _Col AndAlso Focused Then ControlPaint.DrawFocusRectangle(g, a.Bounds)
                End If
                x += w
            Next
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            Reafficher()
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub

        Private Sub Defiler(sender As Object, e As EventArgs) Handles VBar.ValueChanged, HBar.ValueChanged
            FinirEdition(True)
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If BarreV Then Positionner(VBar, VBar.Value - (e.Delta \ 120) * 3 * Rows.DefaultSize)
        End Sub
#End Region

#Region "Mouse and keyboard"
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            FinirEdition(True)
            Dim r = LigneA(e.Y), c = ColonneA(e.X)
            If e.Button <> MouseButtons.Left OrElse r < 0 OrElse c < 0 OrElse Not Zone.Contains(e.Location) Then Return
            If r < Rows.Fixed Then
                ' On a header: near its right edge the column is resized, else sorted or dragged on release.
                If GaucheColonne(c) + LargeurAffichee(c) - e.X <= 4 AndAlso Cols(c).AllowResizing Then Elargie = c Else Appui = c
                Return
            End If
            Dim deja = r = _Row AndAlso c = _Col
            Dim ajout = SelectionMode = SelectionModeEnum.ListBox AndAlso (ModifierKeys And Keys.Control) = Keys.Control
            If ajout Then Rows(r).Selectionnee = Not Rows(r).Selectionnee
            Deplacer(r, c, ajout)
            If Not Modifiable(r, c) Then Return
            If Cols(c).DataType Is GetType(Boolean) Then
                Basculer(r, c)
            ElseIf deja Then
                StartEditing(r, c)
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If Elargie >= 0 Then Cols(Elargie).Width = Math.Max(5, e.X - GaucheColonne(Elargie))
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            Dim c = ColonneA(e.X)
            If Appui >= 0 AndAlso c = Appui AndAlso Cols(c).AllowSorting Then
                Trier(c)
            ElseIf Appui >= 0 AndAlso c >= 0 AndAlso c <> Appui AndAlso Cols(Appui).AllowDragging Then
                Dim courante = If(_Col >= 0, Cols(_Col), Nothing), deplacee = Cols(Appui)
                Cols.Liste.Remove(deplacee)
                Cols.Liste.Insert(c, deplacee)
                Reafficher()
                If courante IsNot Nothing Then Deplacer(_Row, courante.Index, True)
            End If
            Elargie = -1 : Appui = -1
            MyBase.OnMouseUp(e)
        End Sub

        ''' <summary>Sorts the data rows on column c, ascending, then descending on the next click.</summary>
        Private Sub Trier(c As Integer)
            Dim col = Cols(c), signe = If(TriColonne Is col, -TriSigne, 1)
            TriColonne = col : TriSigne = signe
            Dim courante = If(_Row >= Rows.Fixed AndAlso _Row < Rows.Liste.Count, Rows.Liste(_Row), Nothing)
            Dim donnees = Rows.Liste.GetRange(Rows.Fixed, Rows.Liste.Count - Rows.Fixed)
            donnees.Sort(Function(a, b) signe * System.Collections.Comparer.Default.Compare(a.Valeur(col), b.Valeur(col)))
            Rows.Liste.RemoveRange(Rows.Fixed, donnees.Count)
            Rows.Liste.AddRange(donnees)
            Reafficher()
            If courante IsNot Nothing Then Deplacer(courante.Index, _Col, True)
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End, Keys.Enter
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            Dim r = _Row, c = If(_Col < 0, ColonneVisible(0, 1), _Col)
            Dim page = Math.Max(1, (Zone.Height - HauteurFixe()) \ Rows.DefaultSize)
            Select Case e.KeyCode
                Case Keys.Up : r = LigneVisible(r - 1, -1)
                Case Keys.Down : r = LigneVisible(Math.Max(r + 1, Rows.Fixed), 1)
                Case Keys.PageUp : r = LigneVisible(Math.Max(r - page, Rows.Fixed), 1)
                Case Keys.PageDown : r = LigneVisible(Math.Min(r + page, Rows.Count - 1), -1)
                Case Keys.Home : r = LigneVisible(Rows.Fixed, 1)
                Case Keys.End : r = LigneVisible(Rows.Count - 1, -1)
                Case Keys.Left : c = ColonneVisible(c - 1, -1)
                Case Keys.Right : c = ColonneVisible(c + 1, 1)
                ' Enter opens the editor in this stub, like F2; C1FlexGrid by default moves Enter
                ' to the next row (KeyActionEnter MoveDown).
                Case Keys.Enter, Keys.F2
                    StartEditing(_Row, _Col)
                    Return
                Case Keys.Space
                    If Modifiable(_Row, _Col) AndAlso Cols(_Col).DataType Is GetType(Boolean) Then Basculer(_Row, _Col)
                    Return
                Case Keys.Delete
                    If AllowDelete Then SupprimerSelection()
                    Return
                Case Else
                    Return
            End Select
            e.Handled = True
            If r >= 0 AndAlso c >= 0 Then Deplacer(r, c, False)
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If Char.IsControl(e.KeyChar) OrElse e.KeyChar = " "c Then Return
            If Modifiable(_Row, _Col) Then
                StartEditing(_Row, _Col)
                If EnEdition Then Saisie.Text = e.KeyChar : Saisie.SelectionStart = 1
            ElseIf AutoSearch <> AutoSearchEnum.None Then
                If (Now - RechercheHeure).TotalSeconds > 1 Then Recherche = ""
                Recherche &= e.KeyChar : RechercheHeure = Now
                Dim c = If(_Col < 0, ColonneVisible(0, 1), _Col)
                For r = If(AutoSearch = AutoSearchEnum.FromCursor AndAlso _Row >= Rows.Fixed, _Row, Rows.Fixed) To Rows.Count - 1
                    If c >= 0 AndAlso Rows(r).Visible AndAlso Texte(r, c).StartsWith(Recherche, StringComparison.CurrentCultureIgnoreCase) Then Deplacer(r, c, False) : Exit For
                Next
            End If
            e.Handled = True
        End Sub

        Private Sub SupprimerSelection()
            For Each l In Rows.Selected
                Dim r = l.Index
                Rows.Remove(r)
                RaiseEvent AfterDeleteRow(Me, New RowColEventArgs(r, _Col))
            Next
        End Sub
#End Region

#Region "Editing"
        ''' <summary>The active cell editor (its Text is what is typed), Nothing when no cell is edited.</summary>
        Public ReadOnly Property Editor As Control
            Get
                Return If(EnEdition, Saisie, Nothing)
            End Get
        End Property

        Private Function Modifiable(r As Integer, c As Integer) As Boolean
            Return AllowEditing AndAlso r >= Rows.Fixed AndAlso r < Rows.Count AndAlso c >= Cols.Fixed AndAlso c < Cols.Count AndAlso Cols(c).AllowEditing AndAlso Cols(c).Visible
        End Function

        ''' <summary>The new-row line becomes a data row as the user starts on it.</summary>
        Private Function AjouterLigne(c As Integer) As Integer
            Dim r = Rows.Add().Index
            RaiseEvent AfterAddRow(Me, New RowColEventArgs(r, c))
            Return r
        End Function

        Private Sub Basculer(r As Integer, c As Integer)
            If r = Rows.Liste.Count Then r = AjouterLigne(c)
            Item(r, c) = Not CBool(If(Item(r, c), False))
            RaiseEvent AfterEdit(Me, New RowColEventArgs(r, c))
        End Sub

        ''' <summary>Opens the editor on the cell (check box cells toggle on click or Space instead).</summary>
        Public Sub StartEditing(row As Integer, col As Integer)
            FinirEdition(True)
            If Not Modifiable(row, col) Then Return
            If row = Rows.Liste.Count Then
                row = AjouterLigne(col)
                If EnEdition Then Return
            End If
            Deplacer(row, col, False)
            If Cols(col).DataType Is GetType(Boolean) Then Return
            Dim v = Item(row, col)
            Saisie.Text = If(TypeOf v Is Date, Texte(row, col), If(v Is Nothing, "", v.ToString))
            EditR = row : EditC = col : EnEdition = True
            Saisie.Font = Font
            Saisie.Bounds = CelluleRect(row, col)
            Saisie.Visible = True
            Saisie.Focus()
            Saisie.SelectAll()
        End Sub

        ''' <summary>Closes the editor, writing its text to the cell when garder (a text the column
        ''' type cannot take leaves the cell as it was).</summary>
        Private Sub FinirEdition(garder As Boolean)
            If Not EnEdition Then Return
            EnEdition = False
            If garder Then
                Try
                    Rows(EditR).Valeurs(Cols(EditC)) = Convertir(Saisie.Text, Cols(EditC).DataType)
                Catch ex As Exception
                    garder = False
                End Try
            End If
            If Saisie.Focused Then Focus()
            Saisie.Visible = False
            Invalidate()
            If garder Then RaiseEvent AfterEdit(Me, New RowColEventArgs(EditR, EditC))
        End Sub

        Private Sub Saisie_KeyDown(sender As Object, e As KeyEventArgs) Handles Saisie.KeyDown
            If e.KeyCode = Keys.Enter OrElse e.KeyCode = Keys.Escape Then
                FinirEdition(e.KeyCode = Keys.Enter)
                e.SuppressKeyPress = True
            End If
        End Sub

        Private Sub Saisie_KeyUp(sender As Object, e As KeyEventArgs) Handles Saisie.KeyUp
            If EnEdition Then RaiseEvent KeyUpEdit(Me, New KeyEditEventArgs(EditR, EditC, e.KeyData))
        End Sub

        Private Sub Saisie_LostFocus(sender As Object, e As EventArgs) Handles Saisie.LostFocus
            FinirEdition(True)
        End Sub
#End Region
    End Class

    Public Class C1FlexGrid
        Inherits C1FlexGridBase
    End Class

End Namespace
