' The rules that the screens rest on, through CoreFunctions against the SQL Server stand-in.
Public Class CoreFunctionsTests
    Inherits DatabaseTest

    ''' <summary>
    ''' Runs after the DatabaseTest base has started a fresh database, so POSID holds the dbID of
    ''' the first tbl_POS row as text. The inserts and summaries below filter on it.
    ''' </summary>
    Public Sub New()
        SplashFrm.POSID = Value("select dbID from tbl_POS")
    End Sub

    <Fact>
    Public Sub CardLookupFindsOnlyActiveGameCards()
        ' A known active game card comes back as serial, balance, bonus and expiry, all as text.
        ' These are the four fields the ticket screen shows.
        Assert.Equal({"GC-0001", "500", "50", "20271231"}, GetGameCardDetails("04A1B2C3"))
        ' An unknown UID gives an empty first field, not an exception or Nothing.
        Assert.Equal("", GetGameCardDetails("DEADBEEF")(0))
        CoreFunctions.Execute("update tbl_Card set dbActive = 'FALSE' where dbRFID = '04A1B2C3'")
        ' Once inactive, the card is not found, the same as an unknown one.
        Assert.Equal("", GetGameCardDetails("04A1B2C3")(0))
        ' A1B2C3D4 is the cashier's staff card, and the game-card lookup does not find it.
        Assert.Equal("", GetGameCardDetails("A1B2C3D4")(0))
    End Sub

    <Fact>
    Public Sub StaffLoginAndManagerCards()
        ' A staff card's login returns the name first, and it also stores the name and access
        ' rights on SplashFrm.
        Assert.Equal("Ali Cashier", POSLogin("A1B2C3D4")(0))
        Assert.Equal({"Ali Cashier", "Cashier"}, {SplashFrm.UserID, SplashFrm.AccessRights})
        ' A game card cannot log in. The failed login leaves the previous UserID in place rather
        ' than clearing it.
        Assert.Equal("", POSLogin("04A1B2C3")(0))
        Assert.Equal("Ali Cashier", SplashFrm.UserID)
        ' Only the manager's card passes the manager check.
        Assert.Equal("", GetManagerCardDetails("A1B2C3D4")(0))
        Assert.Equal("Sara Manager", GetManagerCardDetails("B5C6D7E8")(0))
        ' With every staff row inactive, cards that passed above now fail both the login and the
        ' manager lookup.
        CoreFunctions.Execute("update tbl_Staff set dbActive = 'False'")
        Assert.Equal("", POSLogin("A1B2C3D4")(0))
        Assert.Equal("", GetManagerCardDetails("B5C6D7E8")(0))
    End Sub

    <Fact>
    Public Sub ExpectedBalanceIsTheOpeningPlusTheCashTakenSince()
        ' This 999 for this POS comes before any till is open, so the summary is still zero.
        CoreFunctions.Execute("insert into tbl_TransPOS (dbPOSID, dbUserID, dbTillOpen, dbTransaction) values (@p0, 'Ali Cashier', '0', 999)", SplashFrm.POSID)
        ' Keeps this row's time apart from the till opening below, so the 999 stays out of that
        ' till's expected balance.
        Threading.Thread.Sleep(20)
        Assert.Equal({0.0, 0.0}, POSTransactionSummary())
        ' CloseTill records this card, which the check below reads back as dbClosedBy.
        SplashFrm.RFIDID = "A1B2C3D4"
        OpenTill("100")
        ' The batch a cash sale of one 50 Carousel ticket sends: a game ticket log, a till
        ' transaction and a ticket transaction, then the new id.
        Dim CashSale = "Insert into tbl_LogsGameTicket (dbName, dbRemarks, dbValue, dbPOSID) values ('Carousel', 'Tickets Sold-Carousel', '50', '" & SplashFrm.POSID & "');" &
                       " insert into tbl_TransPOS (dbPOSID, dbUserID, dbTillOpen, dbTransaction) values ('" & SplashFrm.POSID & "','Ali Cashier','100','50');" &
                       "insert into tbl_LogsGameTicketTrans (dbDateTime, dbTicketName, dbRFID, dbRemarks, dbTransaction, dbAmount) values(getdate(), 'Carousel', '','Normal Play','1','50');select CAST(scope_identity() AS int);"
        ' scope_identity gives the last insert's id, which is 1 for the first ticket transaction
        ' in a fresh database.
        Assert.Equal("1", ConfirmedQueryExecution_WithReturnValue(CashSale))
        ' A 70 taken at another POS must not count towards this till.
        CoreFunctions.Execute("insert into tbl_TransPOS (dbPOSID, dbUserID, dbTillOpen, dbTransaction) values ('another POS', 'Ali Cashier', '0', 70)")
        ' Opening 100, expected 100 + 50 = 150. The 999 from before the opening and the 70 from
        ' the other POS are left out.
        Assert.Equal({100.0, 150.0}, POSTransactionSummary())
        ' Expected 150 and counted 145 are both stored, so the difference of 5 can be read from
        ' tbl_Till.
        CloseTill("150", "145")
        Assert.Equal("A1B2C3D4|150|145", Value("select dbClosedBy, dbExpectedBalance, dbClosingBalance from tbl_Till where dbCloseTime is not null"))
        ' With the till closed, no till is open and the summary is back to zero.
        Assert.Equal({0.0, 0.0}, POSTransactionSummary())
    End Sub

    <Fact>
    Public Sub BusinessDayRunsFromStartTimeToEndTime()
        ' Before StartTime (23:59) the business day is yesterday's, to EndTime today.
        SplashFrm.StartTime = "23:59"
        SplashFrm.EndTime = "23:58"
        SplashFrm.DaysToAdd = 1
        Dim Today = CorrectedNow().Date
        ' Five sales of 10 each: yesterday 23:30, now, today 23:57 (23.95 hours), yesterday noon
        ' and tomorrow 00:30.
        For Each Sale In {Today.AddHours(-0.5), CorrectedNow(), Today.AddHours(23.95), Today.AddDays(-1).AddHours(12), Today.AddDays(1).AddHours(0.5)}
            CoreFunctions.Execute("insert into tbl_TransPOS (dbDateTime, dbPOSID, dbUserID, dbTillOpen, dbTransaction) values (@p0, @p1, 'Ali Cashier', '0', 10)", Sale, SplashFrm.POSID)
        Next
        ' The day runs from yesterday 23:59 to today 23:58, so only now and today 23:57 fall
        ' inside: 2 sales, 20 in total.
        Assert.Equal({"20", "2"}, TotalPOSDayTransactionsSummary())
        Assert.Equal("2", TotalPOSDayTransactions())
        ' From midnight with no days added, the day runs from today 00:00 to 23:58, which holds
        ' the same two sales.
        SplashFrm.StartTime = "00:00"
        SplashFrm.DaysToAdd = 0
        Assert.Equal({"20", "2"}, TotalPOSDayTransactionsSummary())
    End Sub

    <Fact>
    Public Sub SalesSummaryCountsEachKindOfThisPOS()
        ' Three card-log rows: a card issue, a plain ticket sale and a voucher-discounted sale.
        For Each Remarks In {"New Card Issue-GC-0003", "Tickets Sold-Carousel", "Tickets Sold-Carousel-Voucher Discount"}
            CoreFunctions.Execute("insert into tbl_LogsCard (dbRFID, dbRemarks, dbValue, dbPOSID) values ('04A1B2C3', @p0, 50, @p1)", Remarks, SplashFrm.POSID)
        Next
        CoreFunctions.Execute("insert into tbl_LogsGameTicket (dbName, dbRemarks, dbValue, dbPOSID) values ('Carousel', 'Tickets Sold-Carousel', 50, @p0)", SplashFrm.POSID)
        CoreFunctions.Execute("insert into tbl_LogsGameTicket (dbName, dbRemarks, dbValue, dbPOSID) values ('Carousel', 'Tickets Sold-Carousel', 50, 'another POS')")
        Dim Report = ReportDailySalesSummary(CorrectedNow().AddHours(-1).ToString("yyyy-MM-dd HH:mm"), CorrectedNow().AddHours(1).ToString("yyyy-MM-dd HH:mm"), SplashFrm.POSID)
        ' A kind is the remark up to its first hyphen, counted over card and game-ticket logs
        ' together. Two card-log ticket rows plus one game-ticket row make Tickets Sold 3.
        Assert.Equal({"New Card Issue|1", "Tickets Sold|3"}, Report.Cast(Of String()).Select(Function(r) String.Join("|", r)).OrderBy(Function(r) r))
        ' A window after all the rows gives no rows.
        Assert.Empty(ReportDailySalesSummary(CorrectedNow().AddHours(1).ToString("yyyy-MM-dd HH:mm"), CorrectedNow().AddHours(2).ToString("yyyy-MM-dd HH:mm"), SplashFrm.POSID))
    End Sub

    <Fact>
    Public Sub ItemsByCategoryAndDiscountedPrices()
        ' ALL gives all 15 active items, and Category A holds 10 of them.
        Assert.Equal(15, GetRideTicketsbyType("ALL").Count)
        Assert.Equal(10, GetRideTicketsbyType("Category A").Count)
        ' A discount of 20 takes 20 per cent off: Basketball Hoops goes from 25 to 20, and Air
        ' Hockey comes out at 16.
        Dim Items = GetDiscountedRideTicketsbyType("Category B", 20)
        Assert.Equal({"Air Hockey", "16"}, {Items(0)(0), Items(0)(1)})
        Assert.Equal({"Basketball Hoops", "20"}, {Items(1)(0), Items(1)(1)})
        Assert.False(String.IsNullOrEmpty(Items(0)(2)))
        CoreFunctions.Execute("update tbl_GameTickets set dbActive = 'False' where dbName = 'Air Hockey'")
        ' Once Air Hockey is inactive it drops out, so Basketball Hoops leads Category B at its
        ' full 25.
        Assert.Equal("25", GetRideTicketsbyType("Category B")(0)(1))
    End Sub

    <Fact>
    Public Sub VoucherValidExpiredOrUnknown()
        ' A valid voucher gives its value, 0, and a TRUE or FALSE flag. ONCE10 is the one the
        ' ticket screen uses up after a sale.
        Assert.Equal({"10", "0", "TRUE"}, GetVoucher("ONCE10"))
        Assert.Equal({"20", "0", "FALSE"}, GetVoucher("ALWAYS20"))
        Assert.Equal({"0", "0", ""}, GetVoucher("NOSUCH"))
        ' A voucher with dbExpired set reads as unknown, as does one whose expiry is in the past.
        CoreFunctions.Execute("update tbl_VoucherBonus set dbExpired = getdate() where dbVoucher = 'ONCE10'")
        Assert.Equal({"0", "0", ""}, GetVoucher("ONCE10"))
        CoreFunctions.Execute("update tbl_VoucherBonus set dbExpiry = @p0 where dbVoucher = 'ALWAYS20'", CorrectedNow().AddDays(-1))
        Assert.Equal({"0", "0", ""}, GetVoucher("ALWAYS20"))
    End Sub

    <Fact>
    Public Sub FinancePasswordOfFinanceStaffOnly()
        ' Matches come back as String arrays with the name first.
        Assert.Equal({"Sara Manager"}, VerifyFinancePassword("4321").Cast(Of String()).Select(Function(r) r(0)))
        Assert.Empty(VerifyFinancePassword("0000"))
        ' Nothing gives an empty result, not an exception.
        Assert.Empty(VerifyFinancePassword(Nothing))
        ' The cashier now has the same password, yet only one row comes back, so only finance
        ' staff match.
        CoreFunctions.Execute("update tbl_Staff set dbFinancePassword = '4321' where dbName = 'Ali Cashier'")
        Assert.Single(VerifyFinancePassword("4321"))
    End Sub

    <Fact>
    Public Sub FailingBatchKeepsNothingAndReturnsEmpty()
        ' The second statement fails, so the call returns an empty string and the first insert is
        ' not kept either.
        Assert.Equal("", ConfirmedQueryExecution_WithReturnValue("insert into tbl_TransPOS (dbPOSID, dbTransaction) values ('1', 10); insert into tbl_NoSuchTable values (1); select 1"))
        Assert.Null(Value("select dbID from tbl_TransPOS"))
        ' Query lets the SqlException through rather than returning an empty table.
        Assert.Throws(Of Data.SqlClient.SqlException)(Sub() CoreFunctions.Query("select * from tbl_NoSuchTable"))
    End Sub

End Class
