
''' <summary>
''' The main window (App.Main.MainForm) and its tab host (TabHosts.FormTabHost).
''' </summary>
Public Class MainWindowTests
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    Private Shared Function Invoke(ByVal declaring As Type, ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return declaring.GetMethod(name, Flags, Nothing, args.Select(Function(a) a.GetType()).ToArray(), Nothing).Invoke(target, args)
    End Function

    Private Shared Sub Click(ByVal control As Control)
        Invoke(GetType(Control), control, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
    End Sub

    Private Shared Sub Press(ByVal form As Form, ByVal key As Keys)
        Invoke(GetType(Control), form, "OnKeyDown", New KeyEventArgs(key))
    End Sub

    ''' <summary>
    ''' Runs click and returns the type of the modal dialog it showed, closing that dialog.
    ''' </summary>
    Private Shared Function DialogOf(ByVal click As Action) As Type
        Dim shown As Type = Nothing
        Using closer As New Timer() With {.Interval = 50}
            AddHandler closer.Tick, Sub()
                                        For Each open As Form In Application.OpenForms
                                            If open.Modal Then
                                                shown = open.GetType()
                                                open.Close()
                                                Exit For
                                            End If
                                        Next
                                    End Sub
            closer.Start()
            click()
        End Using
        Return shown
    End Function

    <Fact>
    Public Sub TabHostSelectsPagesAndItsCloseButtonClosesTheForm()
        Using host As New Form() With {.Size = New Size(600, 400)}, session As New TabHosts.FormTabHost() With {.Dock = DockStyle.Fill, .BoldSelectedText = True}
            host.Controls.Add(session)
            host.Show()
            Dim first As New Form() With {.Text = "first"}, second As New Form() With {.Text = "second"}
            Dim page1 As TabHosts.FormTabPage = session.Pages.AddForm(first)
            Dim page2 As TabHosts.FormTabPage = session.Pages.AddForm(second)
            Assert.Same(page2, session.SelectedPage)
            Assert.True(second.Visible)
            session.Pages.SelectPage(page1)
            Assert.Same(page1, session.SelectedPage)
            Assert.False(page2.Visible)

            Dim button As Rectangle = session.CloseBounds(0)
            Dim at As New MouseEventArgs(MouseButtons.Left, 1, button.X + 3, button.Y + 3, 0)
            Invoke(GetType(Control), session, "OnMouseDown", at)
            Invoke(GetType(Control), session, "OnMouseUp", at)
            Assert.True(first.IsDisposed)
            Assert.Equal(1, session.Pages.Count)
            Assert.Same(page2, session.SelectedPage)
        End Using
    End Sub

    <Fact>
    Public Sub EveryWorkItemOpensItsFormOnceAsATabAndThenSelectsIt()
        UseLocalDatabase()
        Using main As New App.Main.MainForm()
            Dim tabs As TabHosts.FormTabHost = main.TabControl1
            ' Each work form with every menu item, button and key that reaches it.
            Dim items As New List(Of KeyValuePair(Of Type, Action())) From {
                New KeyValuePair(Of Type, Action())(GetType(App.DataEntry.DataEntryForm), {Sub() main.入库扫描ToolStripMenuItem.PerformClick(), Sub() Click(main.BsImgButton1), Sub() Press(main, Keys.F1)}),
                New KeyValuePair(Of Type, Action())(GetType(App.DataEntry.BarcodeForm), {Sub() main.出库扫描ToolStripMenuItem.PerformClick(), Sub() Click(main.BsImgButton2), Sub() Press(main, Keys.F2)}),
                New KeyValuePair(Of Type, Action())(GetType(App.Records.RecordForm), {Sub() main.入库记录ToolStripMenuItem.PerformClick()}),
                New KeyValuePair(Of Type, Action())(GetType(RecordViewer.RecordListForm), {Sub() main.出库记录ToolStripMenuItem.PerformClick()}),
                New KeyValuePair(Of Type, Action())(GetType(Dialogs.BrowserDialog), {Sub() main.走件流程ToolStripMenuItem.PerformClick(), Sub() main.ToolStripButton1.PerformClick()}),
                New KeyValuePair(Of Type, Action())(GetType(WC_PrintTemplate.打印模板), {Sub() main.打印模板ToolStripMenuItem.PerformClick()})}
            For Each item In items
                Dim count As Integer = tabs.Pages.Count
                For Each open As Action In item.Value
                    open()
                    Assert.Equal(count + 1, tabs.Pages.Count)
                    Assert.IsType(item.Key, tabs.SelectedPage.Form)
                Next
            Next
            ' The stock records item: StockRecords.StockRecordsForm's constructor sets its date
            ' pickers through CallByName with a hidden member name, so under the stand-in the click
            ' raises from that constructor and opens no tab.
            Dim stock As Exception = Assert.Throws(Of MissingMemberException)(Sub() main.库存记录ToolStripMenuItem.PerformClick())
            Assert.Contains("StockRecords.StockRecordsForm..ctor", stock.StackTrace)
            Assert.Equal(items.Count, tabs.Pages.Count)
            ' A second click selects the tab opened earlier.
            For Each item In items
                item.Value(0)()
                Assert.IsType(item.Key, tabs.SelectedPage.Form)
            Next
            Assert.Equal(items.Count, tabs.Pages.Count)

            ' The template's tab closed, the next click builds a new one.
            Dim template As Form = tabs.SelectedPage.Form
            template.Close()
            Assert.Equal(items.Count - 1, tabs.Pages.Count)
            main.打印模板ToolStripMenuItem.PerformClick()
            Assert.IsType(Of WC_PrintTemplate.打印模板)(tabs.SelectedPage.Form)
            Assert.NotSame(template, tabs.SelectedPage.Form)
        End Using
    End Sub

    <Fact>
    Public Sub DialogItemsShowTheirDialogs()
        UseLocalDatabase()
        Using main As New App.Main.MainForm()
            ' Left out: 购买续费 (App.Forms.MainForm, whose Load writes into the WebBrowser's
            ' Document, Nothing under Mono). A Load that throws inside ShowDialog leaves Mono with a
            ' disposed dialog whose queued window messages later crash the test host.
            Assert.Equal(GetType(App.Configuration.SettingsForm), DialogOf(Sub() main.参数设置ToolStripMenuItem.PerformClick()))
            Assert.Equal(GetType(MainApp.MainForm), DialogOf(Sub() main.本店信息ToolStripMenuItem.PerformClick()))
            Assert.Equal(GetType(App.Dialogs.AboutDialog), DialogOf(Sub() main.关于ToolStripMenuItem.PerformClick()))
            Assert.Equal(GetType(App.Installer.MainForm), DialogOf(Sub() main.更新升级ToolStripMenuItem.PerformClick()))
            For Each item As ToolStripMenuItem In {main.业务员ToolStripMenuItem, main.仓位ToolStripMenuItem, main.问题描述ToolStripMenuItem}
                Assert.Equal(GetType(Installer.SetupForm), DialogOf(Sub() item.PerformClick()))
            Next
            ' The scale settings: the port is closed for the dialog and reopened after it only
            ' with complete port settings (none here), so it stays closed.
            Assert.Equal(GetType(SerialTerminal.SerialMonitorForm), DialogOf(Sub() main.电子秤ToolStripMenuItem.PerformClick()))
            Assert.False(main.SerialPort1.IsOpen)
            Assert.False(main.Timer1.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ClockTickAddsOneSecond()
        Dim savedTime As Date = Messages.AppConstants.ServerTime
        Try
            Using main As New App.Main.MainForm()
                Messages.AppConstants.ServerTime = #2/3/2093 11:59:59 PM#
                Invoke(GetType(Timer), main.Timer3, "OnTick", EventArgs.Empty)
                Assert.Equal(#2/4/2093#, Messages.AppConstants.ServerTime)
                Assert.EndsWith(#2/4/2093#.ToString(), main.ToolStripStatusLabel1.Text)
            End Using
        Finally
            Messages.AppConstants.ServerTime = savedTime
        End Try
    End Sub

    <Fact>
    Public Sub ScaleFramesAreReadBackToFront()
        Using main As New App.Main.MainForm()
            Dim parse As Func(Of String, String) = Function(frame) CStr(Invoke(GetType(App.Main.MainForm), main, "ParseMessage", frame))
            ' "0012.50" reversed: the 7-character part gives the weight, also kept as the reading.
            Assert.Equal("12.5", parse("=05.2100=05.2100"))
            Assert.Equal("12.5", Messages.AppConstants.ScaleReading)
            ' A part of another length gives the "no reading" answer.
            Assert.Equal(Localization.AppResources.GetString(3946), parse("=05.21"))
        End Using
    End Sub
End Class
