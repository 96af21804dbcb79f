' Handles the ticket form's category buttons, button enabling, receipt reprints and voucher entry.
' A reprint needs a finance password. It then reads LastPrint.txt, whose first line marks a card
' or cash sale, and rebuilds DatatoRePrint from it before each print, logging one reprint entry
' per ticket. Reprints are counted against the file's minute stamp in SplashFrm.LastReprintTime
' and LastReprintCount, so the count carries across clicks. The voucher button clears the current
' sale, looks the voucher up and reloads the item list for LastItemType.
Imports System.IO

Partial Public Class TicketsFrm
    Inherits System.Windows.Forms.Form

#Region "Variables"

    ''' <summary>
    ''' Held as text; btnVoucher_Click stores 0 in it and then the second field returned by
    ''' GetVoucher.
    ''' </summary>
    Private VoucherBonusPercentage As String

#End Region

#Region "Buttons"

    ''' <summary>
    ''' Each category button restarts paging at the first item and remembers the category, which
    ''' btnVoucher_Click later reuses to reload the list.
    ''' </summary>
    Private Sub btnItem2_Click(sender As Object, e As EventArgs) Handles btnItem2.Click
        ItemStartIndex = 1
        LastItemType = "Category B"
        GetItemsList(LastItemType)
    End Sub

    Private Sub btnItem3_Click(sender As Object, e As EventArgs) Handles btnItem3.Click
        ItemStartIndex = 1
        LastItemType = "Category C"
        GetItemsList(LastItemType)
    End Sub

    Private Sub btnItem4_Click(sender As Object, e As EventArgs) Handles btnItem4.Click
        ItemStartIndex = 1
        LastItemType = "Category D"
        GetItemsList(LastItemType)
    End Sub

    Private Sub btnItem5_Click(sender As Object, e As EventArgs) Handles btnItem5.Click
        ItemStartIndex = 1
        LastItemType = "Category E"
        GetItemsList(LastItemType)
    End Sub

    ''' <summary>
    ''' The cash button is enabled only when the setting holds the exact text "True"; otherwise it
    ''' keeps whatever state it had.
    ''' </summary>
    Private Sub EnableButtons()
        btnShowReport.Enabled = True
        btnCardSale.Enabled = True
        If SplashFrm.TicketsCashEnabled = "True" Then btnCashSales.Enabled = True
    End Sub

    Private Sub DisableAllButtons()
        btnShowReport.Enabled = False
        btnCardSale.Enabled = False
        btnCashSales.Enabled = False
    End Sub

    ''' <summary>
    ''' Card and report actions are turned off, while cash stays available under the same setting as
    ''' EnableButtons.
    ''' </summary>
    Private Sub DisableCardButtons()
        btnShowReport.Enabled = False
        btnCardSale.Enabled = False
        If SplashFrm.TicketsCashEnabled = "True" Then btnCashSales.Enabled = True
    End Sub

#End Region

