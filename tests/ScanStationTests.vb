Imports System.Drawing.Printing
Imports MySql.Data.MySqlClient
Imports App.DataEntry

''' <summary>
''' The inbound (DataEntryForm) and outbound (BarcodeForm) scan stations, driven through
''' their controls against the local MariaDB. Waybills and codes are unique per run, dates lie in
''' 2093, and the rows are removed at the end.
''' </summary>
Public Class ScanStationTests
    Private Shared Function Unique(ByVal prefix As String) As String
        Return prefix & Guid.NewGuid().ToString("N").Substring(0, 10)
    End Function

    ''' <summary>
    ''' Runs a control's protected On... method, as the user's key, click or the timer does.
    ''' </summary>
    Private Shared Sub Raise(ByVal owner As Type, ByVal target As Object, ByVal method As String, ByVal e As EventArgs)
        owner.GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {e})
    End Sub

    Private Shared Sub Scan(ByVal box As TextBox, ByVal text As String)
        box.Text = text
        Raise(GetType(Control), box, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
    End Sub

    Private Shared Function NewInboundStation() As DataEntryForm
        UseLocalDatabase()
        Messages.AppConstants.ServerTime = New Date(2093, 3, 1)
        Dim form As New DataEntryForm()
        form.Show()
        form.comboBox1.Text = "H operator"
        form.textBox1.Text = "H007"
        form.textBox2.Text = "H-A1"
        form.customTextBox1.Text = "1.5"
        Return form
    End Function

    <Fact>
    Public Sub InboundWaybillScanInsertsThenUpdatesAfterConfirm()
        Dim bill As String = Unique("HIN")
        Try
            Using form As DataEntryForm = NewInboundStation()
                form.checkBox3.Checked = False
                Scan(form.textBox3, bill)
                Assert.Equal("", form.textBox3.Text)
                Assert.Equal(1.5D, CDec(Scalar("select ZhongLiang from TB_RuKu where DanHao=@p0", bill)))
                Assert.Equal(New Date(2093, 3, 1), CDate(Scalar("select RuKuRiQi from TB_RuKu where DanHao=@p0", bill)))
                Assert.Equal("H-A1", CStr(Scalar("select CangWei from TB_RuKu where DanHao=@p0", bill)))

                ' The second scan of the same waybill asks first, then updates its row.
                form.customTextBox1.Text = "2.25"
                MySqlConnection.ClearAllPools()
                Dim pooled As Long = PooledConnectionId()
                Using answer As Timer = AnswerWhenShown(Of App.Prompts.ConfirmDialog)(Sub(dialog) dialog.CommandLink1.PerformClick())
                    Scan(form.textBox3, bill)
                    Assert.True(CBool(answer.Tag))
                End Using
                Assert.Equal(pooled, PooledConnectionId())
                Assert.Equal(1L, CLng(Scalar("select count(*) from TB_RuKu where DanHao=@p0", bill)))
                Assert.Equal(2.25D, CDec(Scalar("select ZhongLiang from TB_RuKu where DanHao=@p0", bill)))
                ' Both saves are listed, counted and logged.
                Assert.Equal(2, form.dataGridView1.Rows.Count)
                Assert.Equal(bill, form.dataGridView1.Rows(1).Cells(1).Value)
                Assert.Equal("2", form.label2.Text)
                Assert.Equal(2L, CLng(Scalar("select count(*) from TB_CaoZuo where DanHao=@p0", bill)))

                ' A third scan that the operator declines writes nothing.
                form.customTextBox1.Text = "3"
                Using answer As Timer = AnswerWhenShown(Of App.Prompts.ConfirmDialog)(Sub(dialog) dialog.CommandLink2.PerformClick())
                    Scan(form.textBox3, bill)
                    Assert.True(CBool(answer.Tag))
                End Using
                Assert.Equal(1L, CLng(Scalar("select count(*) from TB_RuKu where DanHao=@p0", bill)))
                Assert.Equal(2.25D, CDec(Scalar("select ZhongLiang from TB_RuKu where DanHao=@p0", bill)))
                Assert.Equal(2, form.dataGridView1.Rows.Count)
            End Using
        Finally
            Scalar("delete from TB_RuKu where DanHao=@p0", bill)
            Scalar("delete from TB_CaoZuo where DanHao=@p0", bill)
        End Try
    End Sub

    <Fact>
    Public Sub ShelfCodeScanFillsTheShelfFromShelfPositions()
        Dim code As String = Unique("H").Substring(0, 7)
        Scalar("insert into sys_data_zhaopin(weizhi,bianhao) values(@p0,@p1)", "H-shelf-7", code)
        Dim savedLengths() As Integer = {Messages.AppConstants.LocationCodeLength, Messages.AppConstants.OperatorCodeLength}
        Try
            UseLocalDatabase()
            Messages.AppConstants.LocationCodeLength = 7
            Messages.AppConstants.OperatorCodeLength = 5
            Using form As New BarcodeForm()
                form.Show()
                Scan(form.TextBox3, code)
                Assert.Equal("H-shelf-7", form.TextBox2.Text)
                Assert.Equal("", form.TextBox3.Text)
                ' An unknown code of that length leaves the shelf as it is.
                Scan(form.TextBox3, "HZZZZZZ")
                Assert.Equal("H-shelf-7", form.TextBox2.Text)
            End Using
        Finally
            Scalar("delete from sys_data_zhaopin where bianhao=@p0", code)
            Messages.AppConstants.LocationCodeLength = savedLengths(0)
            Messages.AppConstants.OperatorCodeLength = savedLengths(1)
        End Try
    End Sub

    ''' <summary>
    ''' The server's id of the connection that the pool hands out next. Right after ClearAllPools the
    ''' pool holds only the one this opens, so a scan that closes its own connection again leaves
    ''' the same id for the next call.
    ''' </summary>
    Private Shared Function PooledConnectionId() As Long
        Return CLng(Scalar("select connection_id()"))
    End Function

    <Fact>
    Public Sub OutboundScanIsRefusedWithoutAnInboundRecord()
        ' Under the hidden-text stand-in the verify flag equals its "on" text, so the check runs.
        Dim bill As String = Unique("HOUT")
        UseLocalDatabase()
        Using form As New BarcodeForm()
            form.Show()
            form.ComboBox1.Text = "H operator"
            MySqlConnection.ClearAllPools()
            Dim pooled As Long = PooledConnectionId()
            Using answer As Timer = AnswerWhenShown(Of Dialogs.AboutDialog)(Sub(dialog) dialog.CommandLink1.PerformClick())
                Scan(form.TextBox3, bill)
                Assert.True(CBool(answer.Tag))
            End Using
            Assert.Equal(pooled, PooledConnectionId())
            Assert.Equal(0L, CLng(Scalar("select count(*) from TB_KuaiJian where DanHao=@p0", bill)))
            Assert.Equal(0, form.DataGridView1.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub OutboundScanOfAnEnteredParcelWritesNothingWhenDeclined()
        Dim bill As String = Unique("HOUT")
        Scalar("insert into TB_RuKu(RuKuRiQi,DanHao) values('2093-03-01',@p0)", bill)
        Scalar("insert into TB_KuaiJian(SiXuHao,ChuKuRiQi,DanHao,ZhongLiang) values(1,'2093-03-02',@p0,1.5)", bill)
        Try
            UseLocalDatabase()
            Using form As New BarcodeForm()
                form.Show()
                form.ComboBox1.Text = "H operator"
                form.MyTextBox1.Text = "2.5"
                MySqlConnection.ClearAllPools()
                Dim pooled As Long = PooledConnectionId()
                Using answer As Timer = AnswerWhenShown(Of App.Prompts.ConfirmDialog)(Sub(dialog) dialog.CommandLink2.PerformClick())
                    Scan(form.TextBox3, bill)
                    Assert.True(CBool(answer.Tag))
                End Using
                Assert.Equal(pooled, PooledConnectionId())
                Assert.Equal(1L, CLng(Scalar("select count(*) from TB_KuaiJian where DanHao=@p0", bill)))
                Assert.Equal(1.5D, CDec(Scalar("select ZhongLiang from TB_KuaiJian where DanHao=@p0", bill)))
                Assert.Equal(0, form.DataGridView1.Rows.Count)
            End Using
        Finally
            Scalar("delete from TB_RuKu where DanHao=@p0", bill)
            Scalar("delete from TB_KuaiJian where DanHao=@p0", bill)
        End Try
    End Sub

    <Fact>
    Public Sub WeightTimerCopiesTheScaleReadingWhileTheScaleBoxIsOn()
        Using form As New DataEntryForm()
            form.Show()
            form.checkBox2.Checked = True
            Assert.True(form.refreshTimer.Enabled)
            Assert.Equal(100, form.refreshTimer.Interval)
            Messages.AppConstants.ScaleReading = "3.75"
            Raise(GetType(Timer), form.refreshTimer, "OnTick", EventArgs.Empty)
            Assert.Equal("3.75", form.customTextBox1.Text)
            form.checkBox2.Checked = False
            Assert.False(form.refreshTimer.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub PrintPageDrawsTheLabelTemplateThroughDrawLabel()
        ' Mono's PrintDocument.Print wants an installed printer even with a print controller of the
        ' test's own, so the page is handed to the print document's PrintPage as Print would hand
        ' it. The template's element kinds are hidden strings; under the stand-in every kind name
        ' is "", so DrawLabel's first kind (a line) takes each element and the barcode kind is not
        ' reached. Checked: DrawLabel paints the template's page area white, draws the element's
        ' line and leaves the rest of the page alone.
        Dim template As New Messages.AppConstants.LabelTemplate With {.PageSize = New Size(200, 100)}
        ReDim template.Records(1)
        template.Records(1).Kind = ""
        template.Records(1).StartPoint = New Point(0, 50)
        template.Records(1).EndPoint = New Point(199, 50)
        Using form As New DataEntryForm(), page As New Bitmap(300, 200), g As Graphics = Graphics.FromImage(page)
            form.Show()
            GetType(DataEntryForm).GetField("_importData", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(form, template)
            g.Clear(Color.Gray)
            Dim bounds As New Rectangle(0, 0, 300, 200)
            Raise(GetType(PrintDocument), form.printDocument1, "OnPrintPage", New PrintPageEventArgs(g, bounds, bounds, New PageSettings()))
            Assert.Equal(Color.White.ToArgb(), page.GetPixel(20, 20).ToArgb())
            Assert.Equal(Color.Black.ToArgb(), page.GetPixel(100, 50).ToArgb())
            Assert.Equal(Color.Gray.ToArgb(), page.GetPixel(250, 150).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub InboundRecordsAreFoundByWaybillOrComeBackEmpty()
        Dim bill As String = Unique("HDR")
        Dim record As New InboundData.DataRecord With {.EntryDate = New Date(2093, 3, 2), .DocumentNumber = bill, .Weight = 4.5D, .Location = "H-B2", .OperatorName = "H operator", .OperatorId = "H008", .IssueDescription = "torn"}
        Try
            Using conn As MySqlConnection = OpenConnection()
                Assert.True(InboundData.DataRecordGateway.InsertRecord(record, conn))
                Dim read As InboundData.DataRecord = InboundData.DataRecordGateway.MapDataRecord(bill, conn)
                Assert.Equal(New Object() {record.EntryDate, bill, 4.5D, "H-B2", "H operator", "H008", "torn"},
                             New Object() {read.EntryDate, read.DocumentNumber, read.Weight, read.Location, read.OperatorName, read.OperatorId, read.IssueDescription})
                Assert.Equal("", InboundData.DataRecordGateway.MapDataRecord(bill & "X", conn).DocumentNumber)
            End Using
        Finally
            Scalar("delete from TB_RuKu where DanHao=@p0", bill)
        End Try
    End Sub
End Class
