' The ticket screen, through TicketsFrm as the main screen opens it, with printing to the PDF printer.
Public Class TicketsTests
    Inherits DatabaseTest

    ''' <summary>
    ''' Built after the base class sets up a fresh database, so each test starts the program, opens
    ''' the till with F1 and gets its own ticket screen.
    ''' </summary>
    Private ReadOnly Tickets As TicketsFrm = OpenTickets()

    ''' <summary>
    ''' Waits for the screen to take the UID into its card field, and fails the test if it does not.
    ''' </summary>
    Private Sub TapGameCard(UID As String)
        Tap(UID)
        Assert.True(WaitFor(Function() Tickets.txtRFIDID.Text = UID))
    End Sub

    ''' <summary>
    ''' A tile is a Panel, so it is clicked through OnClick to select the item. The quantity button
    ''' then adds that item to the sale.
    ''' </summary>
    Private Sub Pick(Tile As Panel, Quantity As Button)
        Click(Tile)
        Quantity.PerformClick()
    End Sub

    <Fact>
    Public Sub ItemsByCategoryAndPage()
        ' The screen opens on the category holding Bumper Cars, with eight tiles to a page.
        Assert.Equal({"Bumper Cars", "Rs.100"}, {Tickets.lblItemName01.Text, Tickets.lblPrice01.Text})
        Assert.Equal({"Swing Ride", "Rs.40"}, {Tickets.lblItemName08.Text, Tickets.lblPrice08.Text})
        Tickets.btnItem1.PerformClick()
        Click(Tickets.PictureBox2)
        ' Ten items fill eight tiles on the first page and two on the second, so the third tile is
        ' hidden.
        Assert.Equal({"Train Ride", "Water Slide"}, {Tickets.lblItemName01.Text, Tickets.lblItemName02.Text})
        Assert.Equal({True, False}, {Tickets.Item02.Visible, Tickets.Item03.Visible})
        ' Next on the last page stays where it is.
        Click(Tickets.PictureBox2)
        Assert.Equal("Train Ride", Tickets.lblItemName01.Text)
        Click(Tickets.PictureBox1)
        Assert.Equal({"Bumper Cars", "Swing Ride"}, {Tickets.lblItemName01.Text, Tickets.lblItemName08.Text})
        Assert.True(Tickets.Item08.Visible)
        ' Back on the first page stays where it is.
        Click(Tickets.PictureBox1)
        Assert.Equal("Bumper Cars", Tickets.lblItemName01.Text)
        ' The B key switches to Category B, whose two items leave the third tile hidden.
        Key(Tickets, Keys.B)
        Assert.Equal({"Air Hockey", "Basketball Hoops"}, {Tickets.lblItemName01.Text, Tickets.lblItemName02.Text})
        Assert.False(Tickets.Item03.Visible)
    End Sub

    <Fact>
    Public Sub BuildingASaleWithTheQuantityButtons()
        TapGameCard("04A1B2C3")
        ' Three Bumper Cars plus one more make a row of name, price, quantity and amount: 4 × 100
        ' = 400.
        Pick(Tickets.Item01, Tickets.btnQty3)
        Tickets.btnPlus.PerformClick()
        Assert.Equal("Bumper Cars|100|4|400", Cells(Tickets.GVCurrentSales, 0))
        ' One Carousel at 50 makes the total 450, leaving 500 − 450 = 50 on the card.
        Pick(Tickets.Item02, Tickets.btnQty1)
        Assert.Equal({"Total: 450", "50"}, {Tickets.lblTotalAmount.Text, Tickets.txtNewBalance.Text})
        ' Without cash sales, the card's balance caps the sale.
        SplashFrm.TicketsCashEnabled = "False"
        ' Another 50 reaches exactly the card's 500.
        Tickets.btnQty1.PerformClick()
        Assert.Equal({"Total: 500", "0"}, {Tickets.lblTotalAmount.Text, Tickets.txtNewBalance.Text})
        ' A third Carousel would go past the balance. The screen warns and sets the whole Carousel
        ' row to 0, so the total falls to 400 and the balance rises to 100.
        Tickets.btnQty1.PerformClick()
        Assert.Contains("Balance Low", Messages)
        Assert.Equal("Carousel|50|0|0", Cells(Tickets.GVCurrentSales, 1))
        Assert.Equal({"Total: 400", "100"}, {Tickets.lblTotalAmount.Text, Tickets.txtNewBalance.Text})
        ' The cross removes the selected Bumper Cars row.
        Tickets.GVCurrentSales.Rows(0).Selected = True
        Tickets.btnCross.PerformClick()
        Assert.Equal(1, Tickets.GVCurrentSales.Rows.Count)
    End Sub

    <Fact>
    Public Sub CardLookupOfGameManagerAndUnknownCards()
        ' Card sale stays off until a game card is tapped.
        Assert.False(Tickets.btnCardSale.Enabled)
        TapGameCard("04A1B2C3")
        Assert.Equal({"GC-0001", "500", "50", "20271231"}, {Tickets.txtSerial.Text, Tickets.txtCurrentBalance.Text, Tickets.txtNewBonus.Text, Tickets.txtExpiry.Text})
        Assert.True(Tickets.btnCardSale.Enabled And Tickets.btnShowReport.Enabled)
        Assert.False(Tickets.btnReprintTicket.Visible)
        ' The manager's card shows the reprint button, clears the game card's fields and turns
        ' card sale off.
        Tap("B5C6D7E8")
        Assert.True(WaitFor(Function() Tickets.btnReprintTicket.Visible))
        Assert.Equal("", Tickets.txtSerial.Text)
        Assert.False(Tickets.btnCardSale.Enabled)
        ' A UID that matches no card brings up the inventory message.
        Tap("DEADBEEF")
        Assert.Contains("Card Inventory Missing", Messages)
    End Sub

    <Fact>
    Public Sub CardSaleIsChargedWhenTheSameCardIsTappedAgain()
        TapGameCard("04A1B2C3")
        Pick(Tickets.Item01, Tickets.btnQty3)
        ' The sale is charged only when the same card is tapped after card sale is pressed. The
        ' wait ends at three pages, one per ticket.
        Dim Pages = NewPrints(Sub()
                                  Tickets.btnCardSale.PerformClick()
                                  Tap("04A1B2C3")
                              End Sub, 3)
        Assert.Contains("3/3 Tickets Issued Successfully", Messages)
        ' 500 − 3 × 100 = 200 is left as dbActualCost.
        Assert.Equal("200|GC-0001", Value("select dbActualCost, dbSerial from tbl_Card where dbRFID = '04A1B2C3'"))
        ' Each ticket writes its own row in the card log, the ticket transactions and the device
        ' transactions.
        Assert.Equal("3", Value("select COUNT(*) from tbl_LogsCard where dbRFID = '04A1B2C3' and dbRemarks = 'Tickets Sold-Bumper Cars' and dbValue = 100 and dbPOSID = @p0", SplashFrm.POSID))
        Assert.Equal("3", Value("select COUNT(*) from tbl_LogsGameTicketTrans where dbRFID = '04A1B2C3' and dbTicketName = 'Bumper Cars'"))
        Assert.Equal("3", Value("select COUNT(*) from tbl_LogsDeviceTrans where dbRFID = '04A1B2C3' and dbType = 'TICKET'"))
        Dim Receipt = LastPrint()
        ' The reprint file has one header line, CARD for a card sale, then eight lines per ticket.
        Assert.Equal(1 + 3 * 8, Receipt.Length)
        Assert.Equal({"CARD", "Card Serial# GC-0001", "Ticket: Bumper Cars", "Ticket Value: 100", "Lorrolix.PK-1", "Card Balance Rs. 200"}, {Receipt(0), Receipt(3), Receipt(4), Receipt(5), Receipt(6), Receipt(7)})
        ' Each page's code ends in its ticket transaction id, 1 to 3. Entries 14 and 22 of the
        ' file, eight lines apart, hold the codes of tickets 2 and 3.
        Assert.Equal({"Lorrolix.PK-1", "Lorrolix.PK-2", "Lorrolix.PK-3"}, Pages.Select(Function(p) Barcode(p)))
        Assert.Equal({"Lorrolix.PK-2", "Lorrolix.PK-3"}, {Receipt(14), Receipt(22)})
    End Sub

    <Fact>
    Public Sub ClubbedCardAndCashSalesPrintOneReceiptWithABarcode()
        ' Clubbed sales print one receipt for the whole sale.
        SplashFrm.TicketClubbed = True
        SplashFrm.QRorBar = "False"
        ' Another POS logs a ticket right after tickets 1 and 6 of this one.
        Using Db As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Database.DataFile)
            Db.Open()
            Call New Mono.Data.Sqlite.SqliteCommand("create trigger AnotherPOS after insert on tbl_LogsGameTicketTrans when new.dbID in (1, 6) begin insert into tbl_LogsGameTicketTrans (dbTicketName) values ('another POS'); end", Db).ExecuteNonQuery()
        End Using
        TapGameCard("04A1B2C3")
        Pick(Tickets.Item01, Tickets.btnQty1)
        ' Bumper Cars ×1 at 100 and Carousel ×3 at 50 come to 250, leaving 500 − 250 = 250 on the
        ' card.
        Pick(Tickets.Item02, Tickets.btnQty3)
        Dim Pages = NewPrints(Sub()
                                  Tickets.btnCardSale.PerformClick()
                                  Tap("04A1B2C3")
                              End Sub)
        Assert.Contains("4/4 Tickets Issued Successfully", Messages)
        Assert.Equal("250", Value("select dbActualCost from tbl_Card where dbRFID = '04A1B2C3'"))
        ' The code lists runs of consecutive ticket ids: Bumper Cars is 1, the other POS took 2,
        ' and Carousel is 3 to 5, giving 1-1|3-5|.
        Assert.Equal({"CARD", "Lorrolix.PK-1-1|3-5|", "Bumper Cars         |100   |1  |100", "Carousel            |50    |3  |150", "TOTAL SALES: 250", "Card Balance Rs. 250"}, LastPrint().Where(Function(l, i) i = 0 Or i > 3).Take(6))
        ' There is exactly one page, and its barcode carries the same text.
        Assert.Equal("Lorrolix.PK-1-1|3-5|", Barcode(Pages.Single()))
        ' These tickets get ids 6, 8 and 9 around the other POS's 7, so the runs are 6-6 and 8-9.
        Pick(Tickets.Item02, Tickets.btnQty3)
        NewPrints(Sub() Tickets.btnCashSales.PerformClick())
        Assert.Equal({"CASH", "Lorrolix.PK-6-6|8-9|", "Carousel            |50    |3  |150"}, LastPrint().Where(Function(l, i) i = 0 Or i > 2).Take(3))
    End Sub

    <Fact>
    Public Sub AnotherCardDuringACardSaleAsksAndNoEndsTheWait()
        TapGameCard("04A1B2C3")
        Pick(Tickets.Item02, Tickets.btnQty1)
        Tickets.btnCardSale.PerformClick()
        ' Yes to the question about another card keeps waiting, and the write timer stays on.
        Press = "Yes (F1)"
        Tap("04D5E6F7")
        Assert.Contains("PopupBtnFrm", Messages)
        Assert.True(Tickets.tmrDBWrite.Enabled)
        ' No ends the wait: the screen reports a changed card, stops the timer and clears the
        ' awaited card, and the balance stays 500.
        Press = "No (F2)"
        Tap("04D5E6F7")
        Assert.True(WaitFor(Function() Messages.Contains("ERROR Card CHANGED")))
        Assert.False(Tickets.tmrDBWrite.Enabled)
        Assert.Equal("", SplashFrm.RFIDIDWRITE)
        Assert.Equal("500", Value("select dbActualCost from tbl_Card where dbRFID = '04A1B2C3'"))
        ' F2 answers No as the button does.
        Dim Question As New PopupBtnFrm
        Question.Show()
        ' A question shown on its own, with a card awaited, for trying the F2 key.
        SplashFrm.RFIDIDWRITE = "04A1B2C3"
        Key(Question, Keys.F2)
        Assert.Equal({"", "3"}, {SplashFrm.RFIDIDWRITE, SplashFrm.RFIDWRITESTATUS.ToString})
    End Sub

    <Fact>
    Public Sub CashSaleLogsTheTicketsAndTheTillTransaction()
        Assert.True(Tickets.btnCashSales.Enabled)
        Pick(Tickets.Item02, Tickets.btnQty3)
        ' Three Carousel tickets, with one page each.
        Dim Pages = NewPrints(Sub() Tickets.btnCashSales.PerformClick(), 3)
        Assert.Contains("3/3 Tickets Issued Successfully", Messages)
        Assert.Equal("3", Value("select COUNT(*) from tbl_LogsGameTicket where dbName = 'Carousel' and dbRemarks = 'Tickets Sold-Carousel' and dbValue = 50 and dbPOSID = @p0", SplashFrm.POSID))
        ' Each ticket adds one till transaction of 50 under NO USER CARD, 150 in all.
        Assert.Equal("3|150", Value("select COUNT(*), SUM(dbTransaction) from tbl_TransPOS where dbPOSID = @p0 and dbUserID = 'NO USER CARD'", SplashFrm.POSID))
        ' From the first six lines: the CASH header and the first ticket's name, value and code.
        Assert.Equal({"CASH", "Ticket: Carousel", "Ticket Value: 50", "Lorrolix.PK-1"}, LastPrint().Take(6).Where(Function(l, i) i = 0 Or i > 2))
        Assert.Equal("Lorrolix.PK-1", Barcode(Pages(0)))
        Assert.Equal("3", Tickets.lblTransactions.Text)
    End Sub

    <Fact>
    Public Sub VoucherDiscountsPricesAndIsUsedUpOnTheSale()
        ' Each voucher press asks for a code and then a remark. Both answers are used even for a
        ' bad code; otherwise the leftover would be typed into the next voucher's dialogs.
        Answers.Enqueue("NOPE")
        Answers.Enqueue("Test")
        Tickets.btnVoucher.PerformClick()
        Assert.Contains("Invalid Voucher", Messages)
        Answers.Enqueue("ONCE10")
        Answers.Enqueue("Ali's birthday")
        Tickets.btnVoucher.PerformClick()
        Assert.Contains("Voucher Valid", Messages)
        ' ONCE10 takes 10 per cent off, so 100 shows as 90.
        Assert.Equal("Rs.90", Tickets.lblPrice01.Text)
        Pick(Tickets.Item01, Tickets.btnQty1)
        NewPrints(Sub() Tickets.btnCashSales.PerformClick())
        ' The usage remark joins the typed remark with the kind, quantity and item, and ends with
        ' an empty card UID for a cash sale.
        Assert.Equal("ONCE10|Ali's birthday-Tickets Sold-1-Bumper Cars-|Voucher Used|90", Value("select dbVoucher, dbUsageRemarks, dbRemarks, dbAmount from tbl_LogsVoucherBonus where dbPOSID = @p0", SplashFrm.POSID))
        Assert.Equal("Tickets Sold-Bumper Cars-Voucher Discount|90", Value("select dbRemarks, dbValue from tbl_LogsGameTicket"))
        ' After the sale, ONCE10 reads as unknown and prices go back to full.
        Assert.Equal({"0", "0", ""}, GetVoucher("ONCE10"))
        Assert.Equal("Rs.100", Tickets.lblPrice01.Text)
    End Sub

    <Fact>
    Public Sub VoucherOnACardSaleIsUsedWhenTheCardIsTapped()
        Answers.Enqueue("ALWAYS20")
        Answers.Enqueue("Ali's birthday")
        Tickets.btnVoucher.PerformClick()
        TapGameCard("04A1B2C3")
        Pick(Tickets.Item01, Tickets.btnQty1)
        NewPrints(Sub()
                      Tickets.btnCardSale.PerformClick()
                      ' The card comes a moment later.
                      Pump(1000)
                      Tap("04A1B2C3")
                  End Sub)
        Assert.Contains("1/1 Tickets Issued Successfully", Messages)
        ' 20 per cent off 100 charges 80, leaving 500 − 80 = 420, and the discount shows in the
        ' card log's remark.
        Assert.Equal("420|Tickets Sold-Bumper Cars-Voucher Discount", Value("select c.dbActualCost, l.dbRemarks from tbl_Card c, tbl_LogsCard l where c.dbRFID = '04A1B2C3'"))
        ' On a card sale the usage remark ends with the card's UID.
        Assert.Equal("ALWAYS20|Ali's birthday-Tickets Sold-1-Bumper Cars-04A1B2C3|80", Value("select dbVoucher, dbUsageRemarks, dbAmount from tbl_LogsVoucherBonus"))
    End Sub

    <Fact>
    Public Sub ReprintNeedsTheFinancePasswordAndStopsAfterThree()
        Pick(Tickets.Item02, Tickets.btnQty1)
        NewPrints(Sub() Tickets.btnCashSales.PerformClick())
        ' F9 shows the reprint button, which asks for a finance password.
        Key(Tickets, Keys.F9)
        Answers.Enqueue("0000")
        Tickets.btnReprintTicket.PerformClick()
        Assert.Contains("Invalid Password", Messages)
        ' The finance password allows reprints of the last receipt, each on a page marked
        ' duplicate with the same code.
        For Reprint = 1 To 3
            Key(Tickets, Keys.F9)
            Answers.Enqueue("4321")
            Dim Page = NewPrints(Sub() Tickets.btnReprintTicket.PerformClick()).Single()
            Assert.Contains("(DUPLICATE TICKET)", PdfText(Page))
            Assert.Equal("Lorrolix.PK-1", Barcode(Page))
        Next
        ' Each reprint is logged with who authorised it, the ticket and the user id.
        Assert.Equal("3", Value("select COUNT(*) from tbl_LogsReprint where dbAuthorisedBy = 'Sara Manager' and dbTicketName = 'Carousel' and dbTicketValue = '50' and dbUserID = 'NO USER CARD'"))
        Key(Tickets, Keys.F9)
        Answers.Enqueue("4321")
        Tickets.btnReprintTicket.PerformClick()
        ' The fourth reprint is refused and not logged.
        Assert.Contains("You have attempted Re-Print(s) 03 Times", Messages)
        Assert.Equal("3", Value("select COUNT(*) from tbl_LogsReprint"))
        ' With the receipt gone, a reprint says that it failed, and the button stays.
        Key(Tickets, Keys.F9)
        Answers.Enqueue("4321")
        Tickets.btnReprintTicket.PerformClick()
        Assert.Contains(Messages, Function(m) m.StartsWith("Reprint Failed"))
        Assert.True(Tickets.btnReprintTicket.Visible)
    End Sub

    <Fact>
    Public Sub CardReportListsTheCardsLog()
        ' Two log rows of the game card with balance 450, and one row of another card.
        For Each Remarks In {"Tickets Sold-Carousel", "Tickets Sold-Go Karts"}
            CoreFunctions.Execute("insert into tbl_LogsCard (dbRFID, dbRemarks, dbValue, dbActualCost, dbPOSID) values ('04A1B2C3', @p0, 50, 450, '1')", Remarks)
        Next
        CoreFunctions.Execute("insert into tbl_LogsCard (dbRFID, dbRemarks, dbValue, dbPOSID) values ('04D5E6F7', 'Tickets Sold-Carousel', 50, '1')")
        TapGameCard("04A1B2C3")
        Tickets.btnShowReport.PerformClick()
        Dim Report = Open(Of ReportsPopup)()
        ' Only the tapped card's two rows appear.
        Assert.True(WaitFor(Function() Report.GVReport.Rows.Count = 2))
        Assert.Equal({"Date", "Remarks", "Value", "Balance"}, Report.GVReport.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText))
        ' After the date cell, the first row shows the later insert's remarks, value and balance.
        Assert.Equal("Tickets Sold-Go Karts|50|450", Cells(Report.GVReport, 0).Split({"|"c}, 2)(1))
        ' Asked again for another card while it is open, it shows that card's log.
        TapGameCard("04D5E6F7")
        Tickets.btnShowReport.PerformClick()
        Report = Open(Of ReportsPopup)()
        Assert.True(WaitFor(Function() Report.GVReport.Rows.Count = 1))
    End Sub

    <Fact>
    Public Sub CustomerRegistrationStoresTheCustomerThenSells()
        ' With registration on by default, a cash sale first shows the customer form inside
        ' Panel1.
        SplashFrm.DefaultCustomerRegistration = "True"
        Pick(Tickets.Item02, Tickets.btnQty1)
        Tickets.btnCashSales.PerformClick()
        Dim Customer = Tickets.Panel1.Controls.OfType(Of CustomersADDFrm)().Single()
        Assert.True(Tickets.Panel1.Visible)
        ' Nothing is sold until the customer is saved.
        Assert.Null(Value("select dbID from tbl_LogsGameTicket"))
        Customer.txtName.Text = "Hina"
        Customer.txtPhone.Text = "0300-1234567"
        NewPrints(Sub() Customer.btnSave.PerformClick())
        ' Saving stores the customer with this POS, then finishes the sale and hides the panel.
        Assert.Equal("Hina|0300-1234567|" & SplashFrm.POSID, Value("select dbName, dbPhone, dbPOSID from tbl_Customers"))
        Assert.Contains("1/1 Tickets Issued Successfully", Messages)
        Assert.False(Tickets.Panel1.Visible)
        Assert.Equal("Carousel", Value("select dbName from tbl_LogsGameTicket"))
    End Sub

End Class