#Region "Reprints"

    Private Sub btnReprintTicket_Click(sender As Object, e As EventArgs) Handles btnReprintTicket.Click

        Dim NewLoginFrm As PasswordForm = New PasswordForm("Password Required To Reprint The Last Receipt")
        ' Any returned row counts as a match; with several rows, the user in the last one is
        ' recorded as the authoriser.
        Dim PasswCheck As ArrayList = VerifyFinancePassword(NewLoginFrm.SecretPassword)
        Dim PassAllow As Boolean = False
        Dim AuthorisationUser As String = ""
        For Each Password In PasswCheck
            AuthorisationUser = Password(0)
            PassAllow = True
        Next
        If Not PassAllow Then
            MessageBox.Show("Invalid Password", "Information")
            Exit Sub
        End If

        Try
            ' The file's write time, to the minute, identifies which print is being repeated, so a
            ' new print written in the same minute as the last one keeps the old count.
            Dim lastprintTime As String = File.GetLastWriteTime(Application.StartupPath + "\LastPrint.txt").ToString("HH:mm")
            If SplashFrm.LastReprintTime <> lastprintTime Then
                SplashFrm.LastReprintTime = lastprintTime
                SplashFrm.LastReprintCount = 0
            End If
            ' After the block above this is always true, so every attempt adds one and the first
            ' reprint of a print makes the count 1.
            If SplashFrm.LastReprintTime = lastprintTime Then
                SplashFrm.LastReprintCount = SplashFrm.LastReprintCount + 1
            End If
            ' On the fourth attempt the file is deleted and nothing prints. A later attempt then
            ' fails to read it and says so, until the file exists again.
            If SplashFrm.LastReprintCount > 3 Then
                MessageBox.Show("You have attempted Re-Print(s) 03 Times", "Information")
                File.Delete(Application.StartupPath + "\LastPrint.txt")
                Exit Try
            End If

            Dim TicketDataToPrint As StreamReader = New StreamReader(Application.StartupPath + "\LastPrint.txt")
            Dim RawDataFromPrintTicket As String = TicketDataToPrint.ReadToEnd()
            TicketDataToPrint.Close()
            ' Any line feed left on a piece is stripped below, so lines such as "CARD" compare as
            ' bare text.
            Dim FilteredDataFromPrint As String() = RawDataFromPrintTicket.Split(Environment.NewLine)
            Dim StringCount As Integer = FilteredDataFromPrint.Count
            For rx = 0 To StringCount - 1
                FilteredDataFromPrint(rx) = FilteredDataFromPrint(rx).Replace(Chr(10), "")
            Next

            ' A clubbed print holds all tickets on one receipt; otherwise each ticket is a fixed
            ' block of lines printed on its own page.
            If SplashFrm.TicketClubbed Then
                If FilteredDataFromPrint(0) = "CARD" Then
                    ReDim DatatoRePrint(StringCount - 3)
                    For iRe = 1 To StringCount - 2
                        DatatoRePrint(iRe - 1) = FilteredDataFromPrint(iRe)
                    Next

                    ' Card item lines run from index 4 to four before the end. The third
                    ' pipe-separated field is a count, and one log entry is written per unit; a
                    ' non-numeric count throws and ends in the Catch.
                    For ik = 4 To DatatoRePrint.Count - 4
                        Dim iKL() As String = DatatoRePrint(ik).Split("|")
                        DatatoRePrint(ik) = DatatoRePrint(ik).Replace("|", " ")
                        For iKL_Counter = 1 To Convert.ToInt32(iKL(2).TrimEnd(" "))
                            LogReprint(AuthorisationUser, SplashFrm.POSID, SplashFrm.UserID, iKL(0).TrimEnd(" "), iKL(1).TrimEnd(" "))
                        Next
                    Next

                    Dim RePrintDocument_CardSale = New Printing.PrintDocument()
                    ' Height grows by 15 hundredths of an inch for each entry beyond four: ten
                    ' entries give 405 + 6 × 15 = 495.
                    Dim psize As New Printing.PaperSize("Custom Paper Size", 300, (405 + (DatatoRePrint.Count - 4) * 15))
                    RePrintDocument_CardSale.DefaultPageSettings.PaperSize = psize
                    AddHandler RePrintDocument_CardSale.PrintPage, AddressOf RePrintDocument_CardSale_PrintPage_CLUBBED
                    ' A PrintCopies of zero or less prints nothing, yet the reprint has already
                    ' been logged and counted.
                    For i As Integer = 1 To SplashFrm.PrintCopies
                        RePrintDocument_CardSale.Print()
                    Next

                Else
                    ReDim DatatoRePrint(StringCount - 3)
                    For iRe = 1 To StringCount - 2
                        DatatoRePrint(iRe - 1) = FilteredDataFromPrint(iRe)
                    Next

                    ' Cash item lines run from index 3 to two before the end and are logged the
                    ' same way as card lines.
                    For ik = 3 To DatatoRePrint.Count - 2
                        Dim iKL() As String = DatatoRePrint(ik).Split("|")
                        DatatoRePrint(ik) = DatatoRePrint(ik).Replace("|", " ")
                        For iKL_Counter = 1 To Convert.ToInt32(iKL(2).TrimEnd(" "))
                            LogReprint(AuthorisationUser, SplashFrm.POSID, SplashFrm.UserID, iKL(0).TrimEnd(" "), iKL(1).TrimEnd(" "))
                        Next
                    Next

                    Dim RePrintDocument_CashSale = New Printing.PrintDocument()
                    Dim psize As New Printing.PaperSize("Custom Paper Size", 300, (405 + (DatatoRePrint.Count - 4) * 15))
                    RePrintDocument_CashSale.DefaultPageSettings.PaperSize = psize
                    AddHandler RePrintDocument_CashSale.PrintPage, AddressOf RePrintDocument_CashSale_PrintPage_CLUBBED
                    For i As Integer = 1 To SplashFrm.PrintCopies
                        RePrintDocument_CashSale.Print()
                    Next
                End If
            Else

                'Conditional Reprint
                If FilteredDataFromPrint(0) = "CARD" Then

                    ReDim DatatoRePrint(7)
                    For i = 1 To FilteredDataFromPrint.Count - 2 Step 8

                        For iRe = 0 To 7
                            DatatoRePrint(iRe) = FilteredDataFromPrint(i + iRe)
                        Next

                        'Parse Text To Get Ticket Value And Ticket Name for Reprint Log

                        LogReprint(AuthorisationUser, SplashFrm.POSID, SplashFrm.UserID, DatatoRePrint(3).Replace("Ticket: ", ""), DatatoRePrint(4).Replace("Ticket Value: ", ""))

                        ' Each ticket gets its own document at the base page height and is printed
                        ' PrintCopies times.
                        Dim RePrintDocument_CardSale = New Printing.PrintDocument()
                        Dim psize As New Printing.PaperSize("Custom Paper Size", 300, 405)
                        RePrintDocument_CardSale.DefaultPageSettings.PaperSize = psize
                        AddHandler RePrintDocument_CardSale.PrintPage, AddressOf REPrintDocument_CardSale_PrintPage
                        For i1 As Integer = 1 To SplashFrm.PrintCopies
                            RePrintDocument_CardSale.Print()
                        Next

                    Next

                Else

                    ' Cash blocks are five lines long: with 12 pieces the bound is 10, so i takes
                    ' 1 and 6.
                    ReDim DatatoRePrint(4)
                    ' A file that is not a whole number of blocks runs past the end and stops in
                    ' the Catch. Blocks printed before that point stay printed.
                    For i = 1 To FilteredDataFromPrint.Count - 2 Step 5

                        For iRe = 0 To 4
                            DatatoRePrint(iRe) = FilteredDataFromPrint(i + iRe)
                        Next

                        'RePrint Log
                        LogReprint(AuthorisationUser, SplashFrm.POSID, SplashFrm.UserID, DatatoRePrint(2).Replace("Ticket: ", ""), DatatoRePrint(3).Replace("Ticket Value: ", ""))
                        Dim REPrintDocument_CashSale = New Printing.PrintDocument()
                        Dim psize As New Printing.PaperSize("Custom Paper Size", 300, 405)
                        REPrintDocument_CashSale.DefaultPageSettings.PaperSize = psize
                        AddHandler REPrintDocument_CashSale.PrintPage, AddressOf REPrintDocument_CashSale_PrintPage
                        For i1 As Integer = 1 To SplashFrm.PrintCopies
                            REPrintDocument_CashSale.Print()
                        Next

                    Next
                End If
            End If

        Catch ex As Exception
            ' A failed read or print says so, and the button stays for another try.
            MessageBox.Show("Reprint Failed: " & ex.Message, "Information")
            Exit Sub
        End Try

        ' The button hides after any attempt that passed the password and did not fail. A wrong
        ' password exits earlier and leaves it visible.
        btnReprintTicket.Visible = False

    End Sub

