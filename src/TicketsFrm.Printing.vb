' Draws the sale tickets and their duplicates onto a print page, and copies most printed lines
' into LastPrint.txt. Each handler builds one page from a GDI+ Graphics object, and none sets
' HasMorePages, so every print job makes a single page. The first-print handlers read form state
' (ride fields, ticket numbers, clubbed rows, card text boxes) and append each printed line to
' LastPrint.txt. The two reprint handlers draw only from the DatatoRePrint array, which must be
' filled before they run. The text in PrintHeader.txt and PrintFooter.txt in the startup folder is
' reloaded for every page.
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.IO
Imports System.IO.Ports
Imports Spire.Barcode

Partial Public Class TicketsFrm
    Inherits System.Windows.Forms.Form

    '##########################################################################################################
    '############################# PRINTING FUNCTIONS #########################################################
    '##########################################################################################################

#Region "Reprint Functions"
    ''' <summary>
    ''' Lines for the reprint handlers, read by fixed index: the card reprint needs at least eight
    ''' entries and the cash reprint at least five, or an IndexOutOfRangeException is thrown while
    ''' the page is drawn.
    ''' </summary>
    Dim DatatoRePrint() As String
    ''' <summary>
    ''' Lays out a single cash-sale ticket: header, date, code, ride name and value, a QR code or
    ''' barcode, then the footer, using fixed y offsets from a running line value.
    ''' </summary>
    Private Sub PrintDocument_CashSale_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)

        Dim MyDataToPrint1 As String

        ' A missing header file throws out of the PrintPage handler, so no page is printed; the
        ' whole file is drawn as one block at y=10, so it must fit above the date line at y=100.
        Dim MyStreamReader1 As New StreamReader(Application.StartupPath & "\PrintHeader.txt")
        MyDataToPrint1 = MyStreamReader1.ReadToEnd()
        MyStreamReader1.Close()

        Dim line As Integer = 0

        e.Graphics.DrawString(MyDataToPrint1, New Font("Arial", 12), Brushes.Black, 0, line + 10)
        e.Graphics.DrawString("Date/Time: " & CoreFunctions.CorrectedNow.ToString("yyyy-MM-dd HH:mm"), New Font("Arial", 10), Brushes.Black, 0, line + 100)
        ' LastPrint.txt is only ever appended to here, so each print adds lines after earlier
        ' prints rather than replacing them.
        File.AppendAllText(Application.StartupPath & "\LastPrint.txt", "Date/Time: " & CoreFunctions.CorrectedNow.ToString("yyyy-MM-dd HH:mm") + Environment.NewLine)

        Dim Now_In_Days As Integer = CoreFunctions.CorrectedNow.DayOfYear
        Dim DaysInYear As Integer
        Dim WeeksInYear As Integer = 52

        If DateTime.IsLeapYear(CoreFunctions.CorrectedNow.Year) Then
            DaysInYear = 366
        Else
            DaysInYear = 365
        End If

        ' Using / gives a Double, which becomes Integer by rounding, so this is an approximate
        ' week of the year: day 100 of 365 gives 100/365*52 = 14.25, which becomes 14, and day 365
        ' gives 52.
        Dim NowValue As Integer = (Now_In_Days / DaysInYear) * WeeksInYear


        ' Format(…, "#") turns a week value of 0 (the first days of January) into an empty string,
        ' and DayOfWeek.ToString("d") writes the day as one digit, 0 for Sunday to 6 for Saturday;
        ' on day 100 of a Wednesday the code therefore starts with "143".
        e.Graphics.DrawString("Code: " & Format(NowValue, "#") & CoreFunctions.CorrectedNow.DayOfWeek.ToString("d") & SplashFrm.POSID & "-" & RideTickets & "-" & TicketNo, New Font("Arial", 10), Brushes.Black, 0, line + 115)
        File.AppendAllText(Application.StartupPath & "\LastPrint.txt", "Code: " & Format(NowValue, "#") & CoreFunctions.CorrectedNow.DayOfWeek.ToString("d") & SplashFrm.POSID & "-" & RideTickets & "-" & TicketNo + Environment.NewLine)

        ' Moving the base up 15 lets the ticket lines use offsets 145, 165 and 180 but print at
        ' 130, 150 and 165, just under the code line.
        line = line - 15

        e.Graphics.DrawString("Ticket: " & RideName, New Font("Arial", 12), Brushes.Black, 0, line + 145)
        File.AppendAllText(Application.StartupPath & "\LastPrint.txt", "Ticket: " & RideName + Environment.NewLine)
        e.Graphics.DrawString("Ticket Value: " & RideValue, New Font("Arial", 10), Brushes.Black, 0, line + 165)
        File.AppendAllText(Application.StartupPath & "\LastPrint.txt", "Ticket Value: " & RideValue + Environment.NewLine)
        ' Only the exact text "True" selects a QR code; any other value gives a barcode. The QR
        ' image is 100 wide at x=60 and the barcode 200 wide at x=20, so both sit near the same
        ' centre.
        If SplashFrm.QRorBar = "True" Then
            ' The payload keeps everything after the first "-" of QRTicketNo; if there is no "-",
            ' IndexOf returns -1 and the whole string is kept.
            e.Graphics.DrawImage(QRBarGenerator("QR", "Lorrolix.PK-" + QRTicketNo.Substring(QRTicketNo.IndexOf("-") + 1, QRTicketNo.Length - QRTicketNo.IndexOf("-") - 1)), 60, line + 180, 100, 100)
        Else
            e.Graphics.DrawImage(QRBarGenerator("BAR", "Lorrolix.PK-" + QRTicketNo.Substring(QRTicketNo.IndexOf("-") + 1, QRTicketNo.Length - QRTicketNo.IndexOf("-") - 1)), 20, line + 180, 200, 100)
        End If
        File.AppendAllText(Application.StartupPath & "\LastPrint.txt", "Lorrolix.PK-" + QRTicketNo.Substring(QRTicketNo.IndexOf("-") + 1, QRTicketNo.Length - QRTicketNo.IndexOf("-") - 1) + Environment.NewLine)

        Dim MyStreamReader As New StreamReader(Application.StartupPath & "\PrintFooter.txt")
        MyDataToPrint1 = MyStreamReader.ReadToEnd()
        MyStreamReader.Close()

        e.Graphics.DrawString(MyDataToPrint1, New Font("Arial", 12), Brushes.Black, 0, line + 280)
        e.Graphics.DrawString("Powered by: LORROLIX.pk", New Font("Arial", 7), Brushes.Black, 0, line + 365)

    End Sub
    ''' <summary>
    ''' Prints one ticket for a card sale that covers several items: the code, the card serial, a QR
    ''' code or barcode holding ranges of ticket numbers, an item table, the total, and the new card
    ''' balance and bonus.
    ''' </summary>
    Private Sub PrintDocument_CardSale_PrintPage_CLUBBED(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)
        Dim MyDataToPrint1 As String

        Dim MyStreamReader1 As New StreamReader(Application.StartupPath & "\PrintHeader.txt")
        MyDataToPrint1 = MyStreamReader1.ReadToEnd()
        MyStreamReader1.Close()

        Dim line As Integer = 0

        e.Graphics.DrawString(MyDataToPrint1, New Font("Arial", 12), Brushes.Black, 0, line + 10)
        e.Graphics.DrawString("Date/Time: " & CoreFunctions.CorrectedNow.ToString("yyyy-MM-dd HH:mm"), New Font("Arial", 10), Brushes.Black, 0, line + 100)
        File.AppendAllText(Application.StartupPath & "\LastPrint.txt", "Date/Time: " & CoreFunctions.CorrectedNow.ToString("yyyy-MM-dd HH:mm") + Environment.NewLine)

        Dim Now_In_Days As Integer = CoreFunctions.CorrectedNow.DayOfYear
        Dim DaysInYear As Integer
        Dim WeeksInYear As Integer = 52

        If DateTime.IsLeapYear(CoreFunctions.CorrectedNow.Year) Then
            DaysInYear = 366
        Else
            DaysInYear = 365
        End If

        Dim NowValue As Integer = (Now_In_Days / DaysInYear) * WeeksInYear


        e.Graphics.DrawString("Code: " & Format(NowValue, "#") & CoreFunctions.CorrectedNow.DayOfWeek.ToString("d") & SplashFrm.POSID & "-" & RideTickets & "-" & TicketNo, New Font("Arial", 10), Brushes.Black, 0, line + 115)

        File.AppendAllText(Application.StartupPath & "\LastPrint.txt", "Code: " & Format(NowValue, "#") & CoreFunctions.CorrectedNow.DayOfWeek.ToString("d") & SplashFrm.POSID & "-" & RideTickets & "-" & TicketNo + Environment.NewLine)

        e.Graphics.DrawString("Card Serial# " & txtSerial.Text, New Font("Arial", 10), Brushes.Black, 0, line + 130)
        File.AppendAllText(Application.StartupPath & "\LastPrint.txt", "Card Serial# " & txtSerial.Text + Environment.NewLine)

        ' Runs of consecutive ticket numbers are packed into "low-high|" ranges so the code stays
        ' short. For example, "A-5|A-6|A-7|A-9|A-10" gives "5-7|9-10|", and "A-5|A-7|A-8" gives
        ' "5-5|7-8|". Everything after the first "-" must parse as Int32, or Convert.ToInt32
        ' throws FormatException.
        Dim QRTicketNos As String() = ClubbedTicketParametersQR.Split("|"c)
        ' A low value of 0 means no range has started yet, so an empty ClubbedTicketParametersQR
        ' still adds "0-0|" when the range is closed after the loop.
        Dim low As Integer = 0
        Dim high As Integer = 0
        Dim TicketRanges As String = ""
        For Each elem As String In QRTicketNos
            If elem.Length > 0 Then
                If low = 0 Then
                    low = Convert.ToInt32(elem.Substring(elem.IndexOf("-") + 1, elem.Length - elem.IndexOf("-") - 1))
                    high = low
                End If
                If Convert.ToInt32(elem.Substring(elem.IndexOf("-") + 1, elem.Length - elem.IndexOf("-") - 1)) = high + 1 Then
                    high = Convert.ToInt32(elem.Substring(elem.IndexOf("-") + 1, elem.Length - elem.IndexOf("-") - 1))
                Else
                    ' A number equal to low is skipped, but a repeat of a larger number starts a
                    ' new range: "A-5|A-6|A-6" gives "5-6|6-6|".
                    If Not Convert.ToInt32(elem.Substring(elem.IndexOf("-") + 1, elem.Length - elem.IndexOf("-") - 1)) = low Then
                        TicketRanges = TicketRanges + low.ToString + "-" + high.ToString + "|"
                        low = Convert.ToInt32(elem.Substring(elem.IndexOf("-") + 1, elem.Length - elem.IndexOf("-") - 1))
                        high = low
                    End If
                End If
            End If
        Next

        ' The range still open after the loop is added here; without this step the last run would
        ' be lost.
        TicketRanges = TicketRanges + low.ToString + "-" + high.ToString + "|"
        If SplashFrm.QRorBar = "True" Then
            e.Graphics.DrawImage(QRBarGenerator("QR", "Lorrolix.PK-" + TicketRanges), 60, line + 140, 100, 100)
        Else
            e.Graphics.DrawImage(QRBarGenerator("BAR", "Lorrolix.PK-" + TicketRanges), 20, line + 140, 200, 100)
        End If
        File.AppendAllText(Application.StartupPath & "\LastPrint.txt", "Lorrolix.PK-" + TicketRanges + Environment.NewLine)

        ' The table starts at y=245, just below the image, which spans 140 to 240.
        Dim LineCount As Integer = 245

        'Printing extra Tickets
        e.Graphics.DrawString("     ITEM          PRICE QTY TOTAL", New Font("Courier New", 10, FontStyle.Bold), Brushes.Black, 0, LineCount + line)
        ' Each row is read by position: 0 is the item name, 1 the price, 2 the quantity and 3 the
        ' line total. Rows are laid out in Courier New so the padded columns line up under the
        ' heading.
        For Each Row As Object In ClubbedTicketParameters
            LineCount = LineCount + 15
            Dim Item As String = Row(0).ToString()
            ' Names are cut or padded to exactly 20 characters; price is padded to 6 and quantity
            ' to 3, but longer values are kept whole and push the later columns right.
            If Item.Length > 20 Then
                Item = Item.Substring(0, 20)
            Else
                For i = Item.Length To 19
                    Item = Item + " "
                Next
            End If
            Dim Rate As String = Row(1).ToString()
            If Rate.Length < 6 Then
                For i = Rate.Length To 5
                    Rate = Rate + " "
                Next
            End If
            Dim Qty As String = Row(2).ToString()
            If Qty.Length < 3 Then
                For i = Qty.Length To 2
                    Qty = Qty + " "
                Next
            End If
            ' Rows with a quantity of zero or less are left off the page but are still written to
            ' LastPrint.txt; a quantity that is not numeric makes CDbl throw.
            If CDbl(Qty) > 0 Then
                e.Graphics.DrawString(Item + " " + Rate + " " + Qty + " " + Row(3).ToString(), New Font("Courier New", 9, FontStyle.Bold), Brushes.Black, 0, LineCount + line)
            End If
            File.AppendAllText(Application.StartupPath & "\LastPrint.txt", Item + "|" + Rate + "|" + Qty + "|" + Row(3).ToString() + Environment.NewLine)
        Next

        ' The total comes from the label text with its "Total: " prefix removed, so it matches
        ' what the form shows rather than being summed from the rows.
        Dim TotalSales As String = lblTotalAmount.Text.Replace("Total: ", "")
        LineCount = LineCount + 15


        e.Graphics.DrawString("TOTAL SALES: " & TotalSales, New Font("Courier New", 9, FontStyle.Bold), Brushes.Black, 0, LineCount + line)
        File.AppendAllText(Application.StartupPath & "\LastPrint.txt", "TOTAL SALES: " & TotalSales + Environment.NewLine)

        ' With two rows, the rows sit at 260 and 275, the total at 290, the balance at 320, the
        ' bonus at 335, the footer at 365 and the credit at 455.
        line = LineCount + 15

        line = line + 15
        e.Graphics.DrawString("Card Balance Rs. " & txtNewBalance.Text, New Font("Arial", 10), Brushes.Black, 0, line)
        File.AppendAllText(Application.StartupPath & "\LastPrint.txt", "Card Balance Rs. " & txtNewBalance.Text + Environment.NewLine)

        line = line + 15
        e.Graphics.DrawString("Card Bonus# " & txtNewBonus.Text, New Font("Arial", 10), Brushes.Black, 0, line)
        File.AppendAllText(Application.StartupPath & "\LastPrint.txt", "Card Bonus# " & txtNewBonus.Text + Environment.NewLine)

        line = line + 30

        Dim MyStreamReader As New StreamReader(Application.StartupPath & "\PrintFooter.txt")
        MyDataToPrint1 = MyStreamReader.ReadToEnd()
        MyStreamReader.Close()

        e.Graphics.DrawString(MyDataToPrint1, New Font("Arial", 12), Brushes.Black, 0, line)
        line = line + 90
        e.Graphics.DrawString("Powered by: LORROLIX.pk", New Font("Arial", 7), Brushes.Black, 0, line)
    End Sub
    ''' <summary>
    ''' Prints one ticket for a cash sale that covers several items. It uses the same code line,
    ''' range packing and item table as the card version, but has no card serial, balance or bonus
    ''' lines.
    ''' </summary>
    Private Sub PrintDocument_CashSale_PrintPage_CLUBBED(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)
        Dim MyDataToPrint1 As String

        Dim MyStreamReader1 As New StreamReader(Application.StartupPath & "\PrintHeader.txt")
        MyDataToPrint1 = MyStreamReader1.ReadToEnd()
        MyStreamReader1.Close()

        Dim line As Integer = 0

        e.Graphics.DrawString(MyDataToPrint1, New Font("Arial", 12), Brushes.Black, 0, line + 10)
        e.Graphics.DrawString("Date/Time: " & CoreFunctions.CorrectedNow.ToString("yyyy-MM-dd HH:mm"), New Font("Arial", 10), Brushes.Black, 0, line + 100)
        File.AppendAllText(Application.StartupPath & "\LastPrint.txt", "Date/Time: " & CoreFunctions.CorrectedNow.ToString("yyyy-MM-dd HH:mm") + Environment.NewLine)

        Dim Now_In_Days As Integer = CoreFunctions.CorrectedNow.DayOfYear
        Dim DaysInYear As Integer
        Dim WeeksInYear As Integer = 52

        If DateTime.IsLeapYear(CoreFunctions.CorrectedNow.Year) Then
            DaysInYear = 366
        Else
            DaysInYear = 365
        End If

        Dim NowValue As Integer = (Now_In_Days / DaysInYear) * WeeksInYear


        e.Graphics.DrawString("Code: " & Format(NowValue, "#") & CoreFunctions.CorrectedNow.DayOfWeek.ToString("d") & SplashFrm.POSID & "-" & RideTickets & "-" & TicketNo, New Font("Arial", 10), Brushes.Black, 0, line + 115)

        File.AppendAllText(Application.StartupPath & "\LastPrint.txt", "Code: " & Format(NowValue, "#") & CoreFunctions.CorrectedNow.DayOfWeek.ToString("d") & SplashFrm.POSID & "-" & RideTickets & "-" & TicketNo + Environment.NewLine)

        ' Uses the same range packing as the card-sale clubbed handler; for example "A-5|A-7|A-8"
        ' gives "5-5|7-8|".
        Dim QRTicketNos As String() = ClubbedTicketParametersQR.Split("|"c)
        Dim low As Integer = 0
        Dim high As Integer = 0
        Dim TicketRanges As String = ""
        For Each elem As String In QRTicketNos
            If elem.Length > 0 Then
                If low = 0 Then
                    low = Convert.ToInt32(elem.Substring(elem.IndexOf("-") + 1, elem.Length - elem.IndexOf("-") - 1))
                    high = low
                End If
                If Convert.ToInt32(elem.Substring(elem.IndexOf("-") + 1, elem.Length - elem.IndexOf("-") - 1)) = high + 1 Then
                    high = Convert.ToInt32(elem.Substring(elem.IndexOf("-") + 1, elem.Length - elem.IndexOf("-") - 1))
                Else
                    If Not Convert.ToInt32(elem.Substring(elem.IndexOf("-") + 1, elem.Length - elem.IndexOf("-") - 1)) = low Then
                        TicketRanges = TicketRanges + low.ToString + "-" + high.ToString + "|"
                        low = Convert.ToInt32(elem.Substring(elem.IndexOf("-") + 1, elem.Length - elem.IndexOf("-") - 1))
                        high = low
                    End If
                End If
            End If
        Next

        TicketRanges = TicketRanges + low.ToString + "-" + high.ToString + "|"
        If SplashFrm.QRorBar = "True" Then
            e.Graphics.DrawImage(QRBarGenerator("QR", "Lorrolix.PK-" + TicketRanges), 60, line + 140, 100, 100)
        Else
            e.Graphics.DrawImage(QRBarGenerator("BAR", "Lorrolix.PK-" + TicketRanges), 20, line + 140, 200, 100)
        End If
        File.AppendAllText(Application.StartupPath & "\LastPrint.txt", "Lorrolix.PK-" + TicketRanges + Environment.NewLine)


        ' The item table starts at y=245, just below the image drawn at 140 with height 100.
        Dim LineCount As Integer = 245

        'Printing extra Tickets
        e.Graphics.DrawString("     ITEM          PRICE QTY TOTAL", New Font("Courier New", 10, FontStyle.Bold), Brushes.Black, 0, LineCount + line)
        ' Uses the same 20/6/3 column padding as the card version. Rows with a zero quantity are
        ' still logged but not drawn.
        For Each Row As Object In ClubbedTicketParameters
            LineCount = LineCount + 15
            Dim Item As String = Row(0).ToString()
            If Item.Length > 20 Then
                Item = Item.Substring(0, 20)
            Else
                For i = Item.Length To 19
                    Item = Item + " "
                Next
            End If
            Dim Rate As String = Row(1).ToString()
            If Rate.Length < 6 Then
                For i = Rate.Length To 5
                    Rate = Rate + " "
                Next
            End If
            Dim Qty As String = Row(2).ToString()
            If Qty.Length < 3 Then
                For i = Qty.Length To 2
                    Qty = Qty + " "
                Next
            End If
            If CDbl(Qty) > 0 Then
                e.Graphics.DrawString(Item + " " + Rate + " " + Qty + " " + Row(3).ToString(), New Font("Courier New", 9, FontStyle.Bold), Brushes.Black, 0, LineCount + line)
            End If
            File.AppendAllText(Application.StartupPath & "\LastPrint.txt", Item + "|" + Rate + "|" + Qty + "|" + Row(3).ToString() + Environment.NewLine)
        Next

        Dim TotalSales As String = lblTotalAmount.Text.Replace("Total: ", "")
        LineCount = LineCount + 15


        e.Graphics.DrawString("TOTAL SALES: " & TotalSales, New Font("Courier New", 9, FontStyle.Bold), Brushes.Black, 0, LineCount + line)
        File.AppendAllText(Application.StartupPath & "\LastPrint.txt", "TOTAL SALES: " & TotalSales + Environment.NewLine)

        ' The footer follows 15 units below the total line, so its position grows with the number
        ' of rows.
        line = LineCount + 15

        Dim MyStreamReader As New StreamReader(Application.StartupPath & "\PrintFooter.txt")
        MyDataToPrint1 = MyStreamReader.ReadToEnd()
        MyStreamReader.Close()

        e.Graphics.DrawString(MyDataToPrint1, New Font("Arial", 12), Brushes.Black, 0, line)
        line = line + 90
        e.Graphics.DrawString("Powered by: LORROLIX.pk", New Font("Arial", 7), Brushes.Black, 0, line)
    End Sub
    ''' <summary>
    ''' Redraws a card-sale ticket from DatatoRePrint with a "(DUPLICATE TICKET)" banner. It writes
    ''' nothing to LastPrint.txt, so a reprint does not change the saved copy of the last print.
    ''' </summary>
    Private Sub REPrintDocument_CardSale_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)
        Dim MyDataToPrint1 As String
        Dim MyStreamReader1 As New StreamReader(Application.StartupPath & "\PrintHeader.txt")
        MyDataToPrint1 = MyStreamReader1.ReadToEnd()
        MyStreamReader1.Close()
        Dim line As Integer = 0
        e.Graphics.DrawString(MyDataToPrint1, New Font("Arial", 12), Brushes.Black, 0, line + 10)
        ' The banner takes y=100, so base line moves down 15 and every saved line is drawn 15
        ' lower than the fixed offsets suggest: entry 0 at 115, entry 3 in the larger font at 160.
        e.Graphics.DrawString("   (DUPLICATE TICKET)", New Font("Arial", 10, FontStyle.Bold), Brushes.Black, 0, line + 100)
        line = line + 15
        e.Graphics.DrawString(DatatoRePrint(0), New Font("Arial", 10), Brushes.Black, 0, line + 100)
        e.Graphics.DrawString(DatatoRePrint(1), New Font("Arial", 10), Brushes.Black, 0, line + 115)
        e.Graphics.DrawString(DatatoRePrint(2), New Font("Arial", 10), Brushes.Black, 0, line + 130)
        e.Graphics.DrawString(DatatoRePrint(3), New Font("Arial", 12), Brushes.Black, 0, line + 145)
        e.Graphics.DrawString(DatatoRePrint(4), New Font("Arial", 10), Brushes.Black, 0, line + 165)
        If SplashFrm.QRorBar = "True" Then
            ' Entry 5 is passed unchanged as the QR code or barcode payload, so it must already
            ' hold the full encoded text.
            e.Graphics.DrawImage(QRBarGenerator("QR", DatatoRePrint(5)), 60, line + 180, 100, 100)
        Else
            e.Graphics.DrawImage(QRBarGenerator("BAR", DatatoRePrint(5)), 20, line + 180, 200, 100)
        End If
        ' Entries 6 and 7 follow the image at 295 and 310; the footer comes after them at 325.
        e.Graphics.DrawString(DatatoRePrint(6), New Font("Arial", 10), Brushes.Black, 0, line + 280)
        e.Graphics.DrawString(DatatoRePrint(7), New Font("Arial", 10), Brushes.Black, 0, line + 295)
        Dim MyStreamReader As New StreamReader(Application.StartupPath & "\PrintFooter.txt")
        MyDataToPrint1 = MyStreamReader.ReadToEnd()
        MyStreamReader.Close()
        e.Graphics.DrawString(MyDataToPrint1, New Font("Arial", 12), Brushes.Black, 0, line + 310)
        e.Graphics.DrawString("Powered by: LORROLIX.pk", New Font("Arial", 7), Brushes.Black, 0, line + 395)
    End Sub
    ''' <summary>
    ''' Redraws a cash-sale ticket from DatatoRePrint with the same duplicate banner; it reads
    ''' entries 0 to 4 and logs nothing.
    ''' </summary>
    Private Sub REPrintDocument_CashSale_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)
        Dim MyDataToPrint1 As String
        Dim MyStreamReader1 As New StreamReader(Application.StartupPath & "\PrintHeader.txt")
        MyDataToPrint1 = MyStreamReader1.ReadToEnd()
        MyStreamReader1.Close()
        Dim line As Integer = 0
        e.Graphics.DrawString(MyDataToPrint1, New Font("Arial", 12), Brushes.Black, 0, line + 10)
        e.Graphics.DrawString("   (DUPLICATE TICKET)", New Font("Arial", 10, FontStyle.Bold), Brushes.Black, 0, line + 100)
        line = line + 15
        e.Graphics.DrawString(DatatoRePrint(0), New Font("Arial", 10), Brushes.Black, 0, line + 100)
        e.Graphics.DrawString(DatatoRePrint(1), New Font("Arial", 10), Brushes.Black, 0, line + 115)
        ' After the two lines below the banner, base goes back to 0, so entries 2 and 3 fall at
        ' 145 and 165 and the image at 180, each 15 lower than on the first print.
        line = line - 15
        e.Graphics.DrawString(DatatoRePrint(2), New Font("Arial", 12), Brushes.Black, 0, line + 145)
        e.Graphics.DrawString(DatatoRePrint(3), New Font("Arial", 10), Brushes.Black, 0, line + 165)
        If SplashFrm.QRorBar = "True" Then
            ' Entry 4 is the code payload here, unlike the card reprint, which uses entry 5.
            e.Graphics.DrawImage(QRBarGenerator("QR", DatatoRePrint(4)), 60, line + 180, 100, 100)
        Else
            e.Graphics.DrawImage(QRBarGenerator("BAR", DatatoRePrint(4)), 20, line + 180, 200, 100)
        End If
        Dim MyStreamReader As New StreamReader(Application.StartupPath & "\PrintFooter.txt")
        MyDataToPrint1 = MyStreamReader.ReadToEnd()
        MyStreamReader.Close()
        e.Graphics.DrawString(MyDataToPrint1, New Font("Arial", 12), Brushes.Black, 0, line + 280)
        e.Graphics.DrawString("Powered by: LORROLIX.pk", New Font("Arial", 7), Brushes.Black, 0, line + 365)
    End Sub
#End Region
End Class
