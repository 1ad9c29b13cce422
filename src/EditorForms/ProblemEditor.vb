' Edits a list of problem descriptions stored in MySQL. A background worker loads the descriptions
' into the grid, and clicking a row copies that record into TextBox2 and into wTi. The toolbar
' buttons switch between a read-only view mode and an editable mode for adding, editing, deleting,
' saving or cancelling. The mode is carried by the ReadOnly state of Panel1's text boxes together
' with which of ToolStripButton1 to 5 are enabled, and isNewProblem picks insert or update on
' save. Each database action builds its own ConnectionManager, and a successful change starts the
' worker again unless it is still busy.
Namespace EditorForms
Partial Class ProblemEditor

    ''' <summary>
    ''' Record last picked from the grid or last updated. Its description is the key an update
    ''' replaces and what cancel puts back into TextBox2.
    ''' </summary>
    Private wTi As Problems.ProblemRecord = New Problems.ProblemRecord
    ''' <summary>
    ''' Set True by the new button and False by the edit button, and read only by the save handler
    ''' to choose between insert and update.
    ''' </summary>
    Private isNewProblem As Boolean

    Public Sub New()
        ' 此调用是 Windows 窗体设计器所必需的。
        Me.InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
    End Sub

    ''' <summary>
    ''' Starts the grid load off the UI thread and leaves the form in view mode. IsBusy is checked
    ''' because RunWorkerAsync throws InvalidOperationException while the worker is still running.
    ''' </summary>
    Private Sub ProblemEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True

        If Not Me.BackgroundWorker1.IsBusy Then
            Me.BackgroundWorker1.RunWorkerAsync()
        End If

        SetButtonEnable()
    End Sub

    ''' <summary>
    ''' This has the EventHandler shape so Control.Invoke can run it. Invoke passes its first
    ''' argument as the first parameter, so the table arrives as tbl.
    ''' </summary>
    Private Sub PopulateDataGridView_DataSource(ByVal tbl As DataTable, ByVal e As EventArgs)

        Me.DataGridView1.DataSource = tbl
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread, so the loaded table reaches the grid through Me.Invoke, which
    ''' blocks until the UI thread has set DataSource. When TryOpen returns False the grid keeps its
    ''' earlier contents.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        '操作类
        Dim ware2 As DataAccess.ConnectionManager = New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)

        ware2.MySqlProvider.conect(Messages.AppConstants.ConnectionSettings)

        Dim open As Boolean = ware2.TryOpen()

        If open Then
            Me.Invoke(New EventHandler(AddressOf Me.PopulateDataGridView_DataSource), New Object() {Problems.ProblemGateway.LoadDescriptions(ware2.GetMySqlConnection()), EventArgs.Empty})
        End If

        ' Called whether or not the open succeeded.
        ware2.IsOpen()
    End Sub

    ''' <summary>
    ''' Nothing to do here because the grid is already filled inside DoWork.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted

    End Sub

    ''' <summary>
    ''' Puts the form into view mode. Only direct children of Panel1 whose type is exactly TextBox
    ''' change; a TextBox subclass or a box inside another container keeps its ReadOnly value.
    ''' </summary>
    Private Sub SetButtonEnable()

        Dim current1 As Object
        Dim text1 As TextBox

        For Each current1 In Me.Panel1.Controls

            If current1.GetType() = GetType(TextBox) Then

                text1 = CType(current1, TextBox)

                text1.ReadOnly = True

            End If

        Next

    End Sub

    ''' <summary>
    ''' Counterpart of SetButtonEnable that makes the same boxes editable for new or edit mode.
    ''' </summary>
    Private Sub UnSetButtonEnable()

        Dim current2 As Object
        Dim text1 As TextBox

        For Each current2 In Me.Panel1.Controls

            If current2.GetType() = GetType(TextBox) Then

                text1 = CType(current2, TextBox)

                text1.ReadOnly = False

            End If

        Next

    End Sub

    ''' <summary>
    ''' Builds a fresh record from the form. Only the description is filled, so every other field of
    ''' ProblemRecord keeps its default.
    ''' </summary>
    Private Function talkContent() As Problems.ProblemRecord

        Dim wt As Problems.ProblemRecord

        wt = New Problems.ProblemRecord

        wt.WenTiShuoMing = Me.TextBox2.Text

        Return wt

    End Function

    ''' <summary>
    ''' Writes a record back to the form. Callers pass a new ProblemRecord to reset the box to a
    ''' blank record's description.
    ''' </summary>
    Private Sub talkContent(ByVal value As Problems.ProblemRecord)

        Me.TextBox2.Text = value.WenTiShuoMing

    End Sub

    ''' <summary>
    ''' Enters insert mode with editable boxes and leaves only cancel (4) and save (5) enabled, so
    ''' no other toolbar action runs until one of those is used.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        Me.isNewProblem = True

        UnSetButtonEnable()

        Me.ToolStripButton1.Enabled = False
        Me.ToolStripButton2.Enabled = False
        Me.ToolStripButton3.Enabled = False
        Me.ToolStripButton4.Enabled = True
        Me.ToolStripButton5.Enabled = True

        Me.talkContent((New Problems.ProblemRecord))

    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click

        Dim wenTi2 As Problems.ProblemRecord = New Problems.ProblemRecord

        wenTi2 = Me.talkContent()

        ' Edit mode starts only when a description is shown; with an empty box the click does
        ' nothing.
        If wenTi2.WenTiShuoMing <> "" Then

            Me.isNewProblem = False

            UnSetButtonEnable()

            Me.ToolStripButton1.Enabled = False
            Me.ToolStripButton2.Enabled = False
            Me.ToolStripButton3.Enabled = False
            Me.ToolStripButton4.Enabled = True
            Me.ToolStripButton5.Enabled = True

        End If

    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click

        Dim wenTi3 As Problems.ProblemRecord = New Problems.ProblemRecord

        wenTi3 = Me.talkContent()

        If wenTi3.WenTiShuoMing <> "" Then

            ' The confirmation text ends with the shown description, which is also the key passed
            ' to DeleteRecord.
            Dim confirm As App.Prompts.ConfirmDialog = New App.Prompts.ConfirmDialog(Localization.AppResources.rbj(46136) & wenTi3.WenTiShuoMing, Localization.AppResources.rbj(9018))

            If confirm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then

                Dim ware3 As DataAccess.ConnectionManager = New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)

                ware3.MySqlProvider.conect(Messages.AppConstants.ConnectionSettings)

                Dim open As Boolean = ware3.TryOpen()

                If open Then

                    If Problems.ProblemGateway.DeleteRecord(wenTi3.WenTiShuoMing, ware3.GetMySqlConnection()) Then

                        Me.BackgroundWorker1.WorkerReportsProgress = True
                        Me.BackgroundWorker1.WorkerSupportsCancellation = True

                        If Not Me.BackgroundWorker1.IsBusy Then
                            Me.BackgroundWorker1.RunWorkerAsync()
                        End If

                        ' wTi is reset so a later cancel shows a blank record rather than the
                        ' deleted description.
                        Me.wTi = New Problems.ProblemRecord

                        Me.talkContent((New Problems.ProblemRecord))

                        Dim doneDialog As Dialogs.AboutDialog = New Dialogs.AboutDialog(Localization.AppResources.rbj(23670), Localization.AppResources.rbj(3734))
                        doneDialog.ShowDialog()
                    Else
                        Dim failedDialog As Dialogs.AboutDialog = New Dialogs.AboutDialog(Localization.AppResources.rbj(23684), Localization.AppResources.rbj(3734))
                        failedDialog.ShowDialog()
                    End If

                End If

                ' Reached after both a failed and a successful open.
                ware3.IsOpen()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Cancel returns to view mode and puts wTi back in the box, discarding typed text. After the
    ''' new button wTi is still the last picked record, so that description reappears.
    ''' </summary>
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click

        SetButtonEnable()

        Me.ToolStripButton1.Enabled = True
        Me.ToolStripButton2.Enabled = True
        Me.ToolStripButton3.Enabled = True
        Me.ToolStripButton4.Enabled = False
        Me.ToolStripButton5.Enabled = False

        Me.talkContent(Me.wTi)

    End Sub

    ''' <summary>
    ''' Save acts only if the connection opens; otherwise nothing happens and the form stays
    ''' editable. Insert mode rejects an empty description and one that Exists finds before calling
    ''' InsertRecord. Update mode replaces the row keyed by wTi's old description: with wTi "A" and
    ''' "B" typed, UpdateRecord gets the record "B" and the key "A".
    ''' </summary>
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click

        Dim ware5 As DataAccess.ConnectionManager = New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)

        ware5.MySqlProvider.conect(Messages.AppConstants.ConnectionSettings)

        Dim open As Boolean = ware5.TryOpen()

        If open Then

            If Me.isNewProblem Then

                Dim newWenTi As Problems.ProblemRecord = New Problems.ProblemRecord

                newWenTi = Me.talkContent()

                If newWenTi.WenTiShuoMing = "" Then
                    Dim emptyDialog As Dialogs.AboutDialog = New Dialogs.AboutDialog(Localization.AppResources.rbj(46340), Localization.AppResources.rbj(3734))
                    emptyDialog.ShowDialog()
                ElseIf Problems.ProblemGateway.Exists(newWenTi.WenTiShuoMing, ware5.GetMySqlConnection()) Then
                    Dim existsDialog As Dialogs.AboutDialog = New Dialogs.AboutDialog(Localization.AppResources.rbj(46362), Localization.AppResources.rbj(3734))
                    existsDialog.ShowDialog()
                ElseIf Problems.ProblemGateway.InsertRecord(newWenTi, ware5.GetMySqlConnection()) Then

                    Me.BackgroundWorker1.WorkerReportsProgress = True
                    Me.BackgroundWorker1.WorkerSupportsCancellation = True

                    If Not Me.BackgroundWorker1.IsBusy Then
                        Me.BackgroundWorker1.RunWorkerAsync()
                    End If

                    Dim savedDialog As Dialogs.AboutDialog = New Dialogs.AboutDialog(Localization.AppResources.rbj(46194), Localization.AppResources.rbj(3734))
                    savedDialog.ShowDialog()

                    ' After a successful insert the form returns to view mode with a blank box,
                    ' and wTi is left as it was.
                    SetButtonEnable()

                    Me.ToolStripButton1.Enabled = True
                    Me.ToolStripButton2.Enabled = True
                    Me.ToolStripButton3.Enabled = True
                    Me.ToolStripButton4.Enabled = False
                    Me.ToolStripButton5.Enabled = False

                    Me.talkContent((New Problems.ProblemRecord))
                Else
                    Dim failedDialog As Dialogs.AboutDialog = New Dialogs.AboutDialog(Localization.AppResources.rbj(23610), Localization.AppResources.rbj(3734))
                    failedDialog.ShowDialog()
                End If

            Else

                ' Update mode goes straight to UpdateRecord without the empty or Exists checks
                ' used for inserts.
                Dim wtc As Problems.ProblemRecord = New Problems.ProblemRecord

                wtc = Me.talkContent()

                If Problems.ProblemGateway.UpdateRecord(wtc, Me.wTi.WenTiShuoMing, ware5.GetMySqlConnection()) Then

                    Me.BackgroundWorker1.WorkerReportsProgress = True
                    Me.BackgroundWorker1.WorkerSupportsCancellation = True

                    If Not Me.BackgroundWorker1.IsBusy Then
                        Me.BackgroundWorker1.RunWorkerAsync()
                    End If

                    Dim savedDialog As Dialogs.AboutDialog = New Dialogs.AboutDialog(Localization.AppResources.rbj(46208), Localization.AppResources.rbj(3734))
                    savedDialog.ShowDialog()

                    SetButtonEnable()

                    Me.ToolStripButton1.Enabled = True
                    Me.ToolStripButton2.Enabled = True
                    Me.ToolStripButton3.Enabled = True
                    Me.ToolStripButton4.Enabled = False
                    Me.ToolStripButton5.Enabled = False

                    ' wTi becomes the saved record, so a further edit or cancel uses the new
                    ' description as its key.
                    Me.wTi = wtc

                    Me.talkContent(Me.wTi)
                Else
                    Dim failedDialog As Dialogs.AboutDialog = New Dialogs.AboutDialog(Localization.AppResources.rbj(23596), Localization.AppResources.rbj(3734))
                    failedDialog.ShowDialog()
                End If

            End If

        End If

        ware5.IsOpen()

    End Sub

    ''' <summary>
    ''' Renumbers every row header from 1, not only the rows in e's range, so a load of three rows
    ''' shows 1, 2, 3.
    ''' </summary>
    Private Sub DataGridView1_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles DataGridView1.RowsAdded

        Dim rowNumber As Integer

        For i As Integer = 0 To Me.DataGridView1.Rows.Count - 1
            rowNumber = i + 1
            Me.DataGridView1.Rows(i).HeaderCell.Value = rowNumber.ToString()
        Next

    End Sub

    ''' <summary>
    ''' Same renumbering after a removal: deleting the second of three rows leaves 1, 2.
    ''' </summary>
    Private Sub DataGridView1_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DataGridView1.RowsRemoved

        Dim rowNumber As Integer

        For i As Integer = 0 To Me.DataGridView1.Rows.Count - 1
            rowNumber = i + 1
            Me.DataGridView1.Rows(i).HeaderCell.Value = rowNumber.ToString()
        Next

    End Sub

    ''' <summary>
    ''' Looks up the clicked row's record by the text in its first column and, on a hit, shows it in
    ''' view mode. Any exception, such as CurrentCell being Nothing, is caught and ignored.
    ''' </summary>
    Private Sub dataGridView1_MouseClick( _
        ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles DataGridView1.MouseClick
        Dim wareLZ As DataAccess.ConnectionManager = New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
        Try

            wareLZ.MySqlProvider.conect(Messages.AppConstants.ConnectionSettings)

            Dim open As Boolean = wareLZ.TryOpen()

            If open Then

                Dim index As Long = -1

                '保存选择行
                index = Me.DataGridView1.CurrentCell.RowIndex

                Dim rowWhat As Problems.ProblemRecord = New Problems.ProblemRecord

                Dim wTiShuoMing1 As String = ""

                ' Column 0 must hold the description, because it is the lookup key for GetRecord.
                wTiShuoMing1 = CStr(Me.DataGridView1.Rows(CInt(index)).Cells(0).Value)

                ' An empty description in the result counts as no match, and then the form is left
                ' unchanged.
                rowWhat = CType(Problems.ProblemGateway.GetRecord(wTiShuoMing1, wareLZ.GetMySqlConnection()), Problems.ProblemRecord)

                ' wTi changes only on a hit, together with the text box, so an edit is keyed by
                ' the description shown.
                If rowWhat.WenTiShuoMing <> "" Then

                    Me.wTi = rowWhat

                    Me.talkContent(rowWhat)

                    SetButtonEnable()

                    Me.ToolStripButton1.Enabled = True
                    Me.ToolStripButton2.Enabled = True
                    Me.ToolStripButton3.Enabled = True
                    Me.ToolStripButton4.Enabled = False
                    Me.ToolStripButton5.Enabled = False

                End If

            End If

        Catch ex As Exception
        Finally
            ' Also after a click with no current cell or a failed lookup.
            wareLZ.IsOpen()
        End Try
    End Sub


End Class
End Namespace
