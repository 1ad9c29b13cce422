' Moves data between a WinForms DataGridView and Excel files using NPOI. Export takes the grid's
' DataTable DataSource and builds a legacy HSSF workbook in memory, and SaveBytesToFile then
' copies its bytes to disk. Tables with more than 60000 rows go to WriteSummarySheet, which splits
' them across numbered files. Import picks an XSSF or HSSF reader by file extension, reads the
' first sheet, uses its first row as column names and binds the resulting DataTable to the grid.
' Most failures during import are shown in AboutDialog messages and not thrown.
Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.XSSF.UserModel
Imports Dialogs
Imports Localization

Namespace GridExport
    ''' <summary>
    ''' Every member except GridToDataTable is Shared, so an instance is only needed to call that
    ''' one method.
    ''' </summary>
    Friend Class DataGridExporter
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Returns False without writing when there is no data, the dialog is cancelled, or the
        ''' chosen name lacks one of the two accepted endings. Otherwise it returns the result of
        ''' WriteTableToXls.
        ''' </summary>
        Public Shared Function ExportWithDialog(ByVal grid As Object, Optional ByVal defaultFileName As String = "导出数据") As Boolean
            Dim result As Boolean
            Dim table As DataTable
            Dim dialog As SaveFileDialog
            Dim fileName As String
            Dim extension As String

            dialog = New SaveFileDialog()
            ' DirectCast throws if grid is not a DataGridView or if its DataSource is some other
            ' type, such as a BindingSource. A Nothing DataSource passes through and is handled
            ' just below.
            table = DirectCast(DirectCast(grid, DataGridView).DataSource, DataTable)
            If table Is Nothing Then
                Dim noDataMessage As AboutDialog = New AboutDialog(AppResources.rbj(5982), AppResources.rbj(3734))
                noDataMessage.ShowDialog()
                result = False
                Return result
            End If
            ' An empty table is refused the same way as a missing one, so an export made through
            ' the dialog always has at least one data row.
            If Not table.Rows.Count > 0 Then
                Dim noRowsMessage As AboutDialog = New AboutDialog(AppResources.rbj(5982), AppResources.rbj(3734))
                noRowsMessage.ShowDialog()
                result = False
                Return result
            End If

            ' Stays empty when the user cancels, which the extension test below turns into a False
            ' result.
            fileName = ""
            dialog.RestoreDirectory = True
            dialog.AddExtension = True
            dialog.DefaultExt = AppResources.rbj(6006)
            dialog.Filter = AppResources.rbj(6016)
            dialog.Title = AppResources.rbj(6060)
            dialog.FileName = defaultFileName
            If dialog.ShowDialog() = DialogResult.OK Then
                fileName = dialog.FileName
            End If
            dialog = Nothing

            ' Right of an empty string is empty, so a cancelled dialog exits here. The test
            ' compares the last four characters exactly, so a name with other casing falls to the
            ' Else branch and returns False with no message.
            extension = Right(fileName, 4)
            If extension = "" Then
                result = False
            ElseIf extension = AppResources.rbj(6074) Or extension = AppResources.rbj(6086) Then
                result = WriteTableToXls(DirectCast(DirectCast(grid, DataGridView).DataSource, DataTable), fileName)
            Else
                result = False
            End If
            Return result
        End Function

        ''' <summary>
        ''' Does no empty check, so an empty table gives a file with only the header row.
        ''' </summary>
        Public Shared Function ExportDataSource(ByVal grid As Object, ByVal fileName As Object) As Boolean
            Return WriteTableToXls(DirectCast(DirectCast(grid, DataGridView).DataSource, DataTable), fileName)
        End Function

        ''' <summary>
        ''' Writes column names to sheet row 0 and each DataRow to the sheet row one below its table
        ''' index. Larger tables are passed on to WriteSummarySheet.
        ''' </summary>
        Public Shared Function WriteTableToXls(ByVal table As Object, ByVal fileName As Object) As Boolean
            Dim result As Boolean
            Dim source As DataTable = DirectCast(table, DataTable)

            ' For 60000 rows, 59999 < 60000 and a single file is written. For 60001 rows, 60000
            ' fails the test and the split path is taken.
            If source.Rows.Count - 1 < 60000 Then
                Dim workbook As HSSFWorkbook = New HSSFWorkbook()
                Dim sheet As HSSFSheet = DirectCast(workbook.CreateSheet(AppResources.rbj(6098)), HSSFSheet)
                Dim headerRow As HSSFRow = DirectCast(sheet.CreateRow(0), HSSFRow)
                For columnIndex As Integer = 0 To source.Columns.Count - 1
                    headerRow.CreateCell(columnIndex).SetCellValue(source.Columns(columnIndex).ColumnName)
                Next
                For rowIndex As Integer = 0 To source.Rows.Count - 1
                    Dim dataRow As HSSFRow = DirectCast(sheet.CreateRow(rowIndex + 1), HSSFRow)
                    For columnIndex As Integer = 0 To source.Columns.Count - 1
                        ' Every value is stored as text through ToString, so numbers and dates
                        ' lose their cell type and DBNull becomes an empty cell.
                        dataRow.CreateCell(columnIndex).SetCellValue(source.Rows(rowIndex)(columnIndex).ToString())
                    Next
                Next
                ' The workbook is serialized to memory first, and SaveBytesToFile copies the
                ' finished buffer to the target path.
                Dim stream As MemoryStream = New MemoryStream()
                workbook.Write(stream)
                SaveBytesToFile(stream, fileName)
                workbook = Nothing
                stream.Close()
                stream.Dispose()
                result = True
            Else
                ' Only the base name is passed on. The split writer appends a suffix to it, so no
                ' file is created under the exact chosen name.
                result = WriteSummarySheet(table, fileName)
            End If
            Return result
        End Function

        ''' <summary>
        ''' Writes the table as consecutive blocks of up to 60000 rows, each in its own workbook
        ''' with a repeated header row. Each block is saved under the base name plus a separator,
        ''' the block index and an ending from resources.
        ''' </summary>
        Public Shared Function WriteSummarySheet(ByVal table As Object, ByVal fileName As Object) As Boolean
            Dim result As Boolean
            Dim source As DataTable = DirectCast(table, DataTable)
            Dim rowTotal As Long = 0
            Dim fileCount As Long = 0
            Dim workbook As HSSFWorkbook
            Dim sheet As HSSFSheet
            Dim headerRow As HSSFRow
            Dim dataRow As HSSFRow
            Dim sheetRow As Long
            Dim stream As MemoryStream

            ' The loop below runs fileCount + 1 times, one file per started block of 60000 rows.
            ' For 150001 rows, 150000 \ 60000 = 2 gives files 0, 1 and 2.
            fileCount = (source.Rows.Count - 1) \ 60000
            rowTotal = source.Rows.Count
            For fileIndex As Long = 0 To fileCount
                workbook = New HSSFWorkbook()
                sheet = DirectCast(workbook.CreateSheet(AppResources.rbj(6098)), HSSFSheet)
                headerRow = DirectCast(sheet.CreateRow(0), HSSFRow)
                For columnIndex As Integer = 0 To source.Columns.Count - 1
                    headerRow.CreateCell(columnIndex).SetCellValue(source.Columns(columnIndex).ColumnName)
                Next

                ' Restarting at zero for each file makes every sheet's data begin at row 1, under
                ' its own header.
                sheetRow = 0
                For rowIndex As Long = fileIndex * 60000 To fileIndex * 60000 + 60000 - 1
                    ' Stops the last, partly filled block. For 150001 rows, block 2 covers indexes
                    ' 120000 to 150000, which is 30001 rows, and stops at index 150001.
                    If rowIndex + 1 > rowTotal Then
                        Exit For
                    End If
                    dataRow = DirectCast(sheet.CreateRow(CInt(sheetRow + 1)), HSSFRow)
                    For columnIndex As Integer = 0 To source.Columns.Count - 1
                        dataRow.CreateCell(columnIndex).SetCellValue(source.Rows(CInt(rowIndex))(columnIndex).ToString())
                    Next
                    sheetRow = sheetRow + 1
                Next

                stream = New MemoryStream()
                workbook.Write(stream)
                SaveBytesToFile(stream, DirectCast(fileName, String) & AppResources.rbj(3202) & CStr(fileIndex) & AppResources.rbj(6114))
                workbook = Nothing
                stream.Close()
                stream.Dispose()
            Next
            result = True
            Return result
        End Function

        ''' <summary>
        ''' Creates or truncates the file and writes the whole buffer. It returns True on success,
        ''' and any IO exception reaches the caller.
        ''' </summary>
        Public Shared Function SaveBytesToFile(ByVal stream As Object, ByVal fileName As Object) As Boolean
            Dim result As Boolean
            Dim fileStream As FileStream = New FileStream(DirectCast(fileName, String), FileMode.Create, FileAccess.Write)
            ' ToArray copies the entire buffer regardless of Position, so the stream need not be
            ' rewound after workbook.Write.
            Dim data As Byte() = DirectCast(stream, MemoryStream).ToArray()
            fileStream.Write(data, 0, data.Length)
            fileStream.Flush()
            fileStream.Close()
            fileStream.Dispose()
            data = Nothing
            result = True
            Return result
        End Function

        ''' <summary>
        ''' Binds the table read from fileName to the grid and returns its success flag. If the call
        ''' or the binding throws, it tries exactly once more, and an exception on that second try
        ''' reaches the caller.
        ''' </summary>
        Public Shared Function LoadIntoGridSafely(ByVal grid As Object, ByVal fileName As Object) As Boolean
            Dim result As Boolean
            Dim loaded As Boolean
            Dim retryLoaded As Boolean
            Try
                DirectCast(grid, DataGridView).DataSource = ReadDataTableFromFile(fileName, loaded)
                result = loaded
            Catch ex As Exception
                DirectCast(grid, DataGridView).DataSource = ReadDataTableFromFile(fileName, retryLoaded)
                result = retryLoaded
            End Try
            grid = Nothing
            Return result
        End Function

        ''' <summary>
        ''' Returns the first sheet as a DataTable with string values and sets success to True. On
        ''' any failure it shows a message, leaves success False and returns Nothing.
        ''' </summary>
        Public Shared Function ReadDataTableFromFile(ByVal fileName As Object, ByRef success As Boolean) As DataTable
            Dim result As DataTable = Nothing
            Dim path As String
            Dim extension As String

            success = False
            path = DirectCast(fileName, String)
            extension = System.IO.Path.GetExtension(DirectCast(fileName, String))
            Try
                ' GetExtension keeps the leading dot, and the comparison is case-sensitive.
                If extension = AppResources.rbj(6128) Then
                    Try
                        Dim workbook As XSSFWorkbook
                        ' The Using block closes the file once the constructor has read it, so
                        ' later work uses only the in-memory workbook.
                        Using fileStream As FileStream = New FileStream(path, FileMode.Open, FileAccess.Read)
                            workbook = New XSSFWorkbook(DirectCast(fileStream, Stream))
                        End Using
                        Dim sheet As XSSFSheet = DirectCast(workbook.GetSheetAt(0), XSSFSheet)
                        Dim rows As IEnumerator = DirectCast(sheet.GetRowEnumerator(), IEnumerator)
                        Dim table As DataTable = New DataTable()
                        ' Column names come from the string values of row 0. A missing or non-text
                        ' header cell throws and is caught below.
                        For columnIndex As Integer = 0 To sheet.GetRow(0).LastCellNum - 1
                            table.Columns.Add(sheet.GetRow(0).GetCell(columnIndex).StringCellValue)
                        Next
                        ' The enumerator yields only physical rows, header included, so blank
                        ' sheet rows leave no gaps in the table.
                        While rows.MoveNext()
                            Dim row As XSSFRow = DirectCast(rows.Current, XSSFRow)
                            Dim dataRow As DataRow = table.NewRow()
                            ' A row with more cells than the header throws when indexing past the
                            ' last column, and the whole read fails through the catch.
                            For cellIndex As Integer = 0 To row.LastCellNum - 1
                                Dim cell As XSSFCell = DirectCast(row.GetCell(cellIndex), XSSFCell)
                                If cell Is Nothing Then
                                    dataRow(cellIndex) = Nothing
                                Else
                                    dataRow(cellIndex) = cell.ToString()
                                End If
                            Next
                            table.Rows.Add(dataRow)
                        End While
                        ' Drops the header row, which the enumerator added as the first data row.
                        ' A sheet with only a header gives a table with columns and no rows.
                        table.Rows.RemoveAt(0)
                        success = True
                        result = table
                        Return result
                    Catch ex As Exception
                        success = False
                        Dim errorMessage As AboutDialog = New AboutDialog(AppResources.rbj(6142) & ex.ToString(), AppResources.rbj(3734))
                        errorMessage.ShowDialog()
                    End Try
                ElseIf extension = AppResources.rbj(6074) Then
                    Try
                        Dim workbook As HSSFWorkbook
                        Using fileStream As FileStream = New FileStream(path, FileMode.Open, FileAccess.Read)
                            workbook = New HSSFWorkbook(DirectCast(fileStream, Stream))
                        End Using
                        Dim sheet As HSSFSheet = DirectCast(workbook.GetSheetAt(0), HSSFSheet)
                        Dim rows As IEnumerator = DirectCast(sheet.GetRowEnumerator(), IEnumerator)
                        Dim table As DataTable = New DataTable()
                        For columnIndex As Integer = 0 To sheet.GetRow(0).LastCellNum - 1
                            table.Columns.Add(sheet.GetRow(0).GetCell(columnIndex).StringCellValue)
                        Next
                        While rows.MoveNext()
                            Dim row As HSSFRow = DirectCast(rows.Current, HSSFRow)
                            Dim dataRow As DataRow = table.NewRow()
                            For cellIndex As Integer = 0 To row.LastCellNum - 1
                                Dim cell As HSSFCell = DirectCast(row.GetCell(cellIndex), HSSFCell)
                                If cell Is Nothing Then
                                    dataRow(cellIndex) = Nothing
                                Else
                                    dataRow(cellIndex) = cell.ToString()
                                End If
                            Next
                            table.Rows.Add(dataRow)
                        End While
                        table.Rows.RemoveAt(0)
                        success = True
                        result = table
                        Return result
                    Catch ex As Exception
                        success = False
                        Dim errorMessage As AboutDialog = New AboutDialog(AppResources.rbj(6142) & ex.ToString(), AppResources.rbj(3734))
                        errorMessage.ShowDialog()
                    End Try
                Else
                    success = False
                    Dim formatMessage As AboutDialog = New AboutDialog(AppResources.rbj(6208), AppResources.rbj(3734))
                    formatMessage.ShowDialog()
                End If
            Catch ex As Exception
                success = False
                Dim failureMessage As AboutDialog = New AboutDialog(AppResources.rbj(6208), AppResources.rbj(3734))
                failureMessage.ShowDialog()
            End Try
            Return result
        End Function

        ''' <summary>
        ''' Copies the grid's visible contents into a new DataTable of string columns named after
        ''' the grid columns. It does not read the DataSource.
        ''' </summary>
        Public Function GridToDataTable(ByVal grid As DataGridView) As DataTable
            Dim result As DataTable
            Dim table As DataTable = New DataTable()
            Dim column As DataColumn
            Dim row As DataRow

            For columnIndex As Integer = 0 To grid.Columns.Count - 1
                column = New DataColumn(grid.Columns(columnIndex).Name.ToString())
                table.Columns.Add(column)
            Next
            ' Rows.Count includes the new-row placeholder when the grid allows adding rows, which
            ' adds a row of empty strings.
            For rowIndex As Integer = 0 To grid.Rows.Count - 1
                row = table.NewRow()
                For cellIndex As Integer = 0 To grid.Columns.Count - 1
                    ' Convert.ToString turns a Nothing cell value into an empty string, so no cell
                    ' in the result is DBNull.
                    row(cellIndex) = Convert.ToString(grid.Rows(rowIndex).Cells(cellIndex).Value)
                Next
                table.Rows.Add(row)
            Next
            result = table
            Return result
        End Function
    End Class
End Namespace
