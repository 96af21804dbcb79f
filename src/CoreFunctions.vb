''' <summary>
''' The database and the shared rules of the screens. The database is the SQL Server of the
''' DatabaseConfiguration in the program's settings file (GamePOS.exe.config).
''' </summary>
Module CoreFunctions

    Private Database As DatabaseConfiguration
    ''' <summary>
    ''' The database server's clock less the local clock, taken once at start by SetClockOffset.
    ''' </summary>
    Private ClockOffset As TimeSpan

    Private Function ConnectionString() As String
        If Database Is Nothing Then
            Database = New DatabaseConfiguration
            Dim Settings = System.Configuration.ConfigurationManager.AppSettings
            Database.DBType = Settings("DBType")
            Database.IP = Settings("DBIP")
            Database.Name = Settings("DBName")
            Database.Username = Settings("DBUsername")
            Database.Password = Settings("DBPassword")
        End If
        Return "Data Source=" & Database.IP & ";Initial Catalog=" & Database.Name & ";User ID=" & Database.Username & ";Password=" & Database.Password
    End Function

    ''' <summary>
    ''' An open command whose values bind to @p0, @p1 ... in order.
    ''' </summary>
    Private Function OpenCommand(sql As String, values() As Object) As SqlCommand
        Dim Command As New SqlCommand(sql, New SqlConnection(ConnectionString()))
        For i = 0 To values.Length - 1
            Command.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
        Next
        Command.Connection.Open()
        Return Command
    End Function

    Friend Function Query(sql As String, ParamArray values() As Object) As DataTable
        Using Command = OpenCommand(sql, values), Connection = Command.Connection
            Dim Table As New DataTable
            Table.Load(Command.ExecuteReader())
            Return Table
        End Using
    End Function

    Friend Function Execute(sql As String, ParamArray values() As Object) As Integer
        Using Command = OpenCommand(sql, values), Connection = Command.Connection
            Return Command.ExecuteNonQuery()
        End Using
    End Function

    Friend Sub SetClockOffset()
        ClockOffset = CDate(Query("select getdate()").Rows(0)(0)) - Now
    End Sub

    Public Function CorrectedNow() As Date
        Return Now.Add(ClockOffset)
    End Function

    Public Sub roundCorners(obj As Form)
        Dim Radius As Integer = 20
        Dim Path As New Drawing2D.GraphicsPath
        Path.AddArc(0, 0, Radius, Radius, 180, 90)
        Path.AddArc(obj.Width - Radius, 0, Radius, Radius, 270, 90)
        Path.AddArc(obj.Width - Radius, obj.Height - Radius, Radius, Radius, 0, 90)
        Path.AddArc(0, obj.Height - Radius, Radius, Radius, 90, 90)
        Path.CloseFigure()
        obj.Region = New Region(Path)
    End Sub

    ''' <summary>
    ''' Runs the batch, whose values bind to @p0, @p1 ... in order, as one transaction and returns
    ''' its selected value as text, or "" when any statement fails and nothing is kept.
    ''' </summary>
    Public Function ConfirmedQueryExecution_WithReturnValue(query As String, ParamArray values() As Object) As String
        Try
            Using Command = OpenCommand(query, values), Connection = Command.Connection
                Command.Transaction = Connection.BeginTransaction()
                Dim Result = Command.ExecuteScalar()
                Command.Transaction.Commit()
                Return Convert.ToString(Result)
            End Using
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function GetRideTicketsbyType(TicketType As String) As ArrayList
        Return GetDiscountedRideTicketsbyType(TicketType, 0)
    End Function

    ''' <summary>
    ''' Active ticket items of one category ("ALL" for all): name, price less Percentage per cent,
    ''' and the image as Base64 text.
    ''' </summary>
    Public Function GetDiscountedRideTicketsbyType(TicketType As String, Percentage As Double) As ArrayList
        Dim Items As New ArrayList
        For Each Row As DataRow In Query("select dbName, dbPrice, dbImage from tbl_GameTickets where dbActive = 'True' and (@p0 = 'ALL' or dbCategory = @p0) order by dbID", TicketType).Rows
            Dim Price As Double = Val(Row(1).ToString)
            Items.Add(New String() {Row(0).ToString, (Price - Price * Percentage / 100).ToString, Row(2).ToString})
        Next
        Return Items
    End Function

    ''' <summary>
    ''' Serial, balance, bonus and expiry of an active game card; the serial is "" for any other card.
    ''' </summary>
    Public Function GetGameCardDetails(RFID As String) As String()
        Dim Card = Query("select dbSerial, dbActualCost, dbBonusCost, dbExpiry from tbl_Card where dbRFID = @p0 and dbActive = 'TRUE' and dbCardCategory = 'Game'", RFID)
        If Card.Rows.Count = 0 Then Return New String() {"", "0", "0", ""}
        With Card.Rows(0)
            Return New String() {.Item(0).ToString, Val(.Item(1).ToString).ToString, Val(.Item(2).ToString).ToString, .Item(3).ToString}
        End With
    End Function

    Public Function GetManagerCardDetails(RFID As String) As String()
        Dim Staff = Query("select dbName from tbl_Staff where dbRFID = @p0 and dbActive = 'True' and dbManager = 'True'", RFID)
        If Staff.Rows.Count = 0 Then Return New String() {""}
        Return New String() {Staff.Rows(0)(0).ToString}
    End Function

    ''' <summary>
    ''' The staff member of an active staff card and their access rights, or "" for any other card.
    ''' </summary>
    Public Function POSLogin(RFID As String) As String()
        Dim Staff = Query("select dbName, dbAccessRights from tbl_Staff where dbRFID = @p0 and dbActive = 'True'", RFID)
        If Staff.Rows.Count = 0 Then Return New String() {"", ""}
        SplashFrm.UserID = Staff.Rows(0)(0).ToString
        SplashFrm.AccessRights = Staff.Rows(0)(1).ToString
        Return New String() {SplashFrm.UserID, SplashFrm.AccessRights}
    End Function

    ''' <summary>
    ''' Opens this POS's till; SplashFrm.RFIDID holds who opens it.
    ''' </summary>
    Public Sub OpenTill(OpeningBalance As String)
        Execute("insert into tbl_Till (dbPOSID, dbOpenedBy, dbOpeningBalance) values (@p0, @p1, @p2)", SplashFrm.POSID, SplashFrm.RFIDID, Val(OpeningBalance))
    End Sub

    Public Sub CloseTill(ExpectedBalance As String, ClosingBalance As String)
        Execute("update tbl_Till set dbClosedBy = @p1, dbExpectedBalance = @p2, dbClosingBalance = @p3, dbCloseTime = getdate() where dbPOSID = @p0 and dbCloseTime is null",
                SplashFrm.POSID, SplashFrm.RFIDID, Val(ExpectedBalance), Val(ClosingBalance))
    End Sub

    ''' <summary>
    ''' The open till's opening balance, and the balance expected now: the opening balance plus the
    ''' cash taken since the till opened.
    ''' </summary>
    Public Function POSTransactionSummary() As Double()
        Dim Till = Query("select dbOpeningBalance, dbOpenTime from tbl_Till where dbPOSID = @p0 and dbCloseTime is null order by dbID desc", SplashFrm.POSID)
        If Till.Rows.Count = 0 Then Return New Double() {0, 0}
        Dim Opening As Double = Val(Till.Rows(0)(0).ToString)
        Dim Cash = Query("select COALESCE(SUM(dbTransaction), 0) from tbl_TransPOS where dbPOSID = @p0 and dbDateTime >= @p1", SplashFrm.POSID, Till.Rows(0)(1))
        Return New Double() {Opening, Opening + Val(Cash.Rows(0)(0).ToString)}
    End Function

    ''' <summary>
    ''' The business day now: from StartTime to EndTime DaysToAdd days later. Before StartTime it is
    ''' still the previous day's, as the closing statement reads it.
    ''' </summary>
    Private Function BusinessDay() As Date()
        Dim Day As Date = CorrectedNow()
        If Day.ToString("HH:mm") > "00:00" And Day.ToString("HH:mm") < SplashFrm.StartTime Then Day = Day.AddDays(-1)
        Return New Date() {Date.Parse(Day.ToString("yyyy-MM-dd") & " " & SplashFrm.StartTime), Date.Parse(Day.AddDays(SplashFrm.DaysToAdd).ToString("yyyy-MM-dd") & " " & SplashFrm.EndTime)}
    End Function

    ''' <summary>
    ''' This POS's sale amount and number of transactions in the business day.
    ''' </summary>
    Public Function TotalPOSDayTransactionsSummary() As String()
        Dim Day = BusinessDay()
        Dim Summary = Query("select COALESCE(SUM(dbTransaction), 0), COUNT(*) from tbl_TransPOS where dbPOSID = @p0 and dbDateTime >= @p1 and dbDateTime < @p2", SplashFrm.POSID, Day(0), Day(1)).Rows(0)
        Return New String() {Val(Summary(0).ToString).ToString, Summary(1).ToString}
    End Function

    Public Function TotalPOSDayTransactions() As String
        Return TotalPOSDayTransactionsSummary()(1)
    End Function

    ''' <summary>
    ''' The number of this POS's logged sales in the period by kind: the remarks up to the first "-".
    ''' </summary>
    Public Function ReportDailySalesSummary(FromTime As String, ToTime As String, POSID As String) As ArrayList
        Dim Counts As New Dictionary(Of String, Integer)
        For Each Row As DataRow In Query("select dbRemarks from tbl_LogsCard where dbPOSID = @p0 and dbDateTime >= @p1 and dbDateTime < @p2 union all " &
                                         "select dbRemarks from tbl_LogsGameTicket where dbPOSID = @p0 and dbDateTime >= @p1 and dbDateTime < @p2", POSID, Date.Parse(FromTime), Date.Parse(ToTime)).Rows
            Dim Kind As String = Row(0).ToString.Split("-"c)(0)
            Counts(Kind) = If(Counts.ContainsKey(Kind), Counts(Kind), 0) + 1
        Next
        Dim Report As New ArrayList
        For Each Kind In Counts
            Report.Add(New String() {Kind.Key, Kind.Value.ToString})
        Next
        Return Report
    End Function

    ''' <summary>
    ''' One row, holding the name, for each active staff member with finance rights and this password.
    ''' </summary>
    Public Function VerifyFinancePassword(Password As String) As ArrayList
        Dim Staff As New ArrayList
        For Each Row As DataRow In Query("select dbName from tbl_Staff where dbFinance = 'True' and dbActive = 'True' and dbFinancePassword = @p0", Password).Rows
            Staff.Add(New String() {Row(0).ToString})
        Next
        Return Staff
    End Function

    Public Sub LogReprint(AuthorisingUser As String, POSID As String, UserID As String, TicketName As String, TicketValue As String)
        Execute("insert into tbl_LogsReprint (dbAuthorisedBy, dbPOSID, dbUserID, dbTicketName, dbTicketValue) values (@p0, @p1, @p2, @p3, @p4)",
                AuthorisingUser, POSID, UserID, TicketName, TicketValue)
    End Sub

    ''' <summary>
    ''' Amount percentage, bonus percentage and expirable ("TRUE"/"FALSE") of a voucher that is not
    ''' expired; "0", "0", "" when there is none.
    ''' </summary>
    Public Function GetVoucher(Voucher As String) As String()
        Dim Found = Query("select dbAmountPercentage, dbBonusPercentage, dbExpirable from tbl_VoucherBonus where dbVoucher = @p0 and dbExpired is null and (dbExpiry is null or dbExpiry >= @p1)", Voucher, CorrectedNow())
        If Found.Rows.Count = 0 Then Return New String() {"0", "0", ""}
        With Found.Rows(0)
            Return New String() {Val(.Item(0).ToString).ToString, Val(.Item(1).ToString).ToString, .Item(2).ToString}
        End With
    End Function

End Module
