' Shows shelf item records in a grid and lets the user view, add, edit and delete one record at a
' time through two text boxes and five toolbar buttons. The grid is filled by a background worker
' that opens its own MySQL connection and passes the table back to the UI thread. Each successful
' add, update or delete starts that worker again to reload the grid. Every database action builds
' a fresh ConnectionManager, calls conect and TryOpen, and calls IsOpen when done. The form
' switches between a view mode (text boxes read-only, buttons 1 to 3 enabled) and an edit mode
' (text boxes writable, buttons 4 and 5 enabled), with isAdding choosing insert or update on save.
Namespace RecordEditor
Class RecordEditorForm
    ''' <summary>
    ''' Typed as Object but always holds a ShelfPositions.ItemRecord, which the update path casts
    ''' back. Cancel restores it, and its BianHao keys the row that an edit replaces.
    ''' </summary>
    Dim currentItem As Object = New ShelfPositions.ItemRecord
    ''' <summary>
    ''' Locks the text boxes right after starting the load, so the form opens in view mode while the
    ''' grid fills asynchronously; the IsBusy check keeps RunWorkerAsync from throwing when a run is
    ''' already in progress.
    ''' </summary>
    Private Sub RecordEditorForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BackgroundWorker1.WorkerReportsProgress = True
        BackgroundWorker1.WorkerSupportsCancellation = True

        If BackgroundWorker1.IsBusy <> True Then
            BackgroundWorker1.RunWorkerAsync()
        End If
        LockTextBoxes()
    End Sub
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim ds = New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
        ds.MySqlProvider.conect(Messages.AppConstants.ConnectionSettings)

        Dim success As Boolean = ds.TryOpen()
        ' If TryOpen fails nothing is invoked and the grid keeps its current contents.
        If success Then
            ' DoWork runs off the UI thread, so the grid must be set through Invoke. The table
            ' arrives as the EventHandler's sender and ShowData's first parameter receives it.
            Invoke(New EventHandler(AddressOf ShowData), New Object() {ShelfPositions.DbQueryHelper.BuildFilteredTable(ds.GetMySqlConnection()), EventArgs.Empty})
        End If

        ds.IsOpen()
    End Sub
    ''' <summary>
    ''' Exceptions raised in DoWork arrive here as e.Error; with an empty body nothing reports them
    ''' and the grid is left as it was.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
    End Sub


    ''' <summary>
    ''' Runs on the UI thread through Invoke, and rebinding DataSource replaces the rows, which
    ''' raises RowsAdded and so renumbers the row headers.
    ''' </summary>
    Private Sub ShowData(ByVal data As DataTable, ByVal e As EventArgs)
        DataGridView1.DataSource = data
    End Sub

    ''' <summary>
    ''' Only direct children of Panel1 whose type is exactly TextBox are affected, because the exact
    ''' GetType comparison skips TextBox subclasses and the loop does not look inside nested
    ''' containers.
    ''' </summary>
    Private Sub LockTextBoxes()
        For Each item As Object In Panel1.Controls
            If item.GetType = GetType(System.Windows.Forms.TextBox) Then
                Dim t As System.Windows.Forms.TextBox = item
                t.ReadOnly = True
            End If
        Next
    End Sub
    ''' <summary>
    ''' Uses the same matching rule as LockTextBoxes and is used when entering edit mode.
    ''' </summary>
    Private Sub UnlockTextBoxes()
        For Each item As Object In Panel1.Controls
            If item.GetType = GetType(System.Windows.Forms.TextBox) Then
                Dim t As System.Windows.Forms.TextBox = item
                t.ReadOnly = False
            End If
        Next
    End Sub
    ''' <summary>
    ''' Builds a record from the two text boxes only, TextBox2 to WeiZhi and TextBox3 to BianHao, so
    ''' save and delete act on just these two values.
    ''' </summary>
    Private Function ReadRecord() As ShelfPositions.ItemRecord
        Dim x As New ShelfPositions.ItemRecord
        x.WeiZhi = TextBox2.Text
        x.BianHao = TextBox3.Text
        Return x
    End Function
    Private Sub ShowRecord(ByVal x As ShelfPositions.ItemRecord)
        TextBox2.Text = x.WeiZhi
        TextBox3.Text = x.BianHao
    End Sub
    ''' <summary>
    ''' Enters edit mode for a new record: isAdding makes Save insert rather than update, and the
    ''' text boxes are filled from a newly constructed ItemRecord instead of the current one.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        isAdding = True
        UnlockTextBoxes()
        ToolStripButton1.Enabled = False
        ToolStripButton2.Enabled = False
        ToolStripButton3.Enabled = False
        ToolStripButton4.Enabled = True
        ToolStripButton5.Enabled = True

        ShowRecord(New ShelfPositions.ItemRecord())
    End Sub
    ''' <summary>
    ''' Set by buttons 1 and 2 and read only by ToolStripButton5_Click to choose between insert and
    ''' update.
    ''' </summary>
    Private isAdding As Boolean
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        Dim lisenr As ShelfPositions.ItemRecord = New ShelfPositions.ItemRecord
        lisenr = ReadRecord()
        ' An empty WeiZhi means no record is shown, so edit mode is not entered and isAdding keeps
        ' its previous value.
        If lisenr.WeiZhi <> "" Then
            isAdding = False
            UnlockTextBoxes()
            ToolStripButton1.Enabled = False
            ToolStripButton2.Enabled = False
            ToolStripButton3.Enabled = False
            ToolStripButton4.Enabled = True
            ToolStripButton5.Enabled = True
        End If
    End Sub
    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        Dim lisenr As ShelfPositions.ItemRecord = New ShelfPositions.ItemRecord
        lisenr = ReadRecord()
        If lisenr.WeiZhi <> "" Then
            ' Deletion happens only after the confirmation dialog returns OK, and the dialog is
            ' given the record's WeiZhi.
            Dim tip = New App.Prompts.ConfirmDialog("" & lisenr.WeiZhi, "")
            If tip.ShowDialog() = DialogResult.OK Then
                Dim ds = New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
                ds.MySqlProvider.conect(Messages.AppConstants.ConnectionSettings)
                Dim scon As Boolean = ds.TryOpen()
                If scon Then
                    ' The row to delete is chosen by the BianHao in TextBox3, which is read-only
                    ' in view mode and so matches the record last shown.
                    Dim result As Boolean = ShelfPositions.DbQueryHelper.DeleteObject(lisenr.BianHao, ds.GetMySqlConnection())
                    If result Then
                        BackgroundWorker1.WorkerReportsProgress = True
                        BackgroundWorker1.WorkerSupportsCancellation = True
                        If BackgroundWorker1.IsBusy <> True Then
                            BackgroundWorker1.RunWorkerAsync()
                        End If
                        ' currentItem and the text boxes are reset together, so a later Cancel
                        ' shows the empty record rather than the deleted one.
                        currentItem = New ShelfPositions.ItemRecord()
                        ShowRecord(New ShelfPositions.ItemRecord())
                        Dim tipn = New Dialogs.AboutDialog("", "")
                        tipn.ShowDialog()
                    Else
                        Dim tipn = New Dialogs.AboutDialog("", "")
                        tipn.ShowDialog()
                    End If
                End If
                ds.IsOpen()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Cancel returns to view mode and redisplays currentItem, discarding whatever was typed; after
    ''' a cancelled add this brings back the record selected before it.
    ''' </summary>
    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        LockTextBoxes()
        ToolStripButton1.Enabled = True
        ToolStripButton2.Enabled = True
        ToolStripButton3.Enabled = True
        ToolStripButton4.Enabled = False
        ToolStripButton5.Enabled = False

        ShowRecord(currentItem)
    End Sub
    Private Sub ToolStripButton5_Click(sender As Object, e As EventArgs) Handles ToolStripButton5.Click
        ' The connection is opened before the mode is checked, so if the open fails the form stays
        ' in edit mode and no message is shown.
        Dim ds = New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
        ds.MySqlProvider.conect(Messages.AppConstants.ConnectionSettings)
        Dim scon As Boolean = ds.TryOpen()
        If scon Then
            If isAdding Then
                Dim lisenr As ShelfPositions.ItemRecord = New ShelfPositions.ItemRecord
                lisenr = ReadRecord()
                ' Insert needs a non-empty WeiZhi; each failure branch shows a dialog and stays in
                ' edit mode, so the user can correct the fields and save again.
                If lisenr.WeiZhi = "" Then
                    Dim tipn = New Dialogs.AboutDialog("", "")
                    tipn.ShowDialog()
                Else
                    ' On add, an existing BianHao is rejected before any insert is tried.
                    Dim exist As Boolean = ShelfPositions.DbQueryHelper.ExistsInDatabase(lisenr.BianHao, ds.GetMySqlConnection())
                    If exist Then
                        Dim tipn = New Dialogs.AboutDialog("", "")
                        tipn.ShowDialog()
                    Else
                        Dim result As Boolean = ShelfPositions.DbQueryHelper.InsertObject(lisenr, ds.GetMySqlConnection())
                        If result Then
                            BackgroundWorker1.WorkerReportsProgress = True
                            BackgroundWorker1.WorkerSupportsCancellation = True
                            If BackgroundWorker1.IsBusy <> True Then
                                BackgroundWorker1.RunWorkerAsync()
                            End If
                            Dim tip = New Dialogs.AboutDialog("", "")
                            tip.ShowDialog()
                            LockTextBoxes()
                            ToolStripButton1.Enabled = True
                            ToolStripButton2.Enabled = True
                            ToolStripButton3.Enabled = True
                            ToolStripButton4.Enabled = False
                            ToolStripButton5.Enabled = False
                            ShowRecord(New ShelfPositions.ItemRecord())
                        Else
                            Dim tipn = New Dialogs.AboutDialog("", "")
                            tipn.ShowDialog()
                        End If
                    End If
                End If
            Else
                Dim lisenr As ShelfPositions.ItemRecord = New ShelfPositions.ItemRecord
                lisenr = ReadRecord()
                ' The update is keyed by the BianHao loaded before editing, not the one now in the
                ' text box, so the code itself can be changed.
                Dim result As Boolean = ShelfPositions.DbQueryHelper.UpdateObject(lisenr, CType(currentItem, ShelfPositions.ItemRecord).BianHao, ds.GetMySqlConnection())
                If result Then
                    BackgroundWorker1.WorkerReportsProgress = True
                    BackgroundWorker1.WorkerSupportsCancellation = True
                    If BackgroundWorker1.IsBusy <> True Then
                        BackgroundWorker1.RunWorkerAsync()
                    End If
                    Dim tip = New Dialogs.AboutDialog("", "")
                    tip.ShowDialog()
                    LockTextBoxes()
                    ToolStripButton1.Enabled = True
                    ToolStripButton2.Enabled = True
                    ToolStripButton3.Enabled = True
                    ToolStripButton4.Enabled = False
                    ToolStripButton5.Enabled = False
                    ' Worked example: a record loaded with BianHao A1 and changed to A2 is updated
                    ' with key A1, and currentItem then becomes the A2 record, so the next edit is
                    ' keyed by A2.
                    currentItem = lisenr
                    ShowRecord(currentItem)
                Else
                    Dim tipn = New Dialogs.AboutDialog("", "")
                    tipn.ShowDialog()
                End If
            End If
        End If
        ds.IsOpen()
    End Sub
    Private Sub DataGridView1_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
        Dim j As Integer
        ' Headers are renumbered from 1 after every add or remove because positions shift.
        For j = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(j).HeaderCell.Value = (j + 1).ToString
        Next
    End Sub
    ''' <summary>
    ''' Applies the same renumbering as RowsAdded when rows are removed, so a grid of three rows
    ''' that loses one is relabelled 1 and 2.
    ''' </summary>
    Private Sub DataGridView1_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved
        Dim j As Integer
        For j = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(j).HeaderCell.Value = (j + 1).ToString
        Next
    End Sub
    ''' <summary>
    ''' Each click looks the selected record up again in the database through a fresh connection
    ''' instead of reading it from the grid cells.
    ''' </summary>
    Private Sub DataGridView1_MouseClick(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseClick
        Dim ds = New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
        Try
            ds.MySqlProvider.conect(Messages.AppConstants.ConnectionSettings)
            Dim scon As Boolean = ds.TryOpen()
            If scon Then
                Dim rowIndex As Long = -1
                ' CurrentCell is Nothing when the click lands outside any cell. The resulting
                ' exception is swallowed by the Catch, and Finally still closes the connection.
                rowIndex = DataGridView1.CurrentCell.RowIndex
                Dim dg As ShelfPositions.ItemRecord = New ShelfPositions.ItemRecord()
                Dim b As String = ""
                ' Column 1 holds the code (bianhao) used to look the full record up again.
                b = CStr(DataGridView1.Rows.Item(CInt(rowIndex)).Cells.Item(1).Value)
                dg = ShelfPositions.DbQueryHelper.MapRowToItem(b, ds.GetMySqlConnection())
                ' currentItem, the text boxes and the buttons change together and only on a hit, so
                ' an edit is keyed by the record the text boxes show.
                If dg.WeiZhi <> "" Then
                    currentItem = dg
                    ShowRecord(dg)
                    ' A matching click during edit mode also returns the form to view mode and
                    ' replaces any typed text.
                    LockTextBoxes()
                    ToolStripButton1.Enabled = True
                    ToolStripButton2.Enabled = True
                    ToolStripButton3.Enabled = True
                    ToolStripButton4.Enabled = False
                    ToolStripButton5.Enabled = False
                End If
            End If
        Catch tk As Exception
            Return
        Finally
            ds.IsOpen()
        End Try
    End Sub
End Class
End Namespace
