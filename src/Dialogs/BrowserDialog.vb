' Looks up TB_KuaiJian rows for bill numbers typed one per line and shows them as an HTML page in
' WebBrowserEx1. Button1 cleans the text with FilterStr, splits it into MyArray and starts
' BackgroundWorker2. DoWork then runs one parameterized MySQL query per line off the UI thread and
' stores the result tables in myreadyarray. RunWorkerCompleted builds the page from GetHtmlHead
' plus one section per table and hands it to ShowPreview, together with the path set on Load.
' MyArray and myreadyarray are the state passed between the button, the worker and the completion
' handler.
Imports Localization
Imports MySql.Data.MySqlClient

Namespace Dialogs
Partial Friend Class BrowserDialog
    ''' <summary>
    ''' Bill numbers, one per input line. Button1_Click sets this before the worker starts, and
    ''' DoWork reads it.
    ''' </summary>
    Private MyArray() As String
    ''' <summary>
    ''' Result tables written by DoWork. Slot 0 stays Nothing and slot k holds the rows for
    ''' MyArray(k-1); GetCommendResault reads them.
    ''' </summary>
    Private myreadyarray() As Object
    ''' <summary>
    ''' Path passed with every page to ShowPreview. It stays empty until Load runs.
    ''' </summary>
    Private paths As String = String.Empty

    Public Sub New()
        InitializeComponent()
        ' DoWork has no Handles clause, so this line is its only hook-up. Adding a Handles clause
        ' as well would run the queries twice per start.
        AddHandler BackgroundWorker2.DoWork, AddressOf BackgroundWorker2_DoWork
    End Sub

    Private Sub 呼叫中心_大屏提醒_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Clears the main form's IsParcelFlowOpen flag on every close, whatever the close reason.
        DirectCast(d.AppContext.AppContextInstance.BSForm, App.Main.MainForm).IsParcelFlowOpen = False
    End Sub

    Private Sub 呼叫中心_大屏提醒_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Set once at load. Results reach Load_annonucement only after a button click, by which
        ' time Load has already run.
        paths = System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, AppResources.rbj(24218))
    End Sub

    Private Sub Load_annonucement(ByVal url As String)
        ' The url parameter carries the whole generated HTML text, not an address.
        WebBrowserEx1.ShowPreview(url, paths)
    End Sub

    ''' <summary>
    ''' BackgroundWorker raises this on the thread that started it, here the UI thread, so the page
    ''' is built and handed to the browser control from that thread.
    ''' </summary>
    Private Sub BackgroundWorker2_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        GetCommendResault()
        ' Pairs with BeginAsyncIndication in Button1_Click and runs only after the page has been
        ' handed to the browser.
        EndAsyncIndication()
    End Sub

    ''' <summary>
    ''' One table of TB_KuaiJian rows per bill number of MyArray, in the report's eight columns. The
    ''' report starts at 1, so the tables go from element 1 on. A failed query leaves that bill's
    ''' table empty, as DatabaseGateway.FillDataTableFromQuery does.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        ' Each run makes its own connection before the loop, and every query in the loop shares
        ' it.
        Dim conn As New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
        conn.MySqlProvider.conect(Messages.AppConstants.ConnectionSettings)
        conn.TryOpen()
        ' A VB array declared as tables(n) has n+1 elements. For example, three lines give
        ' MyArray.Length 3, so tables has indexes 0 to 3; slot 0 is left Nothing and slots 1 to 3
        ' are filled.
        Dim tables(MyArray.Length) As Object
        For i As Integer = 0 To MyArray.Length - 1
            Dim table As New DataTable()
            Dim cmd As New MySqlCommand("SELECT SiXuHao,ChuKuRiQi,DanHao,ZhongLiang,CangWei,YeWuYuanXingMing,YeWuYuanGongHao,WenTiShuoMing FROM TB_KuaiJian WHERE DanHao=@DanHao", conn.GetMySqlConnection())
            ' The bill number goes in as a parameter value, so text from the box is never spliced
            ' into the SQL. An empty line queries DanHao equal to the empty string.
            cmd.Parameters.AddWithValue("@DanHao", MyArray(i))
            Try
                Dim adapter As New MySqlDataAdapter(cmd)
                adapter.Fill(table)
            Catch ex As Exception
            End Try
            ' Stored even when Fill threw, so every slot from 1 on holds a DataTable, possibly
            ' with no rows.
            tables(i + 1) = table
        Next
        ' Assigned only after the loop finishes, so the completion handler sees the whole array at
        ' once.
        myreadyarray = tables
        conn.IsOpen()
    End Sub

    Private Sub GetCommendResault()
        Dim msg As String = ""
        ' The page starts with the fixed head markup, and each bill's section is appended after
        ' it.
        msg = GetHtmlHead()
        ' DoWork sizes the array MyArray.Length + 1, and Split gives at least one element, so a
        ' finished run yields at least two slots. With a single bill, the loop below runs once
        ' with i = 1.
        If myreadyarray.Length = 0 Then
            Return
        End If
        ' Starts at 1 to skip the empty slot 0 left by DoWork.
        For i As Integer = 1 To myreadyarray.Length - 1
            Dim title As String = ""
            Try
                ' Column 2 is DanHao in the SELECT order, so the section title is the bill number.
                ' An empty table makes Rows(0) throw; the catch swallows it and the title stays
                ' empty.
                title = CStr(CType(myreadyarray(i), DataTable).Rows(0)(2))
            Catch ex As Exception
            End Try
            ' Fixed fragments open the section and its header row. They are the same for every
            ' bill apart from the title.
            msg &= AppResources.rbj(24238)
            msg = msg & AppResources.rbj(24250) & title & AppResources.rbj(24268)
            msg &= AppResources.rbj(24282)
            msg &= AppResources.rbj(24326)
            msg &= AppResources.rbj(24344)
            msg &= AppResources.rbj(24374)
            msg &= AppResources.rbj(24404)
            msg &= AppResources.rbj(24430)
            msg &= AppResources.rbj(24456)
            msg &= AppResources.rbj(24482)
            msg &= AppResources.rbj(24514)
            msg &= AppResources.rbj(24546)
            msg &= AppResources.rbj(24576)
            msg &= AppResources.rbj(24596)
            ' One Try spans all rows of this table. An error in any cell drops the rest of this
            ' table's rows, but the next bill's section is still written.
            Try
                ' Each row emits eight cells, columns 0 to 7 in the SELECT order, each wrapped in
                ' the same opening and closing fragment.
                For j As Integer = 0 To CType(myreadyarray(i), DataTable).Rows.Count - 1
                    msg &= AppResources.rbj(24614)
                    msg = msg & AppResources.rbj(24626) & CType(myreadyarray(i), DataTable).Rows(j)(0).ToString() & AppResources.rbj(24638)
                    msg = msg & AppResources.rbj(24626) & CType(myreadyarray(i), DataTable).Rows(j)(1) & AppResources.rbj(24638)
                    msg = msg & AppResources.rbj(24626) & CType(myreadyarray(i), DataTable).Rows(j)(2) & AppResources.rbj(24638)
                    msg = msg & AppResources.rbj(24626) & CType(myreadyarray(i), DataTable).Rows(j)(3).ToString() & AppResources.rbj(24638)
                    msg = msg & AppResources.rbj(24626) & CType(myreadyarray(i), DataTable).Rows(j)(4) & AppResources.rbj(24638)
                    msg = msg & AppResources.rbj(24626) & CType(myreadyarray(i), DataTable).Rows(j)(5) & AppResources.rbj(24638)
                    msg = msg & AppResources.rbj(24626) & CType(myreadyarray(i), DataTable).Rows(j)(6) & AppResources.rbj(24638)
                    msg = msg & AppResources.rbj(24626) & CType(myreadyarray(i), DataTable).Rows(j)(7).ToString() & AppResources.rbj(24638)
                    msg &= AppResources.rbj(24652)
                Next
            Catch ex As Exception
            End Try
            ' Closes this bill's section, even when the row loop stopped part-way.
            msg &= AppResources.rbj(24666)
            msg &= AppResources.rbj(24686)
        Next
        ' Closing fragments are appended once, after all sections.
        msg &= AppResources.rbj(24238)
        msg &= AppResources.rbj(24706)
        msg &= AppResources.rbj(24724)
        ' The finished page replaces whatever the browser showed before.
        Load_annonucement(msg)
    End Sub

    ''' <summary>
    ''' Built only from fixed resource fragments with no input, so it returns the same text on every
    ''' call. GetCommendResault appends the result sections after it.
    ''' </summary>
    Private Function GetHtmlHead() As String
        Dim html As String = ""
        html &= AppResources.rbj(24742)
        html &= AppResources.rbj(24758)
        html &= AppResources.rbj(24774)
        html &= AppResources.rbj(24822)
        html &= AppResources.rbj(24890)
        html &= AppResources.rbj(24940)
        html &= AppResources.rbj(25042)
        html &= AppResources.rbj(25062)
        html &= AppResources.rbj(25080)
        html &= AppResources.rbj(25096)
        html &= AppResources.rbj(25142)
        html &= AppResources.rbj(25184)
        html &= AppResources.rbj(25260)
        html &= AppResources.rbj(25288)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(25344)
        html &= AppResources.rbj(25386)
        html &= AppResources.rbj(25448)
        html &= AppResources.rbj(25496)
        html &= AppResources.rbj(25548)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(25626)
        html &= AppResources.rbj(25650)
        html &= AppResources.rbj(25704)
        html &= AppResources.rbj(25762)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(25846)
        html &= AppResources.rbj(25906)
        html &= AppResources.rbj(25962)
        html &= AppResources.rbj(26002)
        html &= AppResources.rbj(26038)
        html &= AppResources.rbj(26084)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(26136)
        html &= AppResources.rbj(26210)
        html &= AppResources.rbj(26272)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(26336)
        html &= AppResources.rbj(26396)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(25042)
        html &= AppResources.rbj(25096)
        html &= AppResources.rbj(26432)
        html &= AppResources.rbj(25184)
        html &= AppResources.rbj(25260)
        html &= AppResources.rbj(25288)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(25344)
        html &= AppResources.rbj(26474)
        html &= AppResources.rbj(25448)
        html &= AppResources.rbj(25496)
        html &= AppResources.rbj(25548)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(26536)
        html &= AppResources.rbj(25650)
        html &= AppResources.rbj(25704)
        html &= AppResources.rbj(25762)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(25846)
        html &= AppResources.rbj(26560)
        html &= AppResources.rbj(26616)
        html &= AppResources.rbj(26002)
        html &= AppResources.rbj(26038)
        html &= AppResources.rbj(26084)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(26136)
        html &= AppResources.rbj(26658)
        html &= AppResources.rbj(26272)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(26720)
        html &= AppResources.rbj(26396)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(25042)
        html &= AppResources.rbj(25096)
        html &= AppResources.rbj(26780)
        html &= AppResources.rbj(25184)
        html &= AppResources.rbj(25260)
        html &= AppResources.rbj(25288)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(25344)
        html &= AppResources.rbj(26822)
        html &= AppResources.rbj(25448)
        html &= AppResources.rbj(25496)
        html &= AppResources.rbj(25548)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(26884)
        html &= AppResources.rbj(25650)
        html &= AppResources.rbj(25704)
        html &= AppResources.rbj(25762)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(25846)
        html &= AppResources.rbj(26908)
        html &= AppResources.rbj(26616)
        html &= AppResources.rbj(26002)
        html &= AppResources.rbj(26038)
        html &= AppResources.rbj(26084)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(26136)
        html &= AppResources.rbj(26964)
        html &= AppResources.rbj(26272)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(27026)
        html &= AppResources.rbj(26396)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(25042)
        html &= AppResources.rbj(25096)
        html &= AppResources.rbj(27086)
        html &= AppResources.rbj(27100)
        html &= AppResources.rbj(27108)
        html &= AppResources.rbj(27118)
        html &= AppResources.rbj(27128)
        html &= AppResources.rbj(27138)
        html &= AppResources.rbj(27148)
        html &= AppResources.rbj(27158)
        html &= AppResources.rbj(27168)
        html &= AppResources.rbj(27178)
        html &= AppResources.rbj(27188)
        html &= AppResources.rbj(27198)
        html &= AppResources.rbj(27208)
        html &= AppResources.rbj(27218)
        html &= AppResources.rbj(27230)
        html &= AppResources.rbj(27314)
        html &= AppResources.rbj(27350)
        html &= AppResources.rbj(27372)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(27414)
        html &= AppResources.rbj(27430)
        html &= AppResources.rbj(27480)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(27508)
        html &= AppResources.rbj(27108)
        html &= AppResources.rbj(27118)
        html &= AppResources.rbj(27128)
        html &= AppResources.rbj(27138)
        html &= AppResources.rbj(27148)
        html &= AppResources.rbj(27640)
        html &= AppResources.rbj(27652)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(27692)
        html &= AppResources.rbj(27704)
        html &= AppResources.rbj(27748)
        html &= AppResources.rbj(27782)
        html &= AppResources.rbj(27820)
        html &= AppResources.rbj(27858)
        html &= AppResources.rbj(27900)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(27946)
        html &= AppResources.rbj(27974)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(27692)
        html &= AppResources.rbj(28008)
        html &= AppResources.rbj(28046)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(28068)
        html &= AppResources.rbj(28080)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(28116)
        html &= AppResources.rbj(28128)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(28164)
        html &= AppResources.rbj(27314)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(28176)
        html &= AppResources.rbj(28188)
        html &= AppResources.rbj(27652)
        html &= AppResources.rbj(28222)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(28264)
        html &= AppResources.rbj(28276)
        html &= AppResources.rbj(28310)
        html &= AppResources.rbj(28344)
        html &= AppResources.rbj(25338)
        html &= AppResources.rbj(25042)
        Return html
    End Function

    ''' <summary>
    ''' Returns True only when url equals one of seven resource strings. With Or instead of OrElse,
    ''' every comparison is evaluated even after a match.
    ''' </summary>
    Private Function CallPHP(ByVal url As String) As Boolean
        If url = AppResources.rbj(28388) _
            Or url = AppResources.rbj(28404) _
            Or url = AppResources.rbj(28422) _
            Or url = AppResources.rbj(28436) _
            Or url = AppResources.rbj(28450) _
            Or url = AppResources.rbj(28464) _
            Or url = AppResources.rbj(28478) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Replaces five resource strings with the string from entry 11396 and repeats one more
    ''' replacement until none remains. It then rebuilds the text from its comma-separated pieces,
    ''' joined by the string from entry 10550.
    ''' </summary>
    Private Function FilterStr(ByVal Str As String) As String
        Str = Str.Replace(AppResources.rbj(6860), AppResources.rbj(11396))
        Str = Str.Replace(AppResources.rbj(28498), AppResources.rbj(11396))
        Str = Str.Replace(AppResources.rbj(28504), AppResources.rbj(11396))
        Str = Str.Replace(AppResources.rbj(24232), AppResources.rbj(11396))
        ' Occurrences of the entry 10550 string already in the text are replaced here, so after
        ' the rebuild below that string appears only where a comma was.
        Str = Str.Replace(AppResources.rbj(10550), AppResources.rbj(11396))
        ' A single Replace pass can leave new matches where replaced text meets its neighbours, so
        ' the loop repeats until IndexOf finds none.
        While Str.IndexOf(AppResources.rbj(28510)) >= 0
            Str = Str.Replace(AppResources.rbj(28510), AppResources.rbj(11396))
        End While
        Try
            ' For example, "a,b,c" splits into three items and is rebuilt as a, separator, b,
            ' separator, c, with no separator after the last. Text without commas comes back
            ' unchanged.
            Dim items() As String = Str.Split(New Char() {","c})
            Str = ""
            For i As Integer = 0 To items.Length - 1
                If i <> items.Length - 1 Then
                    Str = Str & items(i) & AppResources.rbj(10550)
                Else
                    Str = Str & items(i)
                End If
            Next
        Catch ex As Exception
        End Try
        Return Str
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim inputText As String = ""
        inputText = FilterStr(MyTextBox1.Text)
        ' Split always returns at least one element, so empty text still passes the check below.
        MyArray = inputText.Split(New String() {ControlChars.CrLf, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.None)
        Try
            Dim exist As Boolean = MyArray.Length > 0
            If exist Then
                ' Both flags are set on every click, before the worker is started.
                BackgroundWorker2.WorkerReportsProgress = True
                BackgroundWorker2.WorkerSupportsCancellation = True
                ' A click while a run is in progress starts no second run and no second busy
                ' indication.
                If Not BackgroundWorker2.IsBusy Then
                    BeginAsyncIndication()
                    BackgroundWorker2.RunWorkerAsync()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        MyTextBox1.Text = ""
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Writes the cleaned text back so the user sees what Button1 will query. Button1 filters
        ' the same way but leaves the box unchanged.
        MyTextBox1.Text = FilterStr(MyTextBox1.Text)
    End Sub
End Class
End Namespace
