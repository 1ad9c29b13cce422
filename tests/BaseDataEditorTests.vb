
''' <summary>
''' The base-data editors driven through their own buttons against the local MariaDB.
''' Message and confirmation dialogs are answered OK as they appear. Rows use unique keys and are
''' removed through the editors themselves.
''' </summary>
Public Class BaseDataEditorTests
    ''' <summary>
    ''' Waits for the grid to show a row whose cell in column holds value, then clicks that row.
    ''' </summary>
    Private Shared Sub ClickRow(ByVal grid As DataGridView, ByVal column As Integer, ByVal value As String)
        Dim row As DataGridViewRow = Nothing
        WaitFor(Function()
                    row = grid.Rows.Cast(Of DataGridViewRow)().FirstOrDefault(Function(r) CStr(r.Cells(column).Value) = value)
                    Return row IsNot Nothing
                End Function)
        grid.CurrentCell = row.Cells(0)
        GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, New Object() {New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
    End Sub

    ''' <summary>
    ''' The last row of the grid is numbered and stays selected when chosen. (Mono raises no
    ''' RowsAdded when a grid is bound, so the event is raised here as binding does on .NET.)
    ''' </summary>
    Private Shared Sub AssertLastRowSelectable(ByVal grid As DataGridView)
        GetType(DataGridView).GetMethod("OnRowsAdded", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, New Object() {New DataGridViewRowsAddedEventArgs(0, grid.Rows.Count)})
        Dim last As DataGridViewRow = grid.Rows(grid.Rows.Count - 1)
        Assert.Equal(grid.Rows.Count.ToString(), CStr(last.HeaderCell.Value))
        grid.CurrentCell = last.Cells(0)
        Assert.True(last.Selected)
    End Sub

    <Fact>
    Public Sub ShelfPositionsAreAddedEditedAndDeletedThroughTheEditorButtons()
        UseLocalDatabase()
        Dim code As String = "I-" & Guid.NewGuid().ToString("N").Substring(0, 12)
        Dim position As Func(Of Object) = Function() Scalar("select weizhi from sys_data_zhaopin where bianhao=@p0", code)
        Try
            Scalar("insert into sys_data_zhaopin(weizhi,bianhao) values('I-shelf-gone',@p0)", code & "-gone")
            Using form As New RecordEditor.RecordEditorForm(), answers As New DialogAnswerer()
                form.Show()
                ' The load sets the grid from inside its worker; a save while that worker still runs
                ' skips the reload, so the first load must have finished.
                WaitFor(Function() form.DataGridView1.DataSource IsNot Nothing AndAlso Not form.BackgroundWorker1.IsBusy)

                form.ToolStripButton1.PerformClick()
                form.TextBox2.Text = "I-shelf-1"
                form.TextBox3.Text = code
                form.ToolStripButton5.PerformClick()
                Assert.Equal("I-shelf-1", position())

                ClickRow(form.DataGridView1, 1, code)
                Assert.Equal("I-shelf-1", form.TextBox2.Text)
                AssertLastRowSelectable(form.DataGridView1)
                ' A row whose record was deleted elsewhere finds nothing and leaves the shown record
                ' as the one to edit.
                Scalar("delete from sys_data_zhaopin where bianhao=@p0", code & "-gone")
                ClickRow(form.DataGridView1, 1, code & "-gone")
                form.ToolStripButton2.PerformClick()
                form.TextBox2.Text = "I-shelf-2"
                form.ToolStripButton5.PerformClick()
                Assert.Equal("I-shelf-2", position())

                form.ToolStripButton3.PerformClick()
                Assert.Null(position())
                WaitFor(Function() Not form.BackgroundWorker1.IsBusy)
            End Using
        Finally
            Scalar("delete from sys_data_zhaopin where bianhao in (@p0, @p1)", code, code & "-gone")
        End Try
    End Sub

    <Fact>
    Public Sub ProblemDescriptionsAreAddedEditedAndDeletedThroughTheEditorButtons()
        UseLocalDatabase()
        Dim text As String = "I-problem-" & Guid.NewGuid().ToString("N").Substring(0, 12)
        Dim count As Func(Of String, Object) = Function(t) Scalar("select count(*) from sys_data_wenti where wentishuoming=@p0", t)
        Try
            Scalar("insert into sys_data_wenti(wentishuoming) values(@p0)", text & "-gone")
            Using form As New EditorForms.ProblemEditor(), answers As New DialogAnswerer()
                form.Show()
                ' The load sets the grid from inside its worker; a save while that worker still runs
                ' skips the reload, so the first load must have finished.
                WaitFor(Function() form.DataGridView1.DataSource IsNot Nothing AndAlso Not form.BackgroundWorker1.IsBusy)

                form.ToolStripButton1.PerformClick()
                form.TextBox2.Text = text
                form.ToolStripButton5.PerformClick()
                Assert.Equal(1L, count(text))
                ' A second add of the same description is refused.
                form.ToolStripButton1.PerformClick()
                form.TextBox2.Text = text
                form.ToolStripButton5.PerformClick()
                Assert.Equal(1L, count(text))
                form.ToolStripButton4.PerformClick()

                ClickRow(form.DataGridView1, 0, text)
                Assert.Equal(text, form.TextBox2.Text)
                AssertLastRowSelectable(form.DataGridView1)
                Scalar("delete from sys_data_wenti where wentishuoming=@p0", text & "-gone")
                ClickRow(form.DataGridView1, 0, text & "-gone")
                form.ToolStripButton2.PerformClick()
                form.TextBox2.Text = text & "-2"
                form.ToolStripButton5.PerformClick()
                Assert.Equal(0L, count(text))
                Assert.Equal(1L, count(text & "-2"))

                form.ToolStripButton3.PerformClick()
                Assert.Equal(0L, count(text & "-2"))
                WaitFor(Function() Not form.BackgroundWorker1.IsBusy)
            End Using
        Finally
            Scalar("delete from sys_data_wenti where wentishuoming in (@p0, @p1, @p2)", text, text & "-2", text & "-gone")
        End Try
    End Sub
    <Fact>
    Public Sub SetupFormOpensTheAskedPageAndItsLinksSwitchPages()
        UseLocalDatabase()
        Using setup As New Installer.SetupForm(2)
            setup.Show()
            Assert.IsType(Of RecordEditor.RecordEditorForm)(setup._secondModel)
            Assert.Same(setup._secondView, setup.TabControl1.SelectedPage)

            setup.CommandLink1.PerformClick()
            Assert.IsType(Of OperatorEditor.OperatorEditorForm)(setup._firstModel)
            Assert.NotNull(CType(setup._firstModel, OperatorEditor.OperatorEditorForm).DataGridView1.DataSource)
            Assert.Same(setup._firstView, setup.TabControl1.SelectedPage)
            setup.CommandLink3.PerformClick()
            Assert.IsType(Of EditorForms.ProblemEditor)(setup._thirdModel)
            ' A second click selects the page made by the first.
            setup.CommandLink2.PerformClick()
            Assert.Same(setup._secondView, setup.TabControl1.SelectedPage)
            Assert.Equal(3, setup.TabControl1.Pages.Count)
            WaitFor(Function() Not CType(setup._secondModel, RecordEditor.RecordEditorForm).BackgroundWorker1.IsBusy AndAlso Not CType(setup._thirdModel, EditorForms.ProblemEditor).BackgroundWorker1.IsBusy)
        End Using
    End Sub
End Class
