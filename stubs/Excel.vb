' Stand-in for Excel's automation objects (Microsoft.Office.Interop.Excel). Excel is not on this
' machine and there is no COM, so the workbook is read and written with NPOI, with only the members
' that the program calls. No Excel window is shown: Visible and DisplayAlerts are kept and show nothing.
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Imports NPOI.HSSF.UserModel
Imports NPOI.XSSF.UserModel

Public Enum XlFileFormat
    xlOpenXMLWorkbook
    xlOpenXMLWorkbookMacroEnabled
    xlExcel8
    xlUnicodeText
End Enum

Public Enum XlReferenceStyle
    xlA1
End Enum

Public Class Application
    Public Property Visible As Boolean
    Public Property DisplayAlerts As Boolean = True
    Public ReadOnly Property Workbooks As New Workbooks(Me)
    ' The selected cell: Range.Select sets it.
    Friend mSelection As Range

    Public ReadOnly Property Selection As Range
        Get
            Return mSelection
        End Get
    End Property

    ' Ends the application: the open workbooks are dropped unsaved.
    Public Sub Quit()
        For Each book As Workbook In Workbooks.mBooks.ToArray()
            book.Close(False)
        Next
    End Sub
End Class

Public Class Workbooks
    Private ReadOnly mApp As Application
    Friend ReadOnly mBooks As New List(Of Workbook)

    Friend Sub New(app As Application)
        mApp = app
    End Sub

    Public Function Open(Filename As String) As Workbook
        Dim book As New Workbook(mApp, Filename)
        mBooks.Add(book)
        Return book
    End Function
End Class

Public Class Workbook
    Private ReadOnly mApp As Application
    Private ReadOnly mBook As IWorkbook
    Public ReadOnly Property Name As String
    Public ReadOnly Property ActiveSheet As Worksheet

    ' .txt is read as tab-separated text into one sheet; .xlsx, .xlsm and .xls with NPOI.
    Friend Sub New(app As Application, Filename As String)
        mApp = app
        Name = Path.GetFileName(Filename)
        If Path.GetExtension(Filename).ToLower() = ".txt" Then
            mBook = New XSSFWorkbook()
            Dim sheet As New Worksheet(app, mBook.CreateSheet(WorkbookUtil.CreateSafeSheetName(Path.GetFileNameWithoutExtension(Filename))))
            Dim lines() As String = File.ReadAllLines(Filename)
            For r As Integer = 0 To lines.Length - 1
                Dim fields() As String = lines(r).Split(ControlChars.Tab)
                For c As Integer = 0 To fields.Length - 1
                    ' Fields that look like numbers stay text in this stub, unlike Excel, which
                    ' reads such fields of a text file as numbers.
                    If fields(c) <> "" Then sheet.Cells(r + 1, c + 1).Value = fields(c)
                Next
            Next
        Else
            Using stream As New FileStream(Filename, FileMode.Open, FileAccess.Read)
                mBook = WorkbookFactory.Create(stream)
            End Using
        End If
        ActiveSheet = New Worksheet(app, mBook.GetSheetAt(mBook.ActiveSheetIndex))
        ' The selection starts at the cell saved as active in the file, A1 where none.
        Dim active As CellAddress = ActiveSheet.mSheet.ActiveCell
        If active Is Nothing Then active = New CellAddress(0, 0)
        ActiveSheet.Cells(active.Row + 1, active.Column + 1).Select()
    End Sub

    Public Sub Close(SaveChanges As Boolean)
        mApp.Workbooks.mBooks.Remove(Me)
        If mApp.mSelection IsNot Nothing AndAlso mApp.mSelection.mSheet.Workbook Is mBook Then mApp.mSelection = Nothing
        mBook.Close()
    End Sub

    Public Sub SaveAs(Filename As String, FileFormat As XlFileFormat)
        If FileFormat = XlFileFormat.xlUnicodeText Then
            ' The active sheet as UTF-16 text, a line a row and a tab between cells.
            Dim lines As New List(Of String)
            Dim sheet As ISheet = ActiveSheet.mSheet
            For r As Integer = 0 To sheet.LastRowNum
                Dim fields As New List(Of String)
                Dim row As IRow = sheet.GetRow(r)
                For c As Integer = 1 To If(row Is Nothing, 0, row.LastCellNum)
                    fields.Add(Convert.ToString(ActiveSheet.Cells(r + 1, c).Value))
                Next
                lines.Add(String.Join(ControlChars.Tab, fields))
            Next
            File.WriteAllLines(Filename, lines, System.Text.Encoding.Unicode)
        Else
            Dim target As IWorkbook = mBook
            ' .xls and .xlsx hold different kinds of workbook: the cell values go over to a new one.
            If (FileFormat = XlFileFormat.xlExcel8) <> (TypeOf mBook Is HSSFWorkbook) Then
                target = If(FileFormat = XlFileFormat.xlExcel8, CType(New HSSFWorkbook(), IWorkbook), New XSSFWorkbook())
                For s As Integer = 0 To mBook.NumberOfSheets - 1
                    Dim source As New Worksheet(mApp, mBook.GetSheetAt(s))
                    Dim copy As New Worksheet(mApp, target.CreateSheet(source.mSheet.SheetName))
                    For Each row As IRow In source.mSheet
                        For Each cell As ICell In row
                            Dim value As Object = source.Cells(row.RowNum + 1, cell.ColumnIndex + 1).Value
                            If value IsNot Nothing Then copy.Cells(row.RowNum + 1, cell.ColumnIndex + 1).Value = value
                        Next
                    Next
                Next
                target.SetActiveSheet(mBook.ActiveSheetIndex)
            End If
            If TypeOf target Is XSSFWorkbook Then
                CType(target, XSSFWorkbook).WorkbookType = If(FileFormat = XlFileFormat.xlOpenXMLWorkbookMacroEnabled, XSSFWorkbookType.XLSM, XSSFWorkbookType.XLSX)
            End If
            Using stream As New FileStream(Filename, FileMode.Create, FileAccess.Write)
                target.Write(stream, True)
            End Using
        End If
        _Name = Path.GetFileName(Filename)
    End Sub
