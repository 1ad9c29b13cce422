Namespace OperatorEditor
''' <summary>
''' The operators page of Installer.SetupForm (SalesData.OperatorRecord through
''' SalesData.SalesDataAccess), the twin of RecordEditor.RecordEditorForm: a grid of all
''' operators, a row click loads one, Add / Edit / Delete / Cancel / Save. The operator's number
''' (YeWuYuanGongHao) is the key.
''' </summary>
Partial Class OperatorEditorForm
    ''' <summary>
    ''' Record from the last row click or save: Cancel shows it again, and a save in edit mode finds
    ''' the row to update by its number.
    ''' </summary>
    Private currentItem As New SalesData.OperatorRecord
    ''' <summary>
    ''' Set by Add and cleared by Edit; Save uses it to choose between insert and update.
    ''' </summary>
    Private isAdding As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub OperatorEditorForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ShowData()
        SetEditing(False)
    End Sub

    ''' <summary>
    ''' Each call builds a fresh connection from the per-account ConnectionSettings; callers open it
    ''' with TryOpen and finish with ds.IsOpen() whether or not the open succeeded.
    ''' </summary>
    Private Function NewConnection() As DataAccess.ConnectionManager
        Dim ds = New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
        ds.MySqlProvider.conect(Messages.AppConstants.ConnectionSettings)
        Return ds
    End Function

    ''' <summary>
    ''' If the connection cannot be opened, the grid keeps whatever rows it already shows.
    ''' </summary>
    Private Sub ShowData()
        Dim ds = NewConnection()
        If ds.TryOpen() Then
            DataGridView1.DataSource = SalesData.SalesDataAccess.BuildReportTable(ds.GetMySqlConnection())
        End If
        ds.IsOpen()
    End Sub

    ''' <summary>
    ''' Add and Edit unlock the text boxes and leave only Cancel and Save enabled; the rest lock
    ''' them again.
    ''' </summary>
    Private Sub SetEditing(ByVal editing As Boolean)
        TextBox2.ReadOnly = Not editing
        TextBox3.ReadOnly = Not editing
        ' Buttons 1 to 3 are Add, Edit and Delete, and 4 and 5 are Cancel and Save, so only one
        ' set is usable at a time.
        ToolStripButton1.Enabled = Not editing
        ToolStripButton2.Enabled = Not editing
        ToolStripButton3.Enabled = Not editing
        ToolStripButton4.Enabled = editing
        ToolStripButton5.Enabled = editing
    End Sub

    Private Function ReadRecord() As SalesData.OperatorRecord
        ' TextBox2 holds the name and TextBox3 holds the number.
        Return New SalesData.OperatorRecord With {.YeWuYuanXingMing = TextBox2.Text, .YeWuYuanGongHao = TextBox3.Text}
    End Function

    Private Sub ShowRecord(ByVal x As SalesData.OperatorRecord)
        TextBox2.Text = x.YeWuYuanXingMing
        TextBox3.Text = x.YeWuYuanGongHao
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        ' The flag is set before the boxes are cleared to an empty record, so Save knows it must
        ' insert.
        isAdding = True
        SetEditing(True)
        ShowRecord(New SalesData.OperatorRecord())
    End Sub

    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        ' Edit needs a number in the box, which in browse mode is the number of the record last
        ' shown.
        If ReadRecord().YeWuYuanGongHao <> "" Then
            isAdding = False
            SetEditing(True)
        End If
    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        Dim x As SalesData.OperatorRecord = ReadRecord()
        If x.YeWuYuanGongHao <> "" Then
            Dim tip = New App.Prompts.ConfirmDialog(x.YeWuYuanXingMing, "")
            If tip.ShowDialog() = DialogResult.OK Then
                Dim ds = NewConnection()
                If ds.TryOpen() Then
                    ' Delete is keyed by the number and the confirm dialog shows the name; on
                    ' success the grid is reloaded and the boxes cleared, and the message dialog
                    ' below appears whether or not a row was deleted.
                    If SalesData.SalesDataAccess.ExecuteAndCheckAffected(x.YeWuYuanGongHao, ds.GetMySqlConnection()) Then
                        ShowData()
                        currentItem = New SalesData.OperatorRecord()
                        ShowRecord(currentItem)
                    End If
                    Dim tipn = New Dialogs.AboutDialog("", "")
                    tipn.ShowDialog()
                End If
                ds.IsOpen()
            End If
        End If
    End Sub

    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        ' Typed changes are dropped by showing currentItem again; isAdding is left as it is, since
        ' the next Add or Edit sets it.
        SetEditing(False)
        ShowRecord(currentItem)
    End Sub

    Private Sub ToolStripButton5_Click(sender As Object, e As EventArgs) Handles ToolStripButton5.Click
        Dim ds = NewConnection()
        If ds.TryOpen() Then
            Dim x As SalesData.OperatorRecord = ReadRecord()
            Dim saved As Boolean
            If isAdding Then
                ' On add, an empty or existing number is refused before any insert is tried.
                saved = x.YeWuYuanGongHao <> "" AndAlso Not SalesData.SalesDataAccess.HasMatchingRow(x.YeWuYuanGongHao, ds.GetMySqlConnection()) AndAlso SalesData.SalesDataAccess.SaveNewRecord(x, ds.GetMySqlConnection())
            Else
                ' An edit is keyed by the number loaded before editing.
                saved = SalesData.SalesDataAccess.SaveExistingRecord(x, currentItem.YeWuYuanGongHao, ds.GetMySqlConnection())
            End If
            If saved Then
                ShowData()
                SetEditing(False)
                ' After an add the form starts empty; after an edit the saved record becomes
                ' current, so its possibly new number keys the next edit.
                currentItem = If(isAdding, New SalesData.OperatorRecord(), x)
                ShowRecord(currentItem)
            End If
            ' The message shows after every attempt that got a connection; on failure the form
            ' stays in editing mode with the typed text kept.
            Dim tip = New Dialogs.AboutDialog("", "")
            tip.ShowDialog()
        End If
        ds.IsOpen()
    End Sub

    Private Sub DataGridView1_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded
        ' Every row header is renumbered from 1 on each add event, e.g. a load of three rows gives
        ' headers 1, 2 and 3.
        For j As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(j).HeaderCell.Value = (j + 1).ToString
        Next
    End Sub

    ''' <summary>
    ''' Column 1 of the grid holds the number that looks the whole record up again; the record
    ''' is shown only when it is found.
    ''' </summary>
    Private Sub DataGridView1_MouseClick(sender As Object, e As MouseEventArgs) Handles DataGridView1.MouseClick
        ' A click on a grid with no current cell, such as an empty grid, does nothing.
        If DataGridView1.CurrentCell Is Nothing Then Return
        Dim ds = NewConnection()
        If ds.TryOpen() Then
            Dim x As SalesData.OperatorRecord = SalesData.SalesDataAccess.MapReaderToRecord(DataGridView1.CurrentRow.Cells(1).Value, ds.GetMySqlConnection())
            ' currentItem is replaced before the found check, so Cancel afterwards shows what this
            ' lookup returned.
            currentItem = x
            If x.YeWuYuanGongHao <> "" Then
                ShowRecord(x)
                SetEditing(False)
            End If
        End If
        ds.IsOpen()
    End Sub
End Class
End Namespace
