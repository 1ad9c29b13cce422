Imports System.IO
Imports MySql.Data.MySqlClient
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports System.Data
Imports NPOI.SS.Util
Imports Validator
Imports System.Web
Imports App.Startup
Imports App.Database
Imports DataAccess
Imports Dialogs
Imports Messages

Namespace App.Installer
''' <summary>
''' A borderless form that checks a MySQL database for an update package, shows its release notes,
''' and on request downloads the package as 100 numbered parts, joins them into one file under the
''' startup folder, launches a program and ends the process. On load, MainForm_Load connects and
''' runs BackgroundWorker3, which sets the shared connected and noUpdate flags; its completion
''' handler shows the notes and enables CommandLink1. Clicking CommandLink1 runs BackgroundWorker2
''' for the same check, whose completion starts Timer3, which loads the notes and arms Timer1. Each
''' Timer1 tick runs BackgroundWorker1 for one part, and its completion handler stores the part and
''' re-arms Timer1 until part 100. After the last part it writes the file and arms Timer2, which
''' runs Shell and then End. The handlers share chunkIndex, chunks, totalByte and state.
''' </summary>
Friend Class MainForm
    ''' <summary>
    ''' One connection manager is shared by the UI handlers and by all three background workers.
    ''' </summary>
    Private DBCONN As ConnectionManager = New ConnectionManager(dt.DataFactory.ItemKind.MySql)
    Private noUpdate As Boolean = False
    ''' <summary>
    ''' Part numbers run from 1 to 100, so slot 0 of chunks is never filled.
    ''' </summary>
    Private chunkIndex As Long = 1
    Private connected As Boolean = False
    ''' <summary>
    ''' New FileChunk(100) makes 101 elements, indices 0 to 100, so part number chunkIndex can index
    ''' the array directly.
    ''' </summary>
    Private chunks As FileChunk() = New FileChunk(100) {}
    ''' <summary>
    ''' Running sum of the part lengths, used later to size the joined buffer.
    ''' </summary>
    Private totalByte As Long = 0
    Private packageInfo As ImportPackage
    Private upData As UPDataStructure.ImportData = New UPDataStructure.ImportData()
    ''' <summary>
    ''' Written by BackgroundWorker1_DoWork on the worker thread and read in its completion handler.
    ''' Timer1 is re-armed only after that handler runs, so only one fetch uses it at a time.
    ''' </summary>
    Private state As UpdatePackagePart

    Declare Function ReleaseCapture Lib "user32" Alias "ReleaseCapture" () As Boolean
    Declare Function SendMessage Lib "user32" Alias "SendMessage" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Private Sub Form_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left And Me.WindowState <> FormWindowState.Maximized Then
            MoveForm()
        End If
    End Sub

    '窗体移动
    Private Sub MoveForm()
        ReleaseCapture()
        ' &HA1 is WM_NCLBUTTONDOWN and wParam 2 is HTCAPTION. After mouse capture is released,
        ' Windows treats the press as a title-bar drag and moves the form.
        SendMessage(Me.Handle, &HA1, 2, 0)
    End Sub

    Private Sub PngButton1_Click(sender As Object, e As EventArgs) Handles PngButton1.Click
        Me.Close()
    End Sub

    Private Sub CommandLink1_Click(sender As Object, e As EventArgs) Handles CommandLink1.Click
        BackgroundWorker2.WorkerReportsProgress = True
        BackgroundWorker2.WorkerSupportsCancellation = True
        ' The IsBusy guard stops a second run, and the button is disabled at once so it cannot be
        ' clicked again.
        If Not BackgroundWorker2.IsBusy Then
            BackgroundWorker2.RunWorkerAsync()
        End If
        Label1.Text = ""
        CommandLink1.Enabled = False
    End Sub

    Friend Structure FileEntry
        Dim _size As Long
        Dim _name As String
        Dim _path As String
        Dim _content() As Byte
    End Structure
    Friend Structure ImportPackage
        Dim _title As String
        Dim _files() As FileEntry
    End Structure
    Friend Structure FileChunk
        Dim _data() As Byte
    End Structure

    '窗体关闭
    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Stopping the timers keeps a pending tick from starting a worker, or from running Shell
        ' and End, while the form closes.
        Timer3.Enabled = False
        Timer1.Enabled = False
        Timer2.Enabled = False
    End Sub
    '窗体加载
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        packageInfo._files = New FileEntry(0) {}
        ' Connect with the default settings before BackgroundWorker3 calls TryOpen.
        DBCONN.MySqlProvider.conect(AppConstants.DefaultSettings)
        BackgroundWorker3.WorkerReportsProgress = True
        BackgroundWorker3.WorkerSupportsCancellation = True
        If Not BackgroundWorker3.IsBusy Then
            BackgroundWorker3.RunWorkerAsync()
        End If
        Label1.Text = ""
        CommandLink1.Enabled = False
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' The timer turns itself off so each tick starts exactly one part fetch. The completion
        ' handler turns it back on for the next part.
        Timer1.Enabled = False
        BackgroundWorker1.WorkerReportsProgress = True
        BackgroundWorker1.WorkerSupportsCancellation = True
        If Not BackgroundWorker1.IsBusy Then
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        state = New UpdatePackagePart()
        ' The current part number is passed as text, and the result reaches the completion handler
        ' through the state field.
        state = LoadPackagePart("", CStr(chunkIndex))
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Dim buffer() As Byte
        Dim offset As Long
        Dim i As Integer
        Dim dialog As AboutDialog
        ' When LoadPackagePart reads no row, Name stays unset. This branch then shows a dialog,
        ' and nothing re-arms Timer1, so the download stops.
        If state.Name <> "" Then
            chunks(CInt(chunkIndex))._data = state.PartData
            totalByte = totalByte + chunks(CInt(chunkIndex))._data.Length
            Label1.Text = "" & chunkIndex.ToString() & ""
            ProgressBar1.Value = CInt(chunkIndex)
            chunkIndex = chunkIndex + 1
            ' Once part 100 is stored, chunkIndex becomes 101 and assembly starts. For example,
            ' 100 parts of 1000 bytes each give totalByte 100000, and the parts are copied at
            ' offsets 0, 1000, 2000 and so on up to 99000.
            If chunkIndex > 100 Then
                Label1.Text = ""
                buffer = New Byte(CInt(totalByte - 1)) {}
                offset = 0
                For i = 1 To 100
                    Array.Copy(chunks(i)._data, 0, buffer, offset, chunks(i)._data.Length)
                    offset = offset + chunks(i)._data.Length
                Next
                Try
                    Dim fileName As String = Application.StartupPath & "" & "".ToString() & ""
                    Dim fs As FileStream
                    Try
                        ' Any earlier file at this path is deleted, and a failure here, such as
                        ' the file not existing, is ignored.
                        Kill(fileName)
                    Catch ex As Exception
                    End Try
                    ' Creates each missing folder above the file before File.Create runs.
                    CreateFolder(fileName)
                    fs = File.Create(fileName, buffer.Length - 1)
                    Try
                        fs.Write(buffer, 0, buffer.Length)
                    Finally
                        fs.Close()
                    End Try
                    Label1.Text = ""
                    ' After one second, Timer2 launches the program and ends the process.
                    Timer2.Enabled = True
                    Timer2.Interval = 1000
                Catch ex As Exception
                    Dim errDialog As New AboutDialog("", "")
                    Me.Focus()
                    errDialog.ShowDialog()
                End Try
            Else
                ' More parts remain, so the timer is armed again. Parts are fetched strictly one
                ' after another in number order.
                Timer1.Enabled = True
            End If
        Else
            dialog = New AboutDialog("", "")
            Me.Focus()
            dialog.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' The query text is built by joining packageName and partId. A new, unfilled record is
    ''' returned when there is no connection or no row. Otherwise only the first row is read, and
    ''' six fields are filled by column position 0 to 5.
    ''' </summary>
    Public Function LoadPackagePart(ByVal packageName As String, ByVal partId As String) As UpdatePackagePart
        Dim record As UpdatePackagePart
        Dim retBoolean As Boolean
        Dim _MySqlConnection As MySqlConnection
        Dim strsql As String
        Dim MySqlComm As MySqlCommand
        Dim ReaderTable As MySqlDataReader
        record = New UpdatePackagePart()
        retBoolean = DBCONN.IsConnected()
        If (retBoolean) Then
            _MySqlConnection = DBCONN.GetMySqlConnection()
            strsql = "" & packageName & "" & partId & ""
            MySqlComm = New MySqlCommand(strsql, _MySqlConnection)
            ReaderTable = MySqlComm.ExecuteReader
            If (ReaderTable.Read() = True) Then
                ' A DBNull value, or a column of another type, makes these conversions throw, and
                ' the exception goes to the caller.
                record.Number = CLng(ReaderTable.GetValue(0))
                record.Name = CStr(ReaderTable.GetValue(1))
                record.Size = CLng(ReaderTable.GetValue(2))
                record.Title = CStr(ReaderTable.GetValue(3))
                ' Column 4 must hold the part's bytes as a byte array. This becomes
                ' chunks(...)._data.
                record.PartData = CType(ReaderTable.GetValue(4), Byte())
                record.ReleaseNotes = CStr(ReaderTable.GetValue(5))
            Else
                ReaderTable.Close()
                Return record
            End If
            ReaderTable.Close()
        Else
            Return record
        End If
        Return record
    End Function

    ''' <summary>
    ''' Returns True only when the file exists and its length is above zero. Only
    ''' ApplicationException is caught.
    ''' </summary>
    Private Function CheckFolder(path As String) As Boolean  '默认文件目录检查
        Dim info As FileInfo
        Try
            If File.Exists(path) Then
                info = New FileInfo(path)
                If info.Length <= 0 Then
                    CheckFolder = False
                Else
                    CheckFolder = True
                End If
                info = Nothing
            Else
                CheckFolder = False
            End If
        Catch ex As ApplicationException
            CheckFolder = False
        End Try
        GC.Collect()
    End Function

    ''' <summary>
    ''' Creates every folder on the path but not the last segment, which is taken to be the file
    ''' name. For example, "C:\a\b\f.bin" splits into four parts, so intArr is 2, and the loop
    ''' ensures "C:\", "C:\a\" and "C:\a\b\" exist. Any error is swallowed.
    ''' </summary>
    Private Sub CreateFolder(path As String)
        Dim strFSArr() As String
        Dim getFolder As String
        Dim intArr As Integer
        Dim iFSK As Integer
        Try
            ' When the path is already an existing file, nothing is created.
            If File.Exists(path) Then
            Else
                strFSArr = path.Split("\")
                getFolder = String.Empty  '清空
                intArr = strFSArr.Length - 2
                iFSK = 0
                Do Until iFSK > intArr
                    getFolder = getFolder & strFSArr(iFSK).Trim & "\"
                    If Not Directory.Exists(getFolder) Then
                        Directory.CreateDirectory(getFolder)
                    End If
                    iFSK = iFSK + 1
                Loop
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        Timer2.Enabled = False
        DBCONN.IsOpen()
        Try
            ' A failure to launch is ignored. The End statement below ends the application in
            ' either case.
            Shell(Application.StartupPath & "" & "".ToString() & "", AppWinStyle.NormalFocus)
        Catch ex As Exception
        End Try
        End
    End Sub

    Private Sub Timer3_Tick(sender As Object, e As EventArgs) Handles Timer3.Tick
        Dim info As UpdatePackagePart
        Timer3.Enabled = False
        info = New UpdatePackagePart()
        ' Shows the release notes, then starts the part downloads on a 100 ms timer.
        info = LoadPackagePart("", "")
        MyTextBox1.Text = info.ReleaseNotes
        Timer1.Enabled = True
        Timer1.Interval = 100
    End Sub

    Private Sub BackgroundWorker2_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        ' connected becomes True only when the connection opens. If the record lookup throws,
        ' connected is set back to False.
        If DBCONN.TryOpen() Then
            connected = True
            Try
                If RecordLookup.RecordExists("", DBCONN.GetMySqlConnection()) Then
                    noUpdate = False
                Else
                    ' noUpdate is set when the lookup finds no matching record.
                    noUpdate = True
                End If
            Catch ex As Exception
                connected = False
            End Try
        End If
    End Sub

    Private Sub BackgroundWorker2_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        If connected Then
            If noUpdate Then
                Label1.Text = ""
            Else
                ' This is the only path that starts Timer3, and with it the download chain.
                Timer3.Enabled = True
                Timer3.Interval = 100
            End If
        Else
            Label1.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Runs the same check as BackgroundWorker2_DoWork, but at form load.
    ''' </summary>
    Private Sub BackgroundWorker3_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker3.DoWork
        If DBCONN.TryOpen() Then
            connected = True
            Try
                If RecordLookup.RecordExists("", DBCONN.GetMySqlConnection()) Then
                    noUpdate = False
                Else
                    noUpdate = True
                End If
            Catch ex As Exception
                connected = False
            End Try
        End If
    End Sub

    Private Sub BackgroundWorker3_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker3.RunWorkerCompleted
        Dim info As UpdatePackagePart
        If connected Then
            If noUpdate Then
                Label1.Text = ""
            Else
                ' When an update exists, the release notes are loaded and CommandLink1 is enabled
                ' so the user can start the download.
                Label1.Text = ""
                info = New UpdatePackagePart()
                info = LoadPackagePart("", "")
                MyTextBox1.Text = info.ReleaseNotes
                CommandLink1.Enabled = True
                DBCONN.IsOpen()
            End If
        Else
            Label1.Text = ""
        End If
    End Sub

End Class
End Namespace
