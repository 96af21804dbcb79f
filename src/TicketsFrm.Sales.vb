Imports System.IO
Partial Public Class TicketsFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One string array per sale row, holding {name, value, ticket count, row total}. It is filled
    ''' only when SplashFrm.TicketClubbed is True, so that the clubbed page handlers can list every
    ''' row on one receipt. It is emptied at the start of every tick, including ticks that only keep
    ''' waiting for the card.
    ''' </summary>
    Dim ClubbedTicketParameters As New ArrayList
    ''' <summary>
    ''' Pipe-joined QR ticket numbers of a clubbed sale, for example "1-250|2-251|". It is built
    ''' ticket by ticket and reset on every tick.
    ''' </summary>
    Dim ClubbedTicketParametersQR As String
    ''' <summary>
    ''' Holds the ticket's position within its row, and after the insert also the scaled record id.
    ''' The page handlers read it, so it must be set before Print is called.
    ''' </summary>
    Public TicketNo As String
    ''' <summary>
    ''' Ticket position plus the raw id returned by the insert, for example "3-250". The printed
    ''' code and QR use only the part after the first dash.
    ''' </summary>
    Public QRTicketNo As String
    ''' <summary>
    ''' Values of the row being sold, written by the sale loops and read by the page handlers. Once
    ''' the loops end, they still hold the last row.
    ''' </summary>
    Public RideName, RideValue, RideTickets, RideTotal As String
    ''' <summary>
    ''' When True, the tick issues tickets at once instead of waiting on RFIDWRITESTATUS. Only the
    ''' cash branch sets it back to False.
    ''' </summary>
    Dim CashSale As Boolean
    Dim Voucher As String
    Dim VoucherExpirable As String
    Dim VoucherRemarks As String
    ''' <summary>
    ''' Item type passed back to GetItemsList when a used voucher is cleared at the end of a tick.
    ''' </summary>
    Dim LastItemType As Object

    ''' <summary>
    ''' Runs on every tick until one branch stops the timer: status 1 issues tickets after a card
    ''' write, status 2 reports a changed card, and a cash sale issues tickets with no card at all.
    ''' Any other status on a card sale leaves the timer running.
    ''' </summary>
    Private Sub tmrDBWrite_Tick(sender As Object, e As EventArgs) Handles tmrDBWrite.Tick
        Dim dbexpiry As Date
        ' Cleared on every tick, so a clubbed receipt only ever lists rows from the sale issued in
        ' this tick.
        ClubbedTicketParameters.Clear()
        ClubbedTicketParametersQR = ""
        'Normal Card RFID Write/Update
        If SplashFrm.RFIDWRITESTATUS = 1 And CashSale = False Then
            ' The timer is stopped and the status reset first. The MessageBox below pumps
            ' messages, so a tick that arrived later could otherwise issue the same sale twice.
            tmrDBWrite.Stop()
            PopupFrm.Close()
            SplashFrm.RFIDWRITESTATUS = 0
            ' The card expiry is the corrected current time plus CardExpiryMonths. It goes to the
            ' query as a yyyyMMdd string.
            dbexpiry = CoreFunctions.CorrectedNow.AddMonths(SplashFrm.CardExpiryMonths)
            SplashFrm.RFIDID = ""
            SplashFrm.RFIDBLOCKDATA = ""
            Dim TicketsSold As Integer = 0
            Dim TotalTickets As Integer = 0
            ' Overwrites LastPrint.txt with the sale type. The page handler then appends each
            ' printed line, so the file only ever holds the last sale.
            File.WriteAllText(Application.StartupPath + "\LastPrint.txt", "CARD" & Environment.NewLine)
            For Each row As DataGridViewRow In GVCurrentSales.Rows
                RideName = row.Cells(0).Value.ToString
                RideValue = row.Cells(1).Value.ToString
                RideTickets = row.Cells(2).Value.ToString
                ' RideTickets is a string that is converted implicitly, so a cell of "3" adds 3. A
                ' non-numeric cell throws here, before any ticket of that row is written.
                TotalTickets = TotalTickets + (RideTickets)
                RideTotal = row.Cells(3).Value.ToString
                Dim Remarks As String = "Tickets Sold-" & RideName
                If VoucherValid = 1 Then
                    Remarks = "Tickets Sold-" & RideName & "-Voucher Discount"
                End If
                DisableAllButtons()
                ' NFC reading stays paused for the whole loop and is resumed only after all
                ' printing is done.
                SplashFrm.NFCPause = True

                ' Each ticket gets its own database batch and its own printout. A row count of 0
                ' runs no iterations and sells nothing.
                For t = 1 To CInt(RideTickets)
                    TicketNo = t.ToString

                    ' The batch deducts @p0 from dbActualCost, sets bonus, expiry and system id,
                    ' copies the card row into tbl_LogsCard with remarks, value and POS, clears
                    ' tbl_Cardtranstemp for the card, and logs a device transaction.
                    Dim NormalWriteUpdateQuery As String =
                        "update tbl_Card set dbActualCost = (dbActualCost - @p0), dbBonusCost = @p1, dbExpiry = @p2, dbAvatar = dbAvatar, dbCardCategory = 'Game', dbTimeStart = '00:00', dbTimeEnd = '00:00', dbActive = 'TRUE', dbPoints = dbPoints, dbSystemID = @p3, dbIssued = 'TRUE', dbLastUpdated = getdate() where dbRFID = @p4; Insert into tbl_LogsCard (dbRFID, dbName, dbSerial, dbCardCategory, dbCardLocation, dbGameCategory, dbActualCost, dbBonusCost, dbExpiry, dbAvatar, dbTimeStart, dbTimeEnd, dbActive, dbPoints, dbSystemID, dbIssued, dbRemarks, dbValue, dbPOSID) " _
                        & " ((select dbRFID, dbName, dbSerial, dbCardCategory, dbCardLocation, dbGameCategory, dbActualCost, dbBonusCost, dbExpiry, dbAvatar, dbTimeStart, dbTimeEnd, dbActive, dbPoints, dbSystemID, dbIssued, @p5, @p0, @p6 from tbl_Card with(nolock) where dbRFID = @p4));" _
                        & "delete from tbl_Cardtranstemp where dbRFID = @p4;" _
                        & "insert into tbl_LogsDeviceTrans (dbDateTime, dbDeviceID, dbRFID, dbRemarks, dbTransaction, dbAmount, dbType) values(getdate(), @p7, @p4,'Normal Play','1',@p0, 'TICKET');"
                    ' Voucher SQL is appended to every ticket's batch. An expirable voucher is
                    ' also stamped dbExpired, and the voucher log row copies its columns from
                    ' tbl_VoucherBonus through subselects keyed on @p8.
                    If VoucherValid = 1 Then
                        If VoucherExpirable = "TRUE" Then
                            NormalWriteUpdateQuery = NormalWriteUpdateQuery + "update tbl_VoucherBonus set dbExpired = getdate() where dbVoucher = @p8;" & "insert into tbl_LogsVoucherBonus (dbPOSID, dbVoucher, dbAmountPercentage, dbBonusPercentage, dbDate, dbExpirable, dbExpired, dbExpiry, dbUsageRemarks, dbRemarks, dbAmount, dbBonus) values (@p6, (select dbVoucher from tbl_VoucherBonus with(nolock) where dbVoucher = @p8), (select dbAmountPercentage from tbl_VoucherBonus with(nolock) where dbVoucher = @p8), (select dbBonusPercentage from tbl_VoucherBonus with(nolock) where dbVoucher = @p8), (select dbDate from tbl_VoucherBonus with(nolock) where dbVoucher = @p8), (select dbExpirable from tbl_VoucherBonus with(nolock) where dbVoucher = @p8), (select  dbExpired from tbl_VoucherBonus with(nolock) where dbVoucher = @p8), (select  dbExpiry from tbl_VoucherBonus with(nolock) where dbVoucher = @p8),@p9, 'Voucher Used', @p0, '" & "0" & "');"
                        Else
                            NormalWriteUpdateQuery = NormalWriteUpdateQuery + "insert into tbl_LogsVoucherBonus (dbPOSID, dbVoucher, dbAmountPercentage, dbBonusPercentage, dbDate, dbExpirable, dbExpired, dbExpiry, dbUsageRemarks, dbRemarks, dbAmount, dbBonus) values (@p6, (select dbVoucher from tbl_VoucherBonus with(nolock) where dbVoucher = @p8), (select dbAmountPercentage from tbl_VoucherBonus with(nolock) where dbVoucher = @p8), (select dbBonusPercentage from tbl_VoucherBonus with(nolock) where dbVoucher = @p8), (select dbDate from tbl_VoucherBonus with(nolock) where dbVoucher = @p8), (select dbExpirable from tbl_VoucherBonus with(nolock) where dbVoucher = @p8), (select  dbExpired from tbl_VoucherBonus with(nolock) where dbVoucher = @p8), (select  dbExpiry from tbl_VoucherBonus with(nolock) where dbVoucher = @p8),@p9, 'Voucher Used', @p0, '" & "0" & "');"
                        End If
                    End If
                    ' This insert ends with the scope_identity select, so the call returns the new
                    ' tbl_LogsGameTicketTrans id. It must remain the last statement in the batch.
                    NormalWriteUpdateQuery = NormalWriteUpdateQuery + "insert into tbl_LogsGameTicketTrans (dbDateTime, dbTicketName, dbRFID, dbRemarks, dbTransaction, dbAmount) values(getdate(), @p7, @p4,'Normal Play','1',@p0);select CAST(scope_identity() AS int);"
                    Dim LastTicketID As String
                    ' The arguments follow the placeholder order: @p0 RideValue, @p1 bonus, @p2
                    ' expiry, @p3 SystemID, @p4 RFID, @p5 Remarks, @p6 POSID, @p7 RideName, @p8
                    ' Voucher, @p9 usage remarks.
                    LastTicketID = CoreFunctions.ConfirmedQueryExecution_WithReturnValue(NormalWriteUpdateQuery, RideValue, txtNewBonus.Text, dbexpiry.ToString("yyyyMMdd"), SplashFrm.SystemID, txtRFIDID.Text, Remarks, SplashFrm.POSID, RideName, Voucher, VoucherRemarks & "-" & "Tickets Sold" & "-" & "1" & "-" & RideName & "-" & txtRFIDID.Text)
                    ' Only a non-empty return counts as sold and gets printed. Skipped tickets
                    ' show up as a gap in the "sold/total" message.
                    If LastTicketID <> "" Then
                        TicketsSold = TicketsSold + 1
                        QRTicketNo = TicketNo & "-" & LastTicketID
                        ' The printed suffix scales the id by BlanketCoverValue percent and floors
                        ' it. For example, t=3, id "250" and BlanketCoverValue 40 give 250 × 0.40
                        ' = 100, so "3-100". Id 251 gives 100.4, which also yields "3-100".
                        TicketNo = TicketNo & "-" & Int(LastTicketID * Decimal.Divide(SplashFrm.BlanketCoverValue, 100)).ToString
                        ' Clubbed sales collect ticket numbers here and print once after all rows,
                        ' so the per-ticket document below is built but not printed.
                        If SplashFrm.TicketClubbed = True Then
                            ClubbedTicketParametersQR = ClubbedTicketParametersQR & QRTicketNo & "|"
                        End If
                        Dim PrintDocument_Normal As New System.Drawing.Printing.PrintDocument()
                        ' PaperSize units are hundredths of an inch, so this page is 3 by 4.05
                        ' inches.
                        Dim PaperSize_Normal As New System.Drawing.Printing.PaperSize("Custom Paper Size", 300, 405)
                        PrintDocument_Normal.DefaultPageSettings.PaperSize = PaperSize_Normal
                        AddHandler PrintDocument_Normal.PrintPage, AddressOf PrintDocument_CardSale_PrintPage
                        If SplashFrm.TicketClubbed = False Then
                            ' PrintDocument.Print runs the PrintPage handler synchronously, so
                            ' each copy shows the field values set above. A PrintCopies value of 0
                            ' prints nothing.
                            For PrintCopyCTR = 1 To SplashFrm.PrintCopies
                                PrintDocument_Normal.Print()
                            Next
                        End If
                    End If
                Next
                ' The row is added once its ticket loop ends, even if none of its tickets were
                ' sold.
                If SplashFrm.TicketClubbed = True Then
                    Dim parameters() As String
                    parameters = {RideName, RideValue, RideTickets, RideTotal}
                    ClubbedTicketParameters.Add(parameters)
                End If
            Next
            ' One receipt for the whole sale. Its height grows by 15 per row, so 3 rows give 465 +
            ' 45 = 510.
            If SplashFrm.TicketClubbed = True And ClubbedTicketParameters.Count > 0 Then
                Dim PrintDocument_NormalC As New System.Drawing.Printing.PrintDocument()
                Dim PaperSize_NormalC As New System.Drawing.Printing.PaperSize("Custom Paper Size", 300, 465 + (ClubbedTicketParameters.Count * 15))
                PrintDocument_NormalC.DefaultPageSettings.PaperSize = PaperSize_NormalC
                AddHandler PrintDocument_NormalC.PrintPage, AddressOf PrintDocument_CardSale_PrintPage_CLUBBED
                For PrintCopyCTR = 1 To SplashFrm.PrintCopies
                    PrintDocument_NormalC.Print()
                Next
            End If
            ' The reset comes after printing, because the page handlers read txtSerial,
            ' txtNewBalance and txtNewBonus; clearing them earlier would blank those lines on the
            ' ticket.
            SplashFrm.NFCPause = False
            SplashFrm.RFIDID = ""
            SplashFrm.RFIDBLOCKDATA = ""
            txtRFIDID.Text = ""
            txtSerial.Text = ""
            txtNewBalance.Text = "0"
            ' Shows tickets written against tickets requested, for example "4/5 Tickets Issued
            ' Successfully".
            MessageBox.Show(TicketsSold.ToString & "/" & TotalTickets.ToString & " Tickets Issued Successfully", "Information")
            GVCurrentSales.Rows.Clear()
            lblTotalAmount.Text = "Total: 0"
            SplashFrm.RFIDID = ""
            SplashFrm.RFIDBLOCKDATA = ""
            txtRFIDID.Text = ""
            txtSerial.Text = ""
            RideTickets = "0"
            txtNewBalance.Text = "0"
            txtNewBonus.Text = "0"
            SelectedItem = ""
            SelectedItemCount = 0
            txtAmount.Text = ""
            txtCurrentBalance.Text = "0"
            txtNewBonus.Text = "0"
            SelectedItemPrice = "0"
            GVCurrentSales.Rows.Clear()
            DisableCardButtons()
        ElseIf SplashFrm.RFIDWRITESTATUS = 2 And CashSale = False Then
            tmrDBWrite.Stop()
            PopupFrm.Close()
            SplashFrm.RFIDWRITESTATUS = 0
            MsgBox("ERROR Card CHANGED", vbExclamation, "Information")
            'Cash Sale
        ElseIf CashSale = True Then
            tmrDBWrite.Stop()
            PopupFrm.Close()
            SplashFrm.RFIDWRITESTATUS = 0
            dbexpiry = CoreFunctions.CorrectedNow.AddMonths(SplashFrm.CardExpiryMonths)
            SplashFrm.RFIDID = ""
            SplashFrm.RFIDBLOCKDATA = ""
            Dim TicketsSold As Integer = 0
            Dim TotalTickets As Integer = 0
            File.WriteAllText(Application.StartupPath + "\LastPrint.txt", "CASH" & Environment.NewLine)
            For Each row As DataGridViewRow In GVCurrentSales.Rows
                RideName = row.Cells(0).Value.ToString
                RideValue = row.Cells(1).Value.ToString
                RideTickets = row.Cells(2).Value.ToString
                TotalTickets = TotalTickets + (RideTickets)
                RideTotal = row.Cells(3).Value.ToString
                Dim Remarks As String = "Tickets Sold-" & RideName
                If VoucherValid = 1 Then
                    Remarks = "Tickets Sold-" & RideName & "-Voucher Discount"
                End If
                DisableAllButtons()
                SplashFrm.NFCPause = True

                For t = 1 To CInt(RideTickets)
                    TicketNo = t.ToString

                    ' Logs the ticket and a POS transaction tied to @p10 user and @p11 till. The
                    ' device and ticket-trans logs still take @p4 from txtRFIDID.Text.
                    Dim CashSaleInsertQuery As String = "Insert into tbl_LogsGameTicket (dbName, dbRemarks, dbValue, dbPOSID) " _
                                                & " values (@p7, @p5, @p0, @p6);" _
                                                & " insert into tbl_TransPOS (dbPOSID, dbUserID, dbTillOpen, dbTransaction) values (@p6,@p10,@p11,@p0);"
                    CashSaleInsertQuery = CashSaleInsertQuery + "insert into tbl_LogsDeviceTrans (dbDateTime, dbDeviceID, dbRFID, dbRemarks, dbTransaction, dbAmount, dbType) values(getdate(), @p7, @p4,'Normal Play','1',@p0, 'TICKET');"
                    If VoucherValid = 1 Then
                        If VoucherExpirable = "TRUE" Then
                            CashSaleInsertQuery = CashSaleInsertQuery + "update tbl_VoucherBonus set dbExpired = getdate() where dbVoucher = @p8;" & "insert into tbl_LogsVoucherBonus (dbPOSID, dbVoucher, dbAmountPercentage, dbBonusPercentage, dbDate, dbExpirable, dbExpired, dbExpiry, dbUsageRemarks, dbRemarks, dbAmount, dbBonus) values (@p6, (select dbVoucher from tbl_VoucherBonus with(nolock) where dbVoucher = @p8), (select dbAmountPercentage from tbl_VoucherBonus with(nolock) where dbVoucher = @p8), (select dbBonusPercentage from tbl_VoucherBonus with(nolock) where dbVoucher = @p8), (select dbDate from tbl_VoucherBonus with(nolock) where dbVoucher = @p8), (select dbExpirable from tbl_VoucherBonus with(nolock) where dbVoucher = @p8), (select  dbExpired from tbl_VoucherBonus with(nolock) where dbVoucher = @p8), (select  dbExpiry from tbl_VoucherBonus with(nolock) where dbVoucher = @p8),@p9, 'Voucher Used', @p0, '" & "0" & "');"
                        Else
                            CashSaleInsertQuery = CashSaleInsertQuery + "insert into tbl_LogsVoucherBonus (dbPOSID, dbVoucher, dbAmountPercentage, dbBonusPercentage, dbDate, dbExpirable, dbExpired, dbExpiry, dbUsageRemarks, dbRemarks, dbAmount, dbBonus) values (@p6, (select dbVoucher from tbl_VoucherBonus with(nolock) where dbVoucher = @p8), (select dbAmountPercentage from tbl_VoucherBonus with(nolock) where dbVoucher = @p8), (select dbBonusPercentage from tbl_VoucherBonus with(nolock) where dbVoucher = @p8), (select dbDate from tbl_VoucherBonus with(nolock) where dbVoucher = @p8), (select dbExpirable from tbl_VoucherBonus with(nolock) where dbVoucher = @p8), (select  dbExpired from tbl_VoucherBonus with(nolock) where dbVoucher = @p8), (select  dbExpiry from tbl_VoucherBonus with(nolock) where dbVoucher = @p8),@p9, 'Voucher Used', @p0, '" & "0" & "');"
                        End If
                    End If
                    CashSaleInsertQuery = CashSaleInsertQuery + "insert into tbl_LogsGameTicketTrans (dbDateTime, dbTicketName, dbRFID, dbRemarks, dbTransaction, dbAmount) values(getdate(), @p7, @p4,'Normal Play','1',@p0);select CAST(scope_identity() AS int);"

                    Dim LastTicketID As String
                    ' Same argument order as the card branch, plus @p10 UserID and @p11 TillOpen.
                    LastTicketID = CoreFunctions.ConfirmedQueryExecution_WithReturnValue(CashSaleInsertQuery, RideValue, txtNewBonus.Text, dbexpiry.ToString("yyyyMMdd"), SplashFrm.SystemID, txtRFIDID.Text, Remarks, SplashFrm.POSID, RideName, Voucher, VoucherRemarks & "-" & "Tickets Sold" & "-" & "1" & "-" & RideName & "-" & txtRFIDID.Text, SplashFrm.UserID, SplashFrm.TillOpen)
                    If LastTicketID <> "" Then
                        TicketsSold = TicketsSold + 1
                        QRTicketNo = TicketNo & "-" & LastTicketID
                        ' Same scaling as the card branch: the id times BlanketCoverValue percent,
                        ' floored.
                        TicketNo = TicketNo & "-" & Int(LastTicketID * Decimal.Divide(SplashFrm.BlanketCoverValue, 100)).ToString
                        If SplashFrm.TicketClubbed = True Then
                            ClubbedTicketParametersQR = ClubbedTicketParametersQR & QRTicketNo & "|"
                        End If
                        Dim PrintDocument_Normal As New System.Drawing.Printing.PrintDocument()
                        Dim PaperSize_Normal As New System.Drawing.Printing.PaperSize("Custom Paper Size", 300, 405)
                        PrintDocument_Normal.DefaultPageSettings.PaperSize = PaperSize_Normal
                        AddHandler PrintDocument_Normal.PrintPage, AddressOf PrintDocument_CashSale_PrintPage
                        If SplashFrm.TicketClubbed = False Then
                            For PrintCopyCTR = 1 To SplashFrm.PrintCopies
                                PrintDocument_Normal.Print()
                            Next
                        End If

                    End If

                Next
                If SplashFrm.TicketClubbed = True Then
                    Dim parameters() As String
                    parameters = {RideName, RideValue, RideTickets, RideTotal}
                    ClubbedTicketParameters.Add(parameters)
                End If
            Next
            If SplashFrm.TicketClubbed = True And ClubbedTicketParameters.Count > 0 Then
                Dim PrintDocument_NormalC As New System.Drawing.Printing.PrintDocument()
                ' The cash receipt base is 405 rather than 465, so 3 rows give 450.
                Dim PaperSize_NormalC As New System.Drawing.Printing.PaperSize("Custom Paper Size", 300, 405 + (ClubbedTicketParameters.Count * 15))
                PrintDocument_NormalC.DefaultPageSettings.PaperSize = PaperSize_NormalC
                AddHandler PrintDocument_NormalC.PrintPage, AddressOf PrintDocument_CashSale_PrintPage_CLUBBED
                For PrintCopyCTR = 1 To SplashFrm.PrintCopies
                    PrintDocument_NormalC.Print()
                Next
            End If
            SplashFrm.NFCPause = False
            SplashFrm.RFIDID = ""
            SplashFrm.RFIDBLOCKDATA = ""
            txtRFIDID.Text = ""
            txtSerial.Text = ""
            txtNewBalance.Text = "0"
            txtNewBonus.Text = "0"
            ' The "sold/total" count works as in the card branch.
            MessageBox.Show(TicketsSold.ToString & "/" & TotalTickets.ToString & " Tickets Issued Successfully", "Information")
            GVCurrentSales.Rows.Clear()
            lblTotalAmount.Text = "Total: 0"
            SplashFrm.RFIDID = ""
            SplashFrm.RFIDBLOCKDATA = ""
            txtRFIDID.Text = ""
            txtSerial.Text = ""
            RideTickets = "0"
            txtNewBalance.Text = "0"
            txtNewBonus.Text = "0"
            SelectedItem = ""
            SelectedItemCount = 0
            txtAmount.Text = ""
            txtCurrentBalance.Text = "0"
            txtNewBonus.Text = "0"
            SelectedItemPrice = "0"
            GVCurrentSales.Rows.Clear()
            DisableCardButtons()
            ' Resetting here means the next sale waits for a card write again unless it is marked
            ' as cash.
            CashSale = False
        End If
        ' While the card is still awaited the timer runs on, and the voucher stays for the sale.
        If tmrDBWrite.Enabled Then Exit Sub
        ' Reached only once some branch has stopped the timer. Clearing VoucherValid before
        ' GetItemsList reloads the item list without the voucher flag.
        If VoucherValid = 1 Then
            VoucherValid = 0
            GetItemsList(LastItemType)
        End If
        Voucher = ""
        VoucherRemarks = ""
        VoucherExpirable = ""
        btnVoucher.BackColor = Color.Transparent
        ' The day's transaction count is refreshed after every finished or failed sale.
        lblTransactions.Text = CoreFunctions.TotalPOSDayTransactions()
    End Sub
    ''' <summary>
    ''' PrintPage handler for one card ticket. It draws each line at a fixed vertical offset,
    ''' mirrors it into LastPrint.txt, and reads the shared ride fields, TicketNo, QRTicketNo and
    ''' the card text boxes.
    ''' </summary>
    Private Sub PrintDocument_CardSale_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim TextLine As String
        Dim srIn As StreamReader
        ' The header file is read again for every printed page; if the file is missing, printing
        ' throws.
        srIn = New StreamReader(Application.StartupPath & "\PrintHeader.txt")
        TextLine = srIn.ReadToEnd()
        srIn.Close()
        Dim BodyX As Integer = 0
        e.Graphics.DrawString(TextLine, New Font("Arial", 12), System.Drawing.Brushes.Black, 0, BodyX + 10)
        e.Graphics.DrawString("Date/Time: " & CoreFunctions.CorrectedNow.ToString("yyyy-MM-dd HH:mm"), New Font("Arial", 10), System.Drawing.Brushes.Black, 0, BodyX + 100)
        File.AppendAllText(Application.StartupPath + "\LastPrint.txt", "Date/Time: " & CoreFunctions.CorrectedNow.ToString("yyyy-MM-dd HH:mm") & Environment.NewLine)

        ' Builds a rough week number by scaling the day of the year to 52 weeks, rather than using
        ' a calendar week.
        Dim DBDayOfYear As Integer = CoreFunctions.CorrectedNow.DayOfYear
        Dim DBDaysInYear As Integer
        Dim DBWeeksInYear As Integer = 52
        If Date.IsLeapYear(CoreFunctions.CorrectedNow.Year) = True Then
            DBDaysInYear = 366
        Else
            DBDaysInYear = 365
        End If
        Dim DBWeek As Integer
        ' Assigning to Integer rounds the result. Day 100 of 365 gives 14.25, so 14. Day 1 gives
        ' 0.14, so 0, and Format(0, "#") prints nothing, so the week digits vanish from the code.
        DBWeek = DBDayOfYear / DBDaysInYear * DBWeeksInYear
        ' The code is week, day-of-week digit (Sunday is 0), POSID, the row's ticket count and
        ' TicketNo. For example, week 14 on a Wednesday with 5 tickets gives "143" & POSID &
        ' "-5-3-100".
        e.Graphics.DrawString("Code: " & Format(DBWeek, "#") & CoreFunctions.CorrectedNow.DayOfWeek.ToString("d") & SplashFrm.POSID & "-" & RideTickets & "-" & TicketNo, New Font("Arial", 10), System.Drawing.Brushes.Black, 0, BodyX + 115)
        File.AppendAllText(Application.StartupPath + "\LastPrint.txt", "Code: " & Format(DBWeek, "#") & CoreFunctions.CorrectedNow.DayOfWeek.ToString("d") & SplashFrm.POSID & "-" & RideTickets & "-" & TicketNo & Environment.NewLine)

        e.Graphics.DrawString("Card Serial# " & txtSerial.Text, New Font("Arial", 10), System.Drawing.Brushes.Black, 0, BodyX + 130)
        File.AppendAllText(Application.StartupPath + "\LastPrint.txt", "Card Serial# " & txtSerial.Text & Environment.NewLine)

        e.Graphics.DrawString("Ticket: " & RideName, New Font("Arial", 12), System.Drawing.Brushes.Black, 0, BodyX + 145)
        File.AppendAllText(Application.StartupPath + "\LastPrint.txt", "Ticket: " & RideName & Environment.NewLine)

        e.Graphics.DrawString("Ticket Value: " & RideValue, New Font("Arial", 10), System.Drawing.Brushes.Black, 0, BodyX + 165)
        File.AppendAllText(Application.StartupPath + "\LastPrint.txt", "Ticket Value: " & RideValue & Environment.NewLine)

        ' QRorBar is compared as the string "True". Any other value draws a wider 200 × 100
        ' barcode at x 20.
        If SplashFrm.QRorBar = "True" Then
            ' The payload is a fixed prefix plus the text after the first dash of QRTicketNo,
            ' which is the raw record id, so "3-250" yields "250".
            e.Graphics.DrawImage(QRBarGenerator("QR", "Lorrolix.PK" & "-" & QRTicketNo.Substring(QRTicketNo.IndexOf("-") + 1, QRTicketNo.Length - QRTicketNo.IndexOf("-") - 1)), 60, BodyX + 180, 100, 100)
        Else
            e.Graphics.DrawImage(QRBarGenerator("BAR", "Lorrolix.PK" & "-" & QRTicketNo.Substring(QRTicketNo.IndexOf("-") + 1, QRTicketNo.Length - QRTicketNo.IndexOf("-") - 1)), 20, BodyX + 180, 200, 100)
        End If
        File.AppendAllText(Application.StartupPath + "\LastPrint.txt", "Lorrolix.PK" & "-" & QRTicketNo.Substring(QRTicketNo.IndexOf("-") + 1, QRTicketNo.Length - QRTicketNo.IndexOf("-") - 1) & Environment.NewLine)
        ' The balance and bonus come from text boxes that keep their values until the tick resets
        ' them after all printing.
        e.Graphics.DrawString("Card Balance Rs. " & txtNewBalance.Text, New Font("Arial", 10), System.Drawing.Brushes.Black, 0, BodyX + 280)
        File.AppendAllText(Application.StartupPath + "\LastPrint.txt", "Card Balance Rs. " & txtNewBalance.Text & Environment.NewLine)
        e.Graphics.DrawString("Card Bonus# " & txtNewBonus.Text, New Font("Arial", 10), System.Drawing.Brushes.Black, 0, BodyX + 295)
        File.AppendAllText(Application.StartupPath + "\LastPrint.txt", "Card Bonus# " & txtNewBonus.Text & Environment.NewLine)
        ' The footer file is reread per page, just as the header is.
        srIn = New StreamReader(Application.StartupPath & "\PrintFooter.txt")
        TextLine = srIn.ReadToEnd()
        srIn.Close()
        e.Graphics.DrawString(TextLine, New Font("Arial", 12), System.Drawing.Brushes.Black, 0, BodyX + 310)
        ' The last line sits at 395, just inside the 405 page height set by the caller.
        e.Graphics.DrawString("Powered by: LORROLIX.pk", New Font("Arial", 7), System.Drawing.Brushes.Black, 0, BodyX + 395)
    End Sub
End Class