End Class

Public Class Worksheet
    Private ReadOnly mApp As Application
    Friend ReadOnly mSheet As ISheet

    Friend Sub New(app As Application, sheet As ISheet)
        mApp = app
        mSheet = sheet
    End Sub

    ' 1-based, as in Excel; a row or column below 1 fails as it does there.
    Public ReadOnly Property Cells(RowIndex As Integer, ColumnIndex As Integer) As Range
        Get
            If RowIndex < 1 OrElse ColumnIndex < 1 Then
                Throw New System.Runtime.InteropServices.COMException("Exception from HRESULT: 0x800A03EC", &H800A03EC)
            End If
            Return New Range(mApp, mSheet, RowIndex, ColumnIndex)
        End Get
    End Property
End Class

Public Class Range
    Private ReadOnly mApp As Application
    Friend ReadOnly mSheet As ISheet
    Public ReadOnly Property Row As Integer
    Public ReadOnly Property Column As Integer

    Friend Sub New(app As Application, sheet As ISheet, rowIndex As Integer, columnIndex As Integer)
        mApp = app
        mSheet = sheet
        Row = rowIndex
        Column = columnIndex
    End Sub

    ' The cell's text or number; Nothing for an empty cell.
    Public Property Value As Object
        Get
            Dim cell As ICell = mSheet.GetRow(Row - 1)?.GetCell(Column - 1)
            If cell Is Nothing Then Return Nothing
            Dim kind As CellType = If(cell.CellType = CellType.Formula, cell.CachedFormulaResultType, cell.CellType)
            Select Case kind
                Case CellType.String
                    ' A formula that yields an empty string gives Nothing in this stub, unlike
                    ' Excel, which gives an empty string.
                    If cell.StringCellValue = "" Then Return Nothing
                    Return cell.StringCellValue
                Case CellType.Numeric
                    ' A date-formatted cell gives a Double in this stub, unlike Excel's Value,
                    ' which gives a Date.
                    Return cell.NumericCellValue
                Case CellType.Boolean
                    Return cell.BooleanCellValue
                Case Else
                    Return Nothing
            End Select
        End Get
        Set(value As Object)
            Dim r As IRow = If(mSheet.GetRow(Row - 1), mSheet.CreateRow(Row - 1))
            Dim cell As ICell = If(r.GetCell(Column - 1), r.CreateCell(Column - 1))
            If TypeOf value Is String Then
                ' A string that looks like a number is stored as text in this stub, unlike Excel,
                ' which stores it as a number.
                cell.SetCellValue(CStr(value))
            ElseIf TypeOf value Is Boolean Then
                cell.SetCellValue(CBool(value))
            Else
                ' Nothing is written as 0 in this stub, since CDbl turns it into 0, unlike Excel,
                ' which empties the cell.
                cell.SetCellValue(CDbl(value))
            End If
        End Set
    End Property

    ' "$B$3": column letters and row number.
    Public Function Address(Optional RowAbsolute As Boolean = True, Optional ColumnAbsolute As Boolean = True, Optional ReferenceStyle As XlReferenceStyle = XlReferenceStyle.xlA1) As String
        Return New CellReference(Row - 1, Column - 1, RowAbsolute, ColumnAbsolute).FormatAsString()
    End Function

    Public Sub [Select]()
        mApp.mSelection = Me
    End Sub
End Class
