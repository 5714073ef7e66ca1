Imports MJCharConvert_110
Imports NPOI.SS.Util
Imports NPOI.XSSF.UserModel
Imports EXCEL = Microsoft.Office.Interop.Excel

' The Excel jobs through Form1's buttons, on workbooks that the tests write; the file dialogs are
' answered with a path, as a user types one.
Public Class ExcelTests
    Private Shared Function TempPath(extension As String) As String
        Return Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & "." & extension)
    End Function

    ' An .xlsx with the cells given as "C1=text", and the active cell saved in it.
    Private Shared Function Workbook(activeCell As String, ParamArray cells() As String) As String
        ' Each spec is split at "=": "B3=高" gives CellReference B3, 0-based row 2 and column 1,
        ' and a string cell 高; text after a second "=" is dropped.
        Dim book As New XSSFWorkbook()
        Dim sheet = book.CreateSheet("Sheet1")
        For Each cell In cells
            Dim ref As New CellReference(cell.Split("="c)(0))
            ' CreateRow on a row already present would replace it and lose its cells.
            If sheet.GetRow(ref.Row) Is Nothing Then sheet.CreateRow(ref.Row)
            sheet.GetRow(ref.Row).CreateCell(ref.Col).SetCellValue(cell.Split("="c)(1))
        Next
        ' The stub's Workbook starts its selection at this saved active cell, which lbSelectRange
        ' then shows.
        sheet.ActiveCell = New CellAddress(activeCell)
        Dim file = TempPath("xlsx")
        Using stream = IO.File.Create(file)
            book.Write(stream)
        End Using
        Return file
    End Function

    Private Shared Function Opened(file As String) As Form1
        Dim f As New Form1()
        ' The form is shown inside Answer so a box at load is answered with OK; the open button's
        ' file dialog then gets the path.
        Answer(Sub() f.Show())
        Answer(Sub() f.btExcelOpenFileDialog.PerformClick(), file)
        Return f
    End Function

    ' 閉じる, Yes, saved under the given name; the saved sheet's cells are read back.
    Private Shared Function SavedSheet(f As Form1, file As String) As EXCEL.Worksheet
        ' Answer pairs replies with boxes in opening order, so Yes goes to the first box and the
        ' path to the save dialog; any other box fails the assertion.
        Assert.Equal({"Excelブックの保存", "名前を付けて保存"}, Answer(Sub() f.btExcelSaveFileDialog.PerformClick(), DialogResult.Yes, file))
        Return New EXCEL.Application().Workbooks.Open(file).ActiveSheet
    End Function

    <Fact>
    Public Sub Open_ShrinksTheWindowAndShowsTheSelectedCell()
        Using f = Opened(Workbook("B3", "B3=高"))
            Assert.Equal("B3", f.lbSelectRange.Text)
            Assert.Equal(New Size(700, 150), f.Size)
            Assert.True(f.btExcelMJConvert.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Convert_WritesEachKindBesideItsCell_AndAnEmptyCellIsSkipped()
        ' Each click converts the selected cell and moves one row down; the fourth click lands on
        ' empty C4 and only shows the 変換 box.
        Using f = Opened(Workbook("C1", "C1=高丂一" & Char.ConvertFromUtf32(&HE0100), "C2=MJ028901", "C3=U+9AD8U+4E00_E0100"))
            For i = 1 To 3
                Assert.Empty(Answer(Sub() f.btExcelMJConvert.PerformClick()))
            Next
            Assert.Equal({"変換"}, Answer(Sub() f.btExcelMJConvert.PerformClick()))
            Assert.Equal("C4", f.lbSelectRange.Text)
            Dim sheet = SavedSheet(f, TempPath("xlsx"))
            ' Text in C1 fills D1 to F1: 高 is MJ028901, while 丂 and 一 with its selector give
            ' MJ999999, matching the two 外.
            Assert.Equal({"MJ028901MJ999999MJ999999", "U+9AD8U+4E02U+4E00_E0100", "外外"}, {sheet.Cells(1, 4).Value, sheet.Cells(1, 5).Value, sheet.Cells(1, 6).Value})
            ' An MJ number in C2 writes its text to the left, in B2, and its UCS to the right, in
            ' D2; UCS in C3 fills A3 and B3.
            Assert.Equal({"高", "U+9AD8"}, {sheet.Cells(2, 2).Value, sheet.Cells(2, 4).Value})
            Assert.Equal({"高一" & Char.ConvertFromUtf32(&HE0100), "MJ028901MJ999999"}, {sheet.Cells(3, 1).Value, sheet.Cells(3, 2).Value})
        End Using
    End Sub

    <Fact>
    Public Sub ConvertContinue_ConvertsEachNameDownToTheFirstEmptyCell()
        ' Empty B4 ends the run with the データなし box, so B5 past the gap stays unconverted and C5
        ' reads back as Nothing.
        Using f = Opened(Workbook("B1", "B1=高", "B2=辻" & Char.ConvertFromUtf32(&HE0102), "B3=丂", "B5=一"))
            Assert.Equal({"データなし"}, Answer(Sub() f.btExcelMJConvertContinue.PerformClick()))
            Dim sheet = SavedSheet(f, TempPath("xlsx"))
            Assert.Equal({"MJ028901", "MJ025760", "MJ999999", Nothing}, {sheet.Cells(1, 3).Value, sheet.Cells(2, 3).Value, sheet.Cells(3, 3).Value, sheet.Cells(5, 3).Value})
            Assert.Equal({"U+9AD8", "U+8FBB_E0102", "U+4E02"}, {sheet.Cells(1, 4).Value, sheet.Cells(2, 4).Value, sheet.Cells(3, 4).Value})
            Assert.Equal("外", sheet.Cells(3, 5).Value)
        End Using
    End Sub

    <Fact>
    Public Sub Open_AFileThatCannotBeRead_SaysSoOnce_AndOpensNothing()
        Dim file = TempPath("xlsx")
        IO.File.WriteAllText(file, "not a workbook")
        Using f As New Form1()
            Answer(Sub() f.Show())
            ' NPOI cannot read plain text as a workbook; the box that follows has an empty caption
            ' and takes the default OK.
            Assert.Equal({"開くファイルを選択してください", ""}, Answer(Sub() f.btExcelOpenFileDialog.PerformClick(), file))
            ' The window coming back to the front shows the selected cell only when a workbook is open.
            Assert.Empty(Answer(Sub() GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {EventArgs.Empty})))
            Assert.True(f.btExcelOpenFileDialog.Enabled)
        End Using
    End Sub

    <Theory>
    <InlineData("xls")>
    <InlineData("txt")>
    Public Sub Close_Yes_SavesInTheChosenFormat_AndTheWindowGrowsBack(extension As String)
        Using f = Opened(Workbook("A1", "A1=高"))
            Assert.Empty(Answer(Sub() f.btExcelMJConvert.PerformClick()))
            Dim file = TempPath(extension)
            ' The stub reads both back, .xls through NPOI and .txt as tab-separated text, so the
            ' same three cells are checked in either format.
            Dim sheet = SavedSheet(f, file)
            Assert.Equal({"高", "MJ028901", "U+9AD8"}, {sheet.Cells(1, 1).Value, sheet.Cells(1, 2).Value, sheet.Cells(1, 3).Value})
            Assert.Equal(New Size(700, 400), f.Size)
            Assert.True(f.btExcelOpenFileDialog.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Close_CancelStaysOpen_NoClosesUnsaved()
        Dim file = Workbook("A1", "A1=高")
        Using f = Opened(file)
            Assert.Empty(Answer(Sub() f.btExcelMJConvert.PerformClick()))
            ' Cancel answers only the first box, so no save dialog follows and the workbook stays
            ' open; No then closes it unsaved.
            Answer(Sub() f.btExcelSaveFileDialog.PerformClick(), DialogResult.Cancel)
            Assert.True(f.btExcelSaveFileDialog.Enabled)
            Answer(Sub() f.btExcelSaveFileDialog.PerformClick(), DialogResult.No)
            Assert.False(f.btExcelSaveFileDialog.Enabled)
            ' Had the conversion been saved, B1 would hold MJ028901.
            Assert.Null(New EXCEL.Application().Workbooks.Open(file).ActiveSheet.Cells(1, 2).Value)
        End Using
    End Sub
End Class
