' Stand-in for Excel, the host program that Form1 drives through Microsoft.Office.Interop.Excel:
' only the members that Form1 calls, reading and writing the real .xls and .xlsx files with NPOI.
' A printer is a device and isn't rebuilt: PrintOut writes the sheet's rows to standard output.
Imports System.Collections.Generic
Imports System.IO
Imports System.Runtime.InteropServices
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel

<ProgId("Excel.Application")>
Public Class Application
    Public ReadOnly Property Workbooks As New Workbooks

    Public Sub Quit()
    End Sub
End Class

Public Class Workbooks
    Private ReadOnly opened As New List(Of Workbook)

    Public Function Open(ByVal Filename As String) As Workbook
        Dim book As New Workbook(Filename)
        opened.Add(book)
        Return book
    End Function

    ''' <summary>Closes every open workbook without saving it.</summary>
    Public Sub Close()
        For Each book As Workbook In opened
            book.Book.Close()
        Next
        opened.Clear()
    End Sub
End Class

Public Class Workbook
    Friend ReadOnly Book As IWorkbook
    Friend ReadOnly Styles As New Dictionary(Of String, ICellStyle)
    Private ReadOnly path As String

    Friend Sub New(ByVal path As String)
        Me.path = path
        Using file As New FileStream(path, FileMode.Open, FileAccess.Read)
            Book = WorkbookFactory.Create(file)
        End Using
    End Sub

    ''' <summary>A sheet by its 1-based number or by its name.</summary>
    Public ReadOnly Property Worksheets(ByVal Index As Object) As Worksheet
        Get
            Dim sheet As ISheet = If(TypeOf Index Is String, Book.GetSheet(Index), Book.GetSheetAt(CInt(Index) - 1))
            If sheet Is Nothing Then Throw New ArgumentException("No such sheet: " & Index.ToString())
            Return New Worksheet(Me, sheet)
        End Get
    End Property

    ''' <summary>Writes the workbook back to the file it came from, in that file's format.</summary>
    Public Sub Save()
        Using file As New FileStream(path, FileMode.Create, FileAccess.Write)
            Book.Write(file)
        End Using
    End Sub
End Class

Public Class Worksheet
    Friend ReadOnly Owner As Workbook
    Friend ReadOnly Sheet As ISheet

    Friend Sub New(ByVal owner As Workbook, ByVal sheet As ISheet)
        Me.Owner = owner
        Me.Sheet = sheet
    End Sub

    ''' <summary>The whole sheet; Cells(row, column) is one cell, both 1-based.</summary>
    Public ReadOnly Property Cells As Range
        Get
            Return New Range(Me, 0, 0)
        End Get
    End Property

    ''' <summary>Prints the sheet: each row a line, each cell's text separated by tabs.</summary>
    Public Sub PrintOut()
        For r As Integer = 0 To Sheet.LastRowNum
            Dim texts As New List(Of String)
            Dim row As IRow = Sheet.GetRow(r)
            If row IsNot Nothing Then
                For c As Integer = 0 To row.LastCellNum - 1
                    texts.Add(New Range(Me, r + 1, c + 1).Text)
                Next
            End If
            Console.WriteLine(String.Join(vbTab, texts))
        Next
    End Sub
End Class

''' <summary>One cell, or the whole sheet when row and column are 0.</summary>
Public Class Range
    Private ReadOnly owner As Worksheet
    Private ReadOnly row, column As Integer

    Friend Sub New(ByVal owner As Worksheet, ByVal row As Integer, ByVal column As Integer)
        Me.owner = owner
        Me.row = row
        Me.column = column
    End Sub

    Default Public ReadOnly Property Item(ByVal RowIndex As Integer, ByVal ColumnIndex As Integer) As Range
        Get
            Return New Range(owner, RowIndex, ColumnIndex)
        End Get
    End Property

    Private Function Cell(ByVal create As Boolean) As ICell
        Dim r As IRow = owner.Sheet.GetRow(row - 1)
        If r Is Nothing And create Then r = owner.Sheet.CreateRow(row - 1)
        If r Is Nothing Then Return Nothing
        Dim c As ICell = r.GetCell(column - 1)
        If c Is Nothing And create Then c = r.CreateCell(column - 1)
        Return c
    End Function

    ''' <summary>A number as Double, text as String, an empty cell as Nothing.</summary>
    Public Property Value As Object
        Get
            Dim c As ICell = Cell(False)
            If c Is Nothing Then Return Nothing
            Select Case If(c.CellType = CellType.Formula, c.CachedFormulaResultType, c.CellType)
                Case CellType.Numeric
                    Return c.NumericCellValue
                Case CellType.String
                    Return c.StringCellValue
                Case CellType.Boolean
                    Return c.BooleanCellValue
            End Select
            Return Nothing
        End Get
        Set(ByVal value As Object)
            Dim c As ICell = Cell(True)
            Dim number As Double
            If value Is Nothing Then
                c.SetBlank()
            ElseIf TypeOf value Is String AndAlso Not Double.TryParse(value, number) Then
                c.SetCellValue(CStr(value))
            Else
                c.SetCellValue(CDbl(value))
            End If
        End Set
    End Property

    ''' <summary>The cell's text as the sheet shows it.</summary>
    Public ReadOnly Property Text As String
        Get
            Dim c As ICell = Cell(False)
            Return If(c Is Nothing, "", New DataFormatter().FormatCellValue(c))
        End Get
    End Property

    Public ReadOnly Property Interior As New Interior(Me)

    Public ReadOnly Property Font As New Font(Me)

    ''' <summary>
    ''' Gives the cell a copy of its style with one change: a solid fill ("fill"), no fill ("none")
    ''' or a font colour ("font"), from a colour as VB's RGB makes it. Copies are shared by cells
    ''' with the same style and change. On the whole sheet only the filled cells are touched.
    ''' </summary>
    Friend Sub Restyle(ByVal change As String, ByVal color As Integer)
        If row = 0 Then
            For Each r As IRow In owner.Sheet
                For Each c As ICell In r
                    If c.CellStyle.FillPattern <> FillPattern.NoFill Then
                        Call New Range(owner, r.RowNum + 1, c.ColumnIndex + 1).Restyle(change, color)
                    End If
                Next
            Next
            Return
        End If
        Dim cell_b As ICell = Cell(True)
        Dim book As IWorkbook = owner.Owner.Book
        Dim key As String = cell_b.CellStyle.Index & change & color
        Dim style As ICellStyle = Nothing
        If Not owner.Owner.Styles.TryGetValue(key, style) Then
            style = book.CreateCellStyle()
            style.CloneStyleFrom(cell_b.CellStyle)
            Dim rgb() As Byte = {CByte(color And &HFF), CByte(color >> 8 And &HFF), CByte(color >> 16 And &HFF)}
            Dim index As Short = 0
            If TypeOf book Is HSSFWorkbook Then index = CType(book, HSSFWorkbook).GetCustomPalette().FindSimilarColor(rgb(0), rgb(1), rgb(2)).Indexed
            Select Case change
                Case "none"
                    style.FillPattern = FillPattern.NoFill
                Case "fill"
                    style.FillPattern = FillPattern.SolidForeground
                    If TypeOf style Is XSSFCellStyle Then CType(style, XSSFCellStyle).SetFillForegroundColor(New XSSFColor(rgb)) Else style.FillForegroundColor = index
                Case "font"
                    Dim old_font As IFont = cell_b.CellStyle.GetFont(book)
                    Dim new_font As IFont = book.CreateFont()
                    new_font.FontName = old_font.FontName
                    new_font.FontHeightInPoints = old_font.FontHeightInPoints
                    new_font.IsBold = old_font.IsBold
                    new_font.IsItalic = old_font.IsItalic
                    If TypeOf new_font Is XSSFFont Then CType(new_font, XSSFFont).SetColor(New XSSFColor(rgb)) Else new_font.Color = index
                    style.SetFont(new_font)
            End Select
            owner.Owner.Styles(key) = style
        End If
        cell_b.CellStyle = style
    End Sub
End Class

Public Class Interior
    Private ReadOnly target As Range

    Friend Sub New(ByVal target As Range)
        Me.target = target
    End Sub

    ''' <summary>A solid fill in the colour that VB's RGB makes.</summary>
    Public WriteOnly Property Color As Integer
        Set(ByVal value As Integer)
            target.Restyle("fill", value)
        End Set
    End Property

    ''' <summary>0 removes the fill.</summary>
    Public WriteOnly Property ColorIndex As Integer
        Set(ByVal value As Integer)
            If value = 0 Then target.Restyle("none", 0)
        End Set
    End Property
End Class

Public Class Font
    Private ReadOnly target As Range

    Friend Sub New(ByVal target As Range)
        Me.target = target
    End Sub

    ''' <summary>The font colour, as VB's RGB makes it.</summary>
    Public WriteOnly Property Color As Integer
        Set(ByVal value As Integer)
            target.Restyle("font", value)
        End Set
    End Property
End Class
