
''' <summary>
''' Tests the waybill report dialog by writing its private fields and running its private methods
''' through Member and Run. One test fills the ready tables by hand and checks the HTML that the
''' report builds from them. Another runs the background query against the local database and checks
''' the tables it produces, one per bill number. The remaining tests cover the busy panel, the clear
''' button, the flag reset on closing, and the preview server's path check.
''' </summary>
Public Class WaybillReportTests
    ''' <summary>
    ''' These flags cover private instance members, and both Member and Run use them.
    ''' </summary>
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>
    ''' The field is looked up on the runtime type of the target, so it works for the dialog and for
    ''' its browser control alike.
    ''' </summary>
    Private Shared Function Member(ByVal target As Object, ByVal name As String) As FieldInfo
        Return target.GetType().GetField(name, Hidden)
    End Function

    Private Shared Function Run(ByVal form As Dialogs.BrowserDialog, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return GetType(Dialogs.BrowserDialog).GetMethod(name, Hidden).Invoke(form, args)
    End Function

    <Fact>
    Public Sub ReportHoldsEveryCellOfEveryTableAfterElementZero()
        Using form As New Dialogs.BrowserDialog()
            Dim table As New DataTable()
            table.Columns.Add("SiXuHao", GetType(Integer))
            table.Columns.Add("ChuKuRiQi", GetType(Date))
            For Each name As String In {"DanHao", "CangWei", "YeWuYuanXingMing", "YeWuYuanGongHao", "WenTiShuoMing"}
                table.Columns.Add(name, GetType(String))
            Next
            ' Moving ZhongLiang to position 3 gives the column order SiXuHao, ChuKuRiQi, DanHao,
            ' ZhongLiang, CangWei, and so on. The values in Rows.Add below follow that order.
            table.Columns.Add("ZhongLiang", GetType(Decimal)).SetOrdinal(3)
            table.Rows.Add(71, #1/2/2999 3:04:05 AM#, "L2999A", 1.25D, "A-01", "Li", "E07", "torn")
            table.Rows.Add(72, #1/3/2999#, "L2999A", 3.5D, "A-02", "Wang", "E08", "wet")
            Dim second As DataTable = table.Clone()
            second.Rows.Add(73, #1/4/2999#, "L2999B", 9.75D, "B-01", "Zhao", "E09", "late")
            ' This table goes into element zero of the array, which the report leaves out.
            Dim skipped As DataTable = table.Clone()
            skipped.Rows.Add(74, #1/5/2999#, "L2999SKIP", 0D, "", "", "", "")
            ' A table whose operator number column holds numbers is written as well.
            Dim numbered As DataTable = table.Clone()
            ' The column type of a clone can still be changed here because the clone has no rows
            ' yet.
            numbered.Columns("YeWuYuanGongHao").DataType = GetType(Integer)
            numbered.Rows.Add(75, #1/6/2999#, "L2999C", 2.5D, "C-01", "Sun", 2999010, "bent")
            Member(form, "myreadyarray").SetValue(form, New Object() {skipped, table, second, numbered})

            ' Under the hidden-text stand-in the preview server cannot start, so the first showing
            ' ends in its exception; the second keeps the page.
            Try
                ' Because Run uses reflection, the exception from this first call arrives as a
                ' TargetInvocationException and is ignored.
                Run(form, "GetCommendResault")
            Catch ex As TargetInvocationException
            End Try
            Run(form, "GetCommendResault")
            ' htmlContent holds the page text most recently given to the browser control.
            Dim html As String = CStr(Member(form.WebBrowserEx1, "htmlContent").GetValue(form.WebBrowserEx1))

            ' Each cell is compared as CStr renders it, so dates and decimals must appear in the
            ' report in the current culture's format.
            For Each row As DataRow In table.Rows.Cast(Of DataRow).Concat(second.Rows.Cast(Of DataRow)).Concat(numbered.Rows.Cast(Of DataRow))
                For Each cell As Object In row.ItemArray
                    Assert.Contains(CStr(cell), html)
                Next
            Next
            ' The waybill from element zero must be absent from the report.
            Assert.DoesNotContain("L2999SKIP", html)
        End Using
    End Sub

    <Fact>
    Public Sub DoWorkFillsOneTablePerBillNumberFromTheDatabase()
        UseLocalDatabase()
        Try
            ' The first bill number is inserted twice, which gives it two rows.
            For Each bill As String In {"L29990001", "L29990001", "L29990002"}
                Scalar("INSERT INTO TB_KuaiJian(SiXuHao,ChuKuRiQi,DanHao,ZhongLiang,CangWei) VALUES(@p0,'2999-06-01',@p1,2.5,'L-1')", 2999, bill)
            Next
            Using form As New Dialogs.BrowserDialog()
                Member(form, "MyArray").SetValue(form, New String() {"L29990001", "L29990002", "L29990404"})
                ' DoWork runs directly on the test thread, so the tables are ready as soon as the
                ' call returns.
                Run(form, "BackgroundWorker2_DoWork", form.BackgroundWorker2, New ComponentModel.DoWorkEventArgs(Nothing))
                Dim tables() As Object = CType(Member(form, "myreadyarray").GetValue(form), Object())

                ' The array holds four elements for three bill numbers, and the assertions check
                ' only elements 1 to 3.
                Assert.Equal(4, tables.Length)
                ' The expected row counts are 2 for the duplicated bill, 1 for the single one, and
                ' 0 for L29990404, which was never inserted.
                Assert.Equal({2, 1, 0}, tables.Skip(1).Select(Function(t) CType(t, DataTable).Rows.Count))
                Assert.Equal("L29990002", CType(tables(2), DataTable).Rows(0)(2))
                ' Column 2 holds DanHao and each table has 8 columns, which matches the layout the
                ' report test builds.
                Assert.Equal(8, CType(tables(2), DataTable).Columns.Count)
            End Using
        Finally
            Scalar("DELETE FROM TB_KuaiJian WHERE DanHao IN ('L29990001','L29990002')")
        End Try
    End Sub

    <Fact>
    Public Sub BusyPanelShowsOverTheFormAndHidesAndClosingClearsIsParcelFlowOpen()
        Using form As New Dialogs.BrowserDialog()
            form.Show()
            form.BeginAsyncIndication()
            Dim view As ProgressPanels.ProgressView = form.Controls.OfType(Of ProgressPanels.ProgressView)().Single()
            Assert.True(view.Visible)
            ' Child index 0 puts the panel at the front of the form's z-order.
            Assert.Equal(0, form.Controls.GetChildIndex(view))
            ' The panel is centred horizontally. For example, a 300-pixel form and a 101-pixel
            ' panel give 99.5, which CInt rounds to 100.
            Assert.Equal(CInt((form.Width - view.Width) / 2), view.Left)
            form.EndAsyncIndication()
            ' The panel hides later rather than at once, so WaitFor pumps messages for up to 20
            ' seconds.
            WaitFor(Function() Not view.Visible)
            Assert.False(view.Visible)

            form.MyTextBox1.Text = "L2999"
            form.Button2.PerformClick()
            Assert.Equal("", form.MyTextBox1.Text)

            ' The flag lives on the shared application context, and closing the dialog resets it.
            d.AppContext.AppContextInstance.BSForm.IsParcelFlowOpen = True
            form.Close()
            Assert.False(d.AppContext.AppContextInstance.BSForm.IsParcelFlowOpen)
        End Using
    End Sub

    <Fact>
    Public Sub PreviewServerServesOnlyPathsUnderItsFolder()
        Dim isUnderRoot As MethodInfo = GetType(LocalWebServer.PreviewBrowser.PreviewServer).GetMethod("IsUnderRoot", BindingFlags.NonPublic Or BindingFlags.Static)
        Dim root As String = IO.Path.Combine(IO.Path.GetTempPath(), "site")
        Assert.True(CBool(isUnderRoot.Invoke(Nothing, {root, IO.Path.Combine(root, "css", "a.css")})))
        ' A ".." segment leads out of the root, so this path is refused.
        Assert.False(CBool(isUnderRoot.Invoke(Nothing, {root, IO.Path.Combine(root, "..", "a.css")})))
        ' The sibling folder "site2" begins with the root's text but lies outside the root, so
        ' this path is refused too.
        Assert.False(CBool(isUnderRoot.Invoke(Nothing, {root, IO.Path.Combine(root & "2", "a.css")})))
    End Sub
End Class
