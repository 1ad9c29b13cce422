Imports MySql.Data.MySqlClient

''' <summary>
''' The shared core (connections, data access, INI, cipher) against the local MariaDB.
''' Rows use unique keys and far-future dates and are removed at the end.
''' </summary>
Public Class CoreTests
    ''' <summary>
    ''' Prefix plus the first 12 hex digits of a new GUID, e.g. "B-" gives a 14-character key, so
    ''' rows from different runs do not collide.
    ''' </summary>
    Private Shared Function Unique(ByVal prefix As String) As String
        Return prefix & Guid.NewGuid().ToString("N").Substring(0, 12)
    End Function

    ''' <summary>
    ''' The date-range helpers take DateTimePicker controls, so a date is wrapped in a picker with
    ''' only Value set.
    ''' </summary>
    Private Shared Function Picker(ByVal value As Date) As DateTimePicker
        Return New DateTimePicker() With {.Value = value}
    End Function

    <Fact>
    Public Sub ConnectionManagerOpensReportsAndCloses()
        ' The provider is given the local settings through conect before TryOpen, which needs them
        ' to reach the database.
        Dim manager As New DataAccess.ConnectionManager(dt.DataFactory.ItemKind.MySql)
        manager.MySqlProvider.conect(LocalSettings())
        Assert.True(manager.TryOpen())
        Assert.True(manager.IsConnected())
        ' IsOpen closes the connection and says whether something was open.
        Assert.True(manager.IsOpen())
        ' After IsOpen has closed the connection, IsConnected is False and a second IsOpen returns
        ' False, because nothing is open any more.
        Assert.False(manager.IsConnected())
        Assert.False(manager.IsOpen())
    End Sub

    <Fact>
    Public Sub ShelfPositionsInsertReadUpdateDeleteThroughDbQueryHelper()
        ' The Finally delete removes the row even when an assert fails before DeleteObject runs.
        Dim code As String = Unique("B-")
        Try
            Using conn As MySqlConnection = OpenConnection()
                ' XuHao is not set on insert; the assert below shows the stored row gets a
                ' positive XuHao.
                Assert.True(ShelfPositions.DbQueryHelper.InsertObject(New ShelfPositions.ItemRecord With {.WeiZhi = "B-shelf-1", .BianHao = code}, conn))
                Assert.True(ShelfPositions.DbQueryHelper.ExistsInDatabase(code, conn))
                Dim item As ShelfPositions.ItemRecord = ShelfPositions.DbQueryHelper.MapRowToItem(code, conn)
                Assert.True(item.XuHao > 0)
                Assert.Equal("B-shelf-1", item.WeiZhi)
                ' The row is read two ways: MapRowToItem by bianhao and MapReaderToItem by the
                ' XuHao that read returned.
                Assert.Equal("B-shelf-1", ShelfPositions.DbQueryHelper.MapReaderToItem(item.XuHao, conn).WeiZhi)

                item.WeiZhi = "B-shelf-2"
                ' UpdateObject finds the row by bianhao, passed separately from the item.
                Assert.True(ShelfPositions.DbQueryHelper.UpdateObject(item, code, conn))
                Assert.Equal("B-shelf-2", ShelfPositions.DbQueryHelper.MapRowToItem(code, conn).WeiZhi)
                ' BuildFilteredTable returns a table with a bianhao column that includes the new
                ' row.
                Assert.Contains(ShelfPositions.DbQueryHelper.BuildFilteredTable(conn).Rows.Cast(Of DataRow)(), Function(r) CStr(r("bianhao")) = code)

                Assert.True(ShelfPositions.DbQueryHelper.DeleteObject(code, conn))
                Assert.False(ShelfPositions.DbQueryHelper.ExistsInDatabase(code, conn))
            End Using
        Finally
            Scalar("delete from sys_data_zhaopin where bianhao=@p0", code)
        End Try
    End Sub

    <Fact>
    Public Sub OrdersInsertReadUpdateDeleteOnTheSharedConnection()
        ' The parameterless DataAccessHelper methods use the shared connection, so it is pointed
        ' at the local database first.
        UseLocalDatabase()
        Dim number As String = Unique("B-")
        ' ZhangHao is set equal to DingDanHao, so ExistsRecord, which searches by account, finds
        ' this order by the same unique key.
        Dim order As New Orders.OrderRecord With {.TianJiaRiQi = #3/4/2092 10:00:00 AM#, .DingDanHao = number, .BiaoMing = "one", .ZhangHao = number, .DingDanZhuangTai = "new"}
        Try
            Assert.True(App.Data.DataAccessHelper.InsertRecord(order))
            ' Orders are found by their account number.
            Assert.True(App.Data.DataAccessHelper.ExistsRecord(number))

            ' The range runs from midnight to 23:59:59 of 3/4/2092 and covers the 10:00 order;
            ' Single fails if the number appears zero times or twice.
            Dim table As DataTable = App.Data.DataAccessHelper.LoadTableBetweenDates(Picker(#3/4/2092#), Picker(#3/4/2092 11:59:59 PM#))
            Dim row As DataRow = table.Rows.Cast(Of DataRow)().Single(Function(r) CStr(r("dingdanhao")) = number)
            Dim read As Orders.OrderRecord = App.Data.DataAccessHelper.ReadOrderRecord(row("xuhao"))
            Assert.Equal("one", read.BiaoMing)
            Assert.Equal(#3/4/2092 10:00:00 AM#, read.TianJiaRiQi)

            read.BiaoMing = "two"
            Assert.True(App.Data.DataAccessHelper.UpdateRecord(read))
            Assert.Equal("two", App.Data.DataAccessHelper.ReadOrderRecord(read.XuHao).BiaoMing)
            ' The first delete returns True; the second returns False because the row is already
            ' gone.
            Assert.True(App.Data.DataAccessHelper.DeleteRecord(read.XuHao))
            Assert.False(App.Data.DataAccessHelper.DeleteRecord(read.XuHao))
            Assert.False(App.Data.DataAccessHelper.ExistsRecord(number))
        Finally
            Scalar("delete from dingdan_main where dingdanhao=@p0", number)
        End Try
    End Sub

    <Fact>
    Public Sub OrdersInsertReadUpdateDeleteThroughTheColumnArrays()
        Dim number As String = Unique("B-")
        Try
            Using conn As MySqlConnection = OpenConnection()
                Dim order As New Orders.OrderRecord With {.TianJiaRiQi = #3/5/2092 9:30:00 AM#, .DingDanHao = number, .BiaoMing = "one", .ZhangHao = "b-account", .DingDanZhuangTai = "new"}
                ' The connection overloads take the MySqlConnection directly; here ZhangHao need
                ' not match, since the row is found by xuhao.
                Assert.True(App.Data.DataAccessHelper.InsertObject(order, conn))
                ' The generated key is read back through Scalar, because InsertObject returns only
                ' True or False.
                Dim key As Object = Scalar("select xuhao from dingdan_main where dingdanhao=@p0", number)
                Assert.True(App.Data.DataAccessHelper.HasRecordOnConnection(key, conn))

                Dim read As Orders.OrderRecord = App.Data.DataAccessHelper.LoadObjectFromReader(key, conn)
                Assert.Equal(number, read.DingDanHao)
                Assert.Equal(#3/5/2092 9:30:00 AM#, read.TianJiaRiQi)
                Assert.Equal("new", read.DingDanZhuangTai)

                read.DingDanZhuangTai = "paid"
                Assert.True(App.Data.DataAccessHelper.UpdateObject(read, key, conn))
                Assert.Equal("paid", App.Data.DataAccessHelper.LoadObjectFromReader(key, conn).DingDanZhuangTai)
                ' The table from SearchTable for that day is filtered in memory by order number
                ' and must hold exactly one row.
                Assert.Equal(1, App.Data.DataAccessHelper.SearchTable(Picker(#3/5/2092#), Picker(#3/5/2092 11:59:59 PM#), conn).Select("dingdanhao='" & number & "'").Length)

                Assert.True(App.Data.DataAccessHelper.DeleteObject(key, conn))
                Assert.False(App.Data.DataAccessHelper.HasRecordOnConnection(key, conn))
            End Using
        Finally
            Scalar("delete from dingdan_main where dingdanhao=@p0", number)
        End Try
    End Sub

    <Fact>
    Public Sub ParcelsInsertReadUpdateThroughTheVisibleSqlOfDatabaseGateway()
        UseLocalDatabase()
        Dim bill As String = Unique("B-")
        ' SequenceNumber is random from 900000000 to 999999998, as Random.Next excludes its upper
        ' bound; the bill number is the unique key used for lookups and cleanup.
        Dim parcel As New OutboundData.OutboundRecord With {.SequenceNumber = New Random().Next(900000000, 999999999), .ShipmentDate = #5/6/2093 8:00:00 AM#, .BillNumber = bill, .ZhongLiang = 1.25D, .CangWei = "A1", .YeWuYuanXingMing = "B name", .YeWuYuanGongHao = "B01", .WenTiShuoMing = ""}
        Try
            ' InsertRecord, RecordExists and UpdateRecord take no connection and rely on the
            ' settings set by UseLocalDatabase.
            Assert.True(Warehouse.DatabaseGateway.InsertRecord(parcel))
            Assert.True(Warehouse.DatabaseGateway.RecordExists(bill))
            Using conn As MySqlConnection = OpenConnection()
                Assert.True(Warehouse.DatabaseGateway.HasMatchingRow(bill, conn))
                Dim bills() As String = Nothing
                ' ReadFirstColumn fills bills through its first argument; the range 5/6 to 5/7
                ' covers the 8:00 shipment date.
                Assert.True(Warehouse.DatabaseGateway.ReadFirstColumn(bills, Picker(#5/6/2093#), Picker(#5/7/2093#), conn))
                Assert.Contains(bill, bills)
            End Using

            parcel.CangWei = "B2"
            Assert.True(Warehouse.DatabaseGateway.UpdateRecord(parcel))
            ' The update is checked with plain SQL against TB_KuaiJian, not through the gateway's
            ' own read.
            Assert.Equal("B2", Scalar("select CangWei from TB_KuaiJian where DanHao=@p0", bill))
        Finally
            Scalar("delete from TB_KuaiJian where DanHao=@p0", bill)
        End Try
    End Sub

    <Fact>
    Public Sub SignUpRecordsInsertReadUpdateThroughAccountDatabase()
        UseLocalDatabase()
        Dim name As String = Unique("B-")
        ' The far-future ZhuCeRiQi lets the read-back compare the exact stored date and time.
        Dim account As New Models.UserAccount With {.ZhuCeRiQi = #1/2/2094 3:04:05 AM#, .ZhangHao = name, .YouXiang = "b@example.org", .ShiBieMa = "B-machine"}
        Try
            Assert.True(App.Accounts.AccountDatabase.InsertAccount(account))
            Dim read As Models.UserAccount = App.Accounts.AccountDatabase.ReadAccount(name)
            Assert.True(read.XuHao > 0)
            Assert.Equal(#1/2/2094 3:04:05 AM#, read.ZhuCeRiQi)
            Assert.Equal("b@example.org", read.YouXiang)

            account.YouXiang = "c@example.org"
            ' UpdateAccount is given the original object, not the one read back; the next read
            ' shows the new YouXiang stored.
            Assert.True(App.Accounts.AccountDatabase.UpdateAccount(account))
            Assert.Equal("c@example.org", App.Accounts.AccountDatabase.ReadAccount(name).YouXiang)
        Finally
            Scalar("delete from yhsq where zhanghao=@p0", name)
        End Try
    End Sub

    <Fact>
    Public Sub IniValuesAreWrittenAndReadBack()
        ' A fresh temp file name ensures the file does not exist yet, so the first read returns
        ' the default "none".
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), Unique("b-") & ".ini")
        Try
            Assert.Equal("none", Native.Ini.IniFileAccess.ReadValue(file, "S1", "K1", "none"))
            Native.Ini.IniFileAccess.WriteValue(file, "S1", "K1", "one")
            Native.Ini.IniFileAccess.WriteValue(file, "S2", "K1", "other")
            Native.Ini.IniFileAccess.WriteValue(file, "S1", "K2", "two")
            ' Writing K1 in S1 again replaces "one"; the lowercase "s1" and "k1" read below shows
            ' that names match regardless of case.
            Native.Ini.IniFileAccess.WriteValue(file, "S1", "K1", "three")
            Assert.Equal("three", Native.Ini.IniFileAccess.ReadValue(file, "s1", "k1", ""))
            Assert.Equal("two", Native.Ini.IniFileAccess.ReadValue(file, "S1", "K2", ""))
            Assert.Equal("other", Native.Ini.IniFileAccess.ReadValue(file, "S2", "K1", ""))
            ' A key missing from an existing section also yields the default.
            Assert.Equal("none", Native.Ini.IniFileAccess.ReadValue(file, "S2", "K2", "none"))
        Finally
            ' File.Delete does not throw when the file was never created.
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub BarcodeTypeNamesAreReloadedFromSettingsIni()
        Dim file As String = Application.StartupPath & "\Settings.ini"
        ' Any existing Settings.ini is kept in memory and restored in Finally; if there was none,
        ' the file is deleted.
        Dim before As String = If(IO.File.Exists(file), IO.File.ReadAllText(file), Nothing)
        Try
            Native.Ini.IniFileAccess.WriteValue(file, "BarcodeType", "Name3", "B third")
            Native.Ini.IniFileAccess.WriteValue(file, "BarcodeType", "Printer", "B printer")
            ' LoadBarcodeTypeNames rereads the [BarcodeType] section; the "Printer" key fills
            ' PrinterName.
            Messages.AppConstants.LoadBarcodeTypeNames()
            Assert.Equal("B third", Messages.AppConstants.BarcodeTypeNames.Name3)
            Assert.Equal("B printer", Messages.AppConstants.BarcodeTypeNames.PrinterName)
        Finally
            If before Is Nothing Then IO.File.Delete(file) Else IO.File.WriteAllText(file, before)
        End Try
    End Sub

    <Fact>
    Public Sub CipherRoundTrips()
        Dim secret As String = Messages.AppConstants.ConcatenateValues("账号 b-42", "key")
        Assert.NotEqual("账号 b-42", secret)
        ' The same text and key give the same output twice, and DecryptValue with that key returns
        ' the original text, Chinese characters included.
        Assert.Equal(secret, Messages.AppConstants.ConcatenateValues("账号 b-42", "key"))
        Assert.Equal("账号 b-42", Messages.AppConstants.DecryptValue(secret, "key"))
        ' Empty input decrypts to empty.
        Assert.Equal("", Messages.AppConstants.DecryptValue("", "key"))
    End Sub
End Class