#End Region

#Region "Voucher"

    ''' <summary>
    ''' Builds a Code128 barcode unless "QR" is requested; the high error correction level applies
    ''' only to QR codes. Sizes are in pixels, and no text is drawn under the code.
    ''' </summary>
    Private Function QRBarGenerator(QRorBar As String, DataIn As String) As Image

        Dim setting As Spire.Barcode.BarcodeSettings = New Spire.Barcode.BarcodeSettings()

        setting.Type = Spire.Barcode.BarCodeType.Code128

        If QRorBar = "QR" Then
            setting.Type = Spire.Barcode.BarCodeType.QRCode
        End If

        setting.BarHeight = 43
        setting.Unit = GraphicsUnit.Pixel
        setting.AutoResize = True
        setting.BorderWidth = 0
        setting.BottomMargin = 1
        setting.LeftMargin = 1
        setting.RightMargin = 1
        setting.TopMargin = 1
        setting.ShowText = False
        setting.Data = DataIn
        setting.ResolutionType = Spire.Barcode.ResolutionType.Graphics
        setting.X = 3
        setting.ImageHeight = 33.5
        setting.ImageWidth = 33.5
        setting.QRCodeECL = Spire.Barcode.QRCodeECL.H
        Dim generator As Spire.Barcode.BarCodeGenerator = New Spire.Barcode.BarCodeGenerator(setting)
        QRBarGenerator = generator.GenerateImage()

    End Function

    ''' <summary>
    ''' Every field of the sale in progress is cleared before the voucher prompt, so a voucher
    ''' always starts a fresh sale with CashSale false.
    ''' </summary>
    Private Sub btnVoucher_Click(sender As Object, e As EventArgs) Handles btnVoucher.Click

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
        CashSale = False

        VoucherValid = 0
        btnVoucher.BackColor = Color.Transparent

        VoucherAmountPercentage = 0
        VoucherBonusPercentage = 0
        ' InputBox returns an empty string when cancelled, and that string is passed to GetVoucher
        ' unchanged.
        Voucher = InputBox("Enter Voucher No", "Voucher No")
        VoucherRemarks = InputBox("Enter Voucher Remarks", "Voucher Remarks")

        Dim VoucherData As String() = GetVoucher(Voucher)

        ' The three fields are taken by position: amount percentage, bonus percentage and expiry
        ' flag.
        VoucherAmountPercentage = VoucherData(0)
        VoucherBonusPercentage = VoucherData(1)
        VoucherExpirable = VoucherData(2)

        ' Only a positive amount percentage makes the voucher valid; a bonus percentage alone does
        ' not.
        If VoucherAmountPercentage > 0 Then
            VoucherValid = 1
            btnVoucher.BackColor = Color.Green
        End If

        If VoucherValid = 1 Then
            btnVoucher.BackColor = Color.Green
            MessageBox.Show("Voucher Valid", "Information")
        Else
            btnVoucher.BackColor = Color.Transparent
            MessageBox.Show("Invalid Voucher", "Information")
        End If

        ' Reloads the list for the category last chosen by a category button; ItemStartIndex is
        ' left as it was.
        GetItemsList(LastItemType)

    End Sub

#End Region

End Class
