' Stands in for ComponentOne C1Excel (C1.C1Excel): the members the program calls, handing on to
' NPOI, which reads .xls and .xlsx files and writes .xls files.
Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

Namespace C1.C1Excel

    ''' <summary>
    ''' Every sheet, cell, column and row object is made afresh on each access, holds only the NPOI
    ''' sheet and its indexes, and writes straight into the NPOI workbook. So only what reaches the
    ''' workbook lasts, and XLStyle settings that are equal share one NPOI cell style through the
    ''' book's Styles dictionary.
    ''' </summary>
    Public Enum XLAlignHorzEnum
        General
        Left
        Center
        Right
    End Enum

    Public Enum XLAlignVertEnum
        Top
        Center
        Bottom
    End Enum

    Public Enum XLLineStyleEnum
        None
        Thin
        Medium
        Thick
    End Enum

    Public Class C1XLBook
        Implements IDisposable

        Friend Classeur As IWorkbook
        ' HSSF holds at most 4000 styles: equal XLStyle settings share one NPOI style.
        Friend Styles As New Dictionary(Of String, ICellStyle)

        ''' <summary>A new book holds one empty sheet.</summary>
        Public Sub New()
            Classeur = New HSSFWorkbook()
            Classeur.CreateSheet("Sheet1")
        End Sub

        ''' <summary>Reads an .xls or .xlsx file; a file that is not a workbook throws.</summary>
        Public Sub Load(ByVal Fichier As String)
            Using Flux As New FileStream(Fichier, FileMode.Open, FileAccess.Read)
                Classeur = WorkbookFactory.Create(Flux)
            End Using
            Styles.Clear()
        End Sub

        Public Sub Save(ByVal Fichier As String)
            ' Writes the workbook in its own format whatever the file name, so a book made by New
            ' is always written as .xls (HSSF) data, even under an .xlsx name; C1XLBook.Save picks
            ' the format from the extension.
            Using Flux As New FileStream(Fichier, FileMode.Create, FileAccess.Write)
                Classeur.Write(Flux)
            End Using
        End Sub

        Public ReadOnly Property Sheets(ByVal Index As Integer) As XLSheet
            Get
                Return New XLSheet(Classeur.GetSheetAt(Index))
            End Get
        End Property

        ''' <summary>At 96 dpi a pixel is 15 twips.</summary>
        Public Shared Function PixelsToTwips(ByVal Pixels As Double) As Integer
            Return CInt(Pixels * 15)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Classeur.Close()
        End Sub
    End Class

    Public Class XLSheet
        Private Feuille As ISheet
        Public ReadOnly MergedCells As XLCellRangeCollection
        Public ReadOnly PrintSettings As XLPrintSettings

        Friend Sub New(ByVal Sheet As ISheet)
            Feuille = Sheet
            MergedCells = New XLCellRangeCollection(Sheet)
            PrintSettings = New XLPrintSettings(Sheet)
        End Sub

        Default Public ReadOnly Property Item(ByVal Row As Integer, ByVal Col As Integer) As XLCell
            Get
                Return New XLCell(Feuille, Row, Col)
            End Get
        End Property

        Public ReadOnly Property Columns(ByVal Index As Integer) As XLColumn
            Get
                Return New XLColumn(Feuille, Index)
            End Get
        End Property

        Public ReadOnly Property Rows(ByVal Index As Integer) As XLRow
            Get
                Return New XLRow(Feuille, Index)
            End Get
        End Property
    End Class

    Public Class XLCell
        Private Feuille As ISheet
        Private Ligne, Colonne As Integer

        Friend Sub New(ByVal Sheet As ISheet, ByVal Row As Integer, ByVal Col As Integer)
            Feuille = Sheet
            Ligne = Row
            Colonne = Col
        End Sub

        Private Function Cellule() As ICell
            Dim R As IRow = If(Feuille.GetRow(Ligne), Feuille.CreateRow(Ligne))
            Return If(R.GetCell(Colonne), R.CreateCell(Colonne))
        End Function

        ''' <summary>Text as String, numbers as Double, dates as Date, an empty cell as Nothing.</summary>
        Public Property Value As Object
            Get
                Dim R As IRow = Feuille.GetRow(Ligne)
                Dim C As ICell = If(R Is Nothing, Nothing, R.GetCell(Colonne))
                If C Is Nothing Then Return Nothing
                Dim Genre As CellType = If(C.CellType = CellType.Formula, C.CachedFormulaResultType, C.CellType)
                Select Case Genre
                    Case CellType.String
                        Return C.StringCellValue
                    Case CellType.Numeric
                        If DateUtil.IsCellDateFormatted(C) Then Return C.DateCellValue
                        Return C.NumericCellValue
                    Case CellType.Boolean
                        Return C.BooleanCellValue
                    Case Else
                        Return Nothing
                End Select
            End Get
            Set(ByVal Valeur As Object)
                Dim C As ICell = Cellule()
                If Valeur Is Nothing OrElse IsDBNull(Valeur) Then
                    C.SetBlank()
                    Return
                End If
                Select Case Type.GetTypeCode(Valeur.GetType)
                    Case TypeCode.String, TypeCode.Char
                        C.SetCellValue(CStr(Valeur))
                    Case TypeCode.Boolean
                        C.SetCellValue(CBool(Valeur))
                    Case TypeCode.DateTime
                        C.SetCellValue(CDate(Valeur))
                    Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                         TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                        C.SetCellValue(CDbl(Valeur))
                    Case Else
                        C.SetCellValue(Valeur.ToString)
                End Select
            End Set
        End Property

        Private mStyle As XLStyle
        Public Property Style As XLStyle
            Get
                ' Returns only the style set through this same XLCell object. Because the sheet's
                ' Item makes a new XLCell on every access, sheet(r, c).Style reads Nothing in this
                ' stub even after a style was given, while C1Excel returns the cell's style.
                Return mStyle
            End Get
            Set(ByVal Valeur As XLStyle)
                mStyle = Valeur
                Cellule().CellStyle = Valeur.Creer()
            End Set
        End Property
    End Class

    Public Class XLColumn
        Private Feuille As ISheet
        Private Index As Integer

        Friend Sub New(ByVal Sheet As ISheet, ByVal Col As Integer)
            Feuille = Sheet
            Index = Col
        End Sub

        ''' <summary>In twips; NPOI counts 1/256 of a 7-pixel character.</summary>
        Public Property Width As Integer
            Get
                Return CInt(Feuille.GetColumnWidth(Index) / 256 * 7 * 15)
            End Get
            Set(ByVal Valeur As Integer)
                Feuille.SetColumnWidth(Index, Math.Min(255 * 256, CInt(Valeur / 15 / 7 * 256)))
            End Set
        End Property
    End Class

    Public Class XLRow
        Private Feuille As ISheet
        Private Index As Integer

        Friend Sub New(ByVal Sheet As ISheet, ByVal Row As Integer)
            Feuille = Sheet
            Index = Row
        End Sub

        ''' <summary>In twips, as NPOI's row height.</summary>
        Public Property Height As Integer
            Get
                Dim R As IRow = Feuille.GetRow(Index)
                Return If(R Is Nothing, Feuille.DefaultRowHeight, R.Height)
            End Get
            Set(ByVal Valeur As Integer)
                Dim R As IRow = If(Feuille.GetRow(Index), Feuille.CreateRow(Index))
                R.Height = CShort(Math.Min(8180, Valeur))
            End Set
        End Property
    End Class

    Public Class XLCellRange
        Public RowFrom, RowTo, ColumnFrom, ColumnTo As Integer

        Public Sub New(ByVal RowFrom As Integer, ByVal RowTo As Integer, ByVal ColFrom As Integer, ByVal ColTo As Integer)
            Me.RowFrom = RowFrom
            Me.RowTo = RowTo
            ColumnFrom = ColFrom
            ColumnTo = ColTo
        End Sub
    End Class

    Public Class XLCellRangeCollection
        Private Feuille As ISheet

        Friend Sub New(ByVal Sheet As ISheet)
            Feuille = Sheet
        End Sub

        ''' <summary>A range of one cell merges nothing and is not written.</summary>
        Public Sub Add(ByVal Plage As XLCellRange)
            If Plage.RowFrom = Plage.RowTo AndAlso Plage.ColumnFrom = Plage.ColumnTo Then Exit Sub
            Feuille.AddMergedRegionUnsafe(New CellRangeAddress(Plage.RowFrom, Plage.RowTo, Plage.ColumnFrom, Plage.ColumnTo))
        End Sub
    End Class

    Public Class XLPrintSettings
        Private Feuille As ISheet

        Friend Sub New(ByVal Sheet As ISheet)
            Feuille = Sheet
        End Sub

        ''' <summary>Centre footer; Excel's codes (&amp;P the page number) work in it.</summary>
        Public Property Footer As String
            Get
                Return Feuille.Footer.Center
            End Get
            Set(ByVal Valeur As String)
                Feuille.Footer.Center = Valeur
            End Set
        End Property
    End Class

    Public Class XLStyle
        Public Font As Font
        Public AlignHorz As XLAlignHorzEnum = XLAlignHorzEnum.General
        Public AlignVert As XLAlignVertEnum = XLAlignVertEnum.Bottom
        Public BorderTop, BorderBottom, BorderLeft, BorderRight As XLLineStyleEnum
        Public WordWrap As Boolean
        Public BackColor As Color = Color.Empty
        Public ForeColor As Color = Color.Empty
        Public Format As String = ""

        Private Livre As C1XLBook

        Public Sub New(ByVal Book As C1XLBook)
            Livre = Book
        End Sub

        ''' <summary>
        ''' .NET format to Excel number format: N2 gives #,##0.00, F2 0.00, C2 #,##0.00 €, P2 0.00%,
        ''' d a day, g a day and time; a custom format is kept (lower case for dates: mm, hh).
        ''' </summary>
        Public Shared Function FormatDotNetToXL(ByVal Format As String, ByVal DataType As Type) As String
            If String.IsNullOrEmpty(Format) Then Return ""
            If DataType Is GetType(Date) Then
                Select Case Format
                    Case "d" : Return "dd/mm/yyyy"
                    Case "g" : Return "dd/mm/yyyy hh:mm"
                    Case "G" : Return "dd/mm/yyyy hh:mm:ss"
                    Case Else : Return Format.ToLower
                End Select
            End If
            Dim Standard As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(Format, "^([NnFfCcPp])(\d*)$")
            If Not Standard.Success Then Return Format
            Dim Chiffres As Integer = If(Standard.Groups(2).Value = "", 2, CInt(Standard.Groups(2).Value))
            Dim Decimales As String = If(Chiffres > 0, "." & New String("0"c, Chiffres), "")
            Select Case Char.ToUpper(Standard.Groups(1).Value(0))
                Case "N"c : Return "#,##0" & Decimales
                Case "F"c : Return "0" & Decimales
                Case "C"c : Return "#,##0" & Decimales & " €"
                Case Else : Return "0" & Decimales & "%"
            End Select
        End Function

        Private Shared Function Bordure(ByVal Trait As XLLineStyleEnum) As BorderStyle
            Select Case Trait
                Case XLLineStyleEnum.Thin : Return BorderStyle.Thin
                Case XLLineStyleEnum.Medium : Return BorderStyle.Medium
                Case XLLineStyleEnum.Thick : Return BorderStyle.Thick
                Case Else : Return BorderStyle.None
            End Select
        End Function

        ''' <summary>The NPOI style of these settings in the book (one per distinct set).</summary>
        Friend Function Creer() As ICellStyle
            Dim Cle As String = String.Join("|", If(Font Is Nothing, "", Font.Name & Font.SizeInPoints & Font.Style), AlignHorz, AlignVert,
                                            BorderTop, BorderBottom, BorderLeft, BorderRight, WordWrap, BackColor.ToArgb, ForeColor.ToArgb, Format)
            Dim Resultat As ICellStyle = Nothing
            If Livre.Styles.TryGetValue(Cle, Resultat) Then Return Resultat

            Dim Classeur As IWorkbook = Livre.Classeur
            Dim Palette As HSSFPalette = CType(Classeur, HSSFWorkbook).GetCustomPalette()
            Resultat = Classeur.CreateCellStyle()
            Resultat.Alignment = CType([Enum].Parse(GetType(HorizontalAlignment), AlignHorz.ToString), HorizontalAlignment)
            Resultat.VerticalAlignment = CType([Enum].Parse(GetType(VerticalAlignment), AlignVert.ToString), VerticalAlignment)
            Resultat.BorderTop = Bordure(BorderTop)
            Resultat.BorderBottom = Bordure(BorderBottom)
            Resultat.BorderLeft = Bordure(BorderLeft)
            Resultat.BorderRight = Bordure(BorderRight)
            Resultat.WrapText = WordWrap
            If BackColor.A > 0 Then
                Resultat.FillForegroundColor = Palette.FindSimilarColor(BackColor.R, BackColor.G, BackColor.B).Indexed
                Resultat.FillPattern = FillPattern.SolidForeground
            End If
            If Format <> "" Then Resultat.DataFormat = Classeur.CreateDataFormat().GetFormat(Format)
            If Font IsNot Nothing OrElse ForeColor.A > 0 Then
                Dim Police As IFont = Classeur.CreateFont()
                If Font IsNot Nothing Then
                    Police.FontName = Font.Name
                    Police.FontHeightInPoints = Font.SizeInPoints
                    Police.IsBold = Font.Bold
                    Police.IsItalic = Font.Italic
                End If
                If ForeColor.A > 0 Then Police.Color = Palette.FindSimilarColor(ForeColor.R, ForeColor.G, ForeColor.B).Indexed
                Resultat.SetFont(Police)
            End If
            Livre.Styles.Add(Cle, Resultat)
            Return Resultat
        End Function
    End Class

End Namespace
