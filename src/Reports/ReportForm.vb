' Loads record counts for the last seven days from a MySQL database on a background worker, then
' charts them and writes four summary headings. Form load and the LinkLabel2 click both call
' LinkLabel1_DoubleClick, which sets the date bounds and starts BackgroundWorker1 if it is idle.
' DoWork fills the three arrays, and RunWorkerCompleted reads them on the UI thread. The day and
' week fields are shared and shifted by all three steps, so each step relies on where the previous
' one left them.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports DataAccess
Imports Warehouse
Imports Messages
Imports Localization

Namespace Reports
Partial Class ReportForm

    ''' <summary>
    ''' Entry 0 holds the oldest day and entry 6 the newest; each day keeps one count from each of
    ''' the two sources.
    ''' </summary>
    Private data1() As DailyCounts = New DailyCounts(6) {}
    ''' <summary>
    ''' Only entries 1 and 2 are written: entry 1 holds the newest day's count from InboundData and
    ''' entry 2 the count from DatabaseGateway.
    ''' </summary>
    Private data2() As DailyTotals = New DailyTotals(6) {}
    ''' <summary>
    ''' Holds the same two counts as data2, taken for the day before the newest day.
    ''' </summary>
    Private data3() As DailyTotals = New DailyTotals(6) {}
    ''' <summary>
    ''' Passed as the first bound of each counted range, and moved one day at a time.
    ''' </summary>
    Private day As Date
    ''' <summary>
    ''' Passed as the second bound of each counted range, and always moved in step with day.
    ''' </summary>
    Private week As Date
    Friend Structure DailyCounts
        Dim CountValue As Long
        Dim SumValue As Long
    End Structure
    Friend Structure DailyTotals
        Dim TotalValue As Long
        Dim AverageValue As Double
    End Structure

    Public Sub New()

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' 加载FORM
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ReportForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LinkLabel1_DoubleClick()
    End Sub

    ''' <summary>
    ''' 窗体关闭时事件
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub dashboard_Closing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Every close request is cancelled, so the form stays open.
        e.Cancel = True
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' Kept disabled until RunWorkerCompleted enables it again, so a second click cannot start
        ' a reload while one is running.
        LinkLabel2.Enabled = False
        LinkLabel1_DoubleClick()
    End Sub

    Private Sub LinkLabel1_DoubleClick()

        LoadingCircle1.Visible = True
        LoadingCircle1.InnerCircleRadius = 10
        LoadingCircle1.SpokeCount = 10
        LoadingCircle1.OuterCircleRadius = 20
        LoadingCircle1.Active = True
        Dim KHPD As Date = CDate(Format(AppConstants.ServerTime, AppResources.rbj(3216)))
        day = CDate(CStr(KHPD) & AppResources.rbj(3240))
        week = CDate(CStr(KHPD) & AppResources.rbj(3262))
        ' Both bounds start seven days back because DoWork adds one day before the first query.
        day = day.AddDays(-7)
        week = week.AddDays(-7)
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        ' If a run is already in progress, no new run is started.
        Dim checked As Boolean = Not BackgroundWorker1.IsBusy
        If checked Then
            Me.BackgroundWorker1.RunWorkerAsync()
        End If

    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        ' A single connection is opened once and reused for all 18 queries in this method.
        Dim CWJSONKH As ConnectionManager = New ConnectionManager(dt.DataFactory.ItemKind.MySql)
        CWJSONKH.MySqlProvider.conect(AppConstants.ConnectionSettings)
        CWJSONKH.TryOpen()

        For count As Integer = 0 To 6
            day = day.AddDays(1)
            week = week.AddDays(1)
            data1(count).CountValue = InboundData.DateRangeCounter.CountRecordsBetween(day, week, CWJSONKH.GetMySqlConnection())
            data1(count).SumValue = DatabaseGateway.CountRecordsBetween(day, week, CWJSONKH.GetMySqlConnection())
        Next

        data2(1).TotalValue = InboundData.DateRangeCounter.CountRecordsBetween(day, week, CWJSONKH.GetMySqlConnection())
        data2(2).TotalValue = DatabaseGateway.CountRecordsBetween(day, week, CWJSONKH.GetMySqlConnection())
        ' After the loop the bounds point at the newest day (base); stepping back one day gives
        ' base-1 for data3.
        day = day.AddDays(-1)
        week = week.AddDays(-1)
        data3(1).TotalValue = InboundData.DateRangeCounter.CountRecordsBetween(day, week, CWJSONKH.GetMySqlConnection())
        data3(2).TotalValue = DatabaseGateway.CountRecordsBetween(day, week, CWJSONKH.GetMySqlConnection())
        CWJSONKH.IsOpen()
    End Sub

    ''' <summary>
    ''' 完成worker 加载统计图
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Dim count As Integer
        ' day is base-1 when this runs. Going back six more days gives base-7, and the loop then
        ' steps through base-6 to base, matching data1(0) to data1(6).
        day = day.AddDays(-6)
        Chart2.Series(AppResources.rbj(2696)).Points.Clear()
        Chart2.Series(AppResources.rbj(2706)).Points.Clear()

        For count = 0 To 6
            day = day.AddDays(1)
            Chart2.Series(AppResources.rbj(2696)).Points.Add(New Double() {data1(count).CountValue})
            Chart2.Series(AppResources.rbj(2706)).Points.Add(New Double() {data1(count).SumValue})

            ' Only the first series gets an axis label, made from the day of the month and a
            ' resource suffix.
            Chart2.Series(AppResources.rbj(2696)).Points(Chart2.Series(AppResources.rbj(2696)).Points.Count - 1).AxisLabel = day.Day.ToString() & AppResources.rbj(3196)
        Next
        ' Each heading is a resource prefix, then the count, then a resource suffix.
        CommandLink3.Heading = AppResources.rbj(3202) & data2(1).TotalValue.ToString() & AppResources.rbj(3208)
        CommandLink4.Heading = AppResources.rbj(3202) & data2(2).TotalValue.ToString() & AppResources.rbj(3208)
        CommandLink1.Heading = AppResources.rbj(3202) & data3(1).TotalValue.ToString() & AppResources.rbj(3208)
        CommandLink2.Heading = AppResources.rbj(3202) & data3(2).TotalValue.ToString() & AppResources.rbj(3208)
        LinkLabel2.Enabled = True
        LoadingCircle1.Active = False
        LoadingCircle1.Visible = False

    End Sub

    Private Sub XSCC_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        ' Redraws the whole form after every resize.
        Me.Refresh()
    End Sub


End Class
End Namespace
