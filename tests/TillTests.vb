' Starting the program and the till: open, lock and unlock, close, and the closing statement.
Public Class TillTests
    Inherits DatabaseTest

    ''' <summary>
    ''' Start is expected to return the till-open form with the splash hidden, after the POS row
    ''' matching this machine's MAC has been found and its settings copied into shared fields on
    ''' SplashFrm.
    ''' </summary>
    <Fact>
    Public Sub StartLoadsThisPOSAndShowsTillOpen()
        Assert.NotNull(Start())
        Assert.False(Open(Of SplashFrm)().Visible)
        Assert.Equal(Database.MAC(), SplashFrm.POSMAC)
        ' The ID comes from an unfiltered query on tbl_POS, so this holds only while the seeded
        ' database has a single POS row.
        Assert.Equal(Value("select dbID from tbl_POS"), SplashFrm.POSID)
        Assert.Equal("Ticket Counter 1", SplashFrm.POSName)
        Assert.True(SplashFrm.ManualLogin)
        Assert.False(SplashFrm.TicketClubbed)
        Assert.Equal("True", SplashFrm.TicketsCashEnabled)
        Assert.Equal(1, SplashFrm.PrintCopies)
        ' The expected settings pair an end time earlier than the start time with one day to add.
        Assert.Equal({"06:00", "05:59"}, {SplashFrm.StartTime, SplashFrm.EndTime})
        Assert.Equal(1, SplashFrm.DaysToAdd)
        ' The three settings are converted to strings so that one assertion can check values of
        ' different types.
        Assert.Equal({"12", "100", "True"}, {SplashFrm.CardExpiryMonths.ToString, SplashFrm.BlanketCoverValue.ToString, SplashFrm.QRorBar})
    End Sub

    <Fact>
    Public Sub UnregisteredPOSStopsWithItsMAC()
        ' This changes the registered MAC so that no row matches the machine's own MAC.
        CoreFunctions.Execute("update tbl_POS set dbPOSMACID = 'ELSEWHERE'")
        Start()
        Dim Splash = Open(Of SplashFrm)()
        ' The till never opens; the splash stays up and names the MAC, and its start button is
        ' hidden.
        Assert.Null(Open(Of TillOpenFrm)())
        Assert.True(Splash.Visible)
        Assert.Contains("not registered", Splash.lblMessage.Text)
        Assert.Contains(Database.MAC(), Splash.lblMessage.Text)
        Assert.False(Splash.btnStart.Visible)
    End Sub

    <Fact>
    Public Sub StaffCardOnTheReaderOpensTheTill()
        Dim TillOpen = Start()
        TillOpen.txtOpeningBalance.Text = "250"
        ' An unknown card only raises a message and writes no till row; the known card then opens
        ' the main form.
        Tap("DEADBEEF")
        Assert.Contains("Invalid Card Please Try Again", Messages)
        Assert.Null(Value("select dbID from tbl_Till"))
        Tap("A1B2C3D4")
        ' WaitFor polls the condition; the null-conditional makes a MainFrm that has not been
        ' created yet count as not ready instead of throwing.
        Assert.True(WaitFor(Function() Open(Of MainFrm)()?.Visible))
        Assert.Null(Open(Of TillOpenFrm)())
        ' Value joins the columns with "|", so the trailing empty field is the null close time of
        ' a till that is still open.
        Assert.Equal("250|A1B2C3D4|", Value("select dbOpeningBalance, dbOpenedBy, dbCloseTime from tbl_Till"))
        Assert.Equal("Ali Cashier", SplashFrm.UserID)
    End Sub

    <Fact>
    Public Sub TillNotOpenedLetsTheUserStartAgain()
        ' Closing the till-open form without opening a till returns to the splash; the pump lets
        ' the form's close events run first.
        Start().Close()
        Pump(300)
        Dim Splash = Open(Of SplashFrm)()
        Assert.True(Splash.Visible)
        Splash.btnStart.PerformClick()
        Assert.True(WaitFor(Function() Open(Of TillOpenFrm)() IsNot Nothing))
        Assert.False(Splash.Visible)
    End Sub

    <Fact>
    Public Sub ManualLoginOpensTheTillWithF1()
        Dim TillOpen = Start()
        ' The box is cleared, then typed into.
        TillOpen.txtOpeningBalance.Text = ""
        ' Setting SelectedText replaces the cleared selection, so the box is changed the way
        ' typing would change it.
        TillOpen.txtOpeningBalance.SelectedText = "75"
        ' A slow database: another connection holds the write lock for a second while the till opens.
        Using Other As New Data.SqlClient.SqlConnection(GetType(CoreFunctions).GetMethod("ConnectionString", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Nothing))
            Other.Open()
            Dim Lock = Other.BeginTransaction()
            Call New Data.SqlClient.SqlCommand("insert into tbl_Customers (dbName) values ('another POS')", Other, Lock).ExecuteNonQuery()
            ' The rollback runs on a thread-pool thread a second later, so F1 is pressed while the
            ' uncommitted insert still holds its lock.
            Threading.Tasks.Task.Delay(1000).ContinueWith(Sub(t) Lock.Rollback())
            Key(TillOpen, Keys.F1)
        End Using
        Pump(1000)
        Assert.DoesNotContain("Invalid Card Please Try Again", Messages)
        Assert.True(Open(Of MainFrm)().Visible)
        ' With manual login the opener is stored as the MAC rather than a card ID, and the user is
        ' recorded as having no card.
        Assert.Equal("75|" & Database.MAC(), Value("select dbOpeningBalance, dbOpenedBy from tbl_Till"))
        Assert.Equal("NO USER CARD", SplashFrm.UserID)
        Assert.Equal("", SplashFrm.RFIDID)
    End Sub

    <Fact>
    Public Sub LockedTillUnlocksWithAStaffCard()
        Key(Start(), Keys.F1)
        Dim Main = Open(Of MainFrm)()
        ' Locking hides the main form; only a recognised staff card brings it back.
        Main.btnLockTill.PerformClick()
        Pump(300)
        Assert.False(Main.Visible)
        Assert.NotNull(Open(Of TillUnlockFrm)())
        Tap("DEADBEEF")
        Assert.Contains("Invalid Card Please Try Again", Messages)
        Assert.False(Main.Visible)
        Tap("B5C6D7E8")
        Assert.True(WaitFor(Function() Main.Visible))
        Assert.Null(Open(Of TillUnlockFrm)())
    End Sub

    <Fact>
    Public Sub TillClosesWithTheCountedBalance()
        Dim TillOpen = Start()
        TillOpen.txtOpeningBalance.Text = "100"
        Key(TillOpen, Keys.F1)
        ' This records a sale of 40 against this POS, so the expected balance is the opening 100
        ' plus 40, which is 140.
        CoreFunctions.Execute("insert into tbl_TransPOS (dbPOSID, dbUserID, dbTillOpen, dbTransaction) values (@p0, 'Ali Cashier', '100', 40)", SplashFrm.POSID)
        Open(Of MainFrm)().btnCloseTill.PerformClick()
        Pump(300)
        Dim TillClose = Open(Of TillCloseFrm)()
        Assert.Equal("140", TillClose.txtExpectedBalance.Text)
        TillClose.txtClosingBalance.Text = ""
        Key(TillClose, Keys.F1)
        Assert.Contains("Please Enter Closing Balance", Messages)
        Assert.Null(Value("select dbID from tbl_Till where dbCloseTime is not null"))
        ' The messages are cleared so that the next check proves the card swipe itself rejected
        ' the empty balance.
        Messages.Clear()
        Tap("A1B2C3D4")
        Assert.Contains("Please Enter Closing Balance", Messages)
        Assert.NotNull(Open(Of TillCloseFrm)())
        ' The same card, swiped again once the balance is in, closes the till.
        TillClose.txtClosingBalance.Text = "135"
        Tap("A1B2C3D4")
        Assert.True(WaitFor(Function() Open(Of TillOpenFrm)() IsNot Nothing))
        Assert.Null(Open(Of TillCloseFrm)())
        ' The counted 135 is stored next to the expected 140, and the closer is the card ID.
        Assert.Equal("140|135|A1B2C3D4", Value("select dbExpectedBalance, dbClosingBalance, dbClosedBy from tbl_Till where dbCloseTime is not null"))
    End Sub

    <Fact>
    Public Sub ClosingStatementPrintsTheDaysSales()
        Key(Start(), Keys.F1)
        ' The sales of 50 and 30 give the expected POS sale of Rs. 80 and 2 transactions.
        For Each Amount In {50, 30}
            CoreFunctions.Execute("insert into tbl_TransPOS (dbPOSID, dbUserID, dbTillOpen, dbTransaction) values (@p0, 'Ali Cashier', '0', @p1)", SplashFrm.POSID, Amount)
        Next
        ' The two card-issue remarks, one of them a voucher, match CARDS SOLD 2, and the three
        ' ticket rows match TICKETS SOLD 3.
        For Each Remarks In {"New Card Issue-GC-0003", "Voucher New Card Issue-GC-0004", "Tickets Sold-Carousel", "Tickets Sold-Carousel", "Tickets Sold-Go Karts"}
            CoreFunctions.Execute("insert into tbl_LogsCard (dbRFID, dbRemarks, dbValue, dbPOSID) values ('04A1B2C3', @p0, 50, @p1)", Remarks, SplashFrm.POSID)
        Next
        ' This ticket row belongs to another POS, so it must be left out of the count of 3.
        CoreFunctions.Execute("insert into tbl_LogsGameTicket (dbName, dbRemarks, dbValue, dbPOSID) values ('Carousel', 'Tickets Sold-Carousel', 50, 'another POS')")
        Open(Of MainFrm)().btnCloseTill.PerformClick()
        Pump(300)
        ' NewPrints collects the pages printed during the action, and Single requires exactly one
        ' page.
        Dim Pages = NewPrints(Sub() Open(Of TillCloseFrm)().btnPrintClosingReport.PerformClick())
        Dim Text = PdfText(Pages.Single())
        ' The \b stops "Rs. 80" from also matching a longer number such as 800.
        Assert.Matches("POS Sale:\s+Rs\. 80\b", Text)
        Assert.Matches("TRANSACTIONS:\s+2\b", Text)
        Assert.Matches("CARDS SOLD:\s+2\b", Text)
        Assert.Matches("TICKETS SOLD:\s+3\b", Text)
        Assert.Contains("Ticket Counter 1", Text)
    End Sub

End Class
