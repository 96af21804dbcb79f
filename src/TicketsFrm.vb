' Runs a ticket-sales screen where ride tickets are shown eight at a time in panels, and a scanned
' card is checked before a sale is charged to it. A background worker polls SplashFrm.RFIDID every
' 200 ms and passes each new ID to the UI thread by setting txtRFIDID.Text. That text change looks
' the ID up first as a game card, which fills the balance fields and enables sale buttons, and
' then as a manager card. SplashFrm fields act as state shared with the card reader, so they are
' cleared after each read and when the form closes.
Imports System.Threading

Partial Public Class TicketsFrm
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblItemName03 As Label
    Friend WithEvents lblItemName07 As Label
    Friend WithEvents lblItemName02 As Label
    Friend WithEvents lblItemName06 As Label
    Friend WithEvents lblItemName01 As Label
    Friend WithEvents btnItem4 As Button
    Friend WithEvents btnItem3 As Button
    Friend WithEvents btnItem2 As Button
    Friend WithEvents btnItem1 As Button
    Friend WithEvents btnItemsAll As Button
    Friend WithEvents btnPlus As Button
    Friend WithEvents btnCross As Button
    Friend WithEvents btnMinus As Button
    Friend WithEvents btnReprintTicket As Button
    Friend WithEvents btnVoucher As Button
    Friend WithEvents txtNewBonus As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents lblTransactions As Label
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents btnItem5 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    ''' <summary>
    ''' Number of item panels on one page, named Item01 to Item08 with matching lblPriceNN and
    ''' lblItemNameNN labels.
    ''' </summary>
    Dim TotalItemsinView As Integer = 8
    ''' <summary>
    ''' Shared run flag for the polling loop, which keeps running only while this is non-zero.
    ''' </summary>
    Public Shared BGWRunning As Integer
    Dim SelectedItem As String
    Dim SelectedItemPrice As String
    Dim SelectedItemCount As Double
    Dim TOTALAMOUNT As Double
    Dim VoucherValid As String
    Dim VoucherAmountPercentage As String
    ''' <summary>
    ''' One-based position in the ticket list of the item shown in the first panel.
    ''' </summary>
    Dim ItemStartIndex As Integer = 1

    ''' <summary>
    ''' Last card ID reported by the worker, so the same ID is not reported again until a different
    ''' card is read.
    ''' </summary>
    Dim RFIDScanned As String

    ''' <summary>
    ''' Rebuilds the sale grid with four fixed columns: Name, Price, Quantity and Total. Users
    ''' cannot edit it, add rows or resize it.
    ''' </summary>
    Private Sub GridViewGenerator()
        GVCurrentSales.Rows.Clear()
        GVCurrentSales.Columns.Clear()

        GVCurrentSales.ColumnCount = 4
        GVCurrentSales.Columns(0).Name = "Name"
        GVCurrentSales.Columns(0).Width = 130
        GVCurrentSales.Columns(1).Name = "Price"
        GVCurrentSales.Columns(1).Width = 50
        GVCurrentSales.Columns(2).Name = "Quantity"
        GVCurrentSales.Columns(2).Width = 60
        GVCurrentSales.Columns(3).Name = "Total"
        GVCurrentSales.Columns(3).Width = 60
        GVCurrentSales.ReadOnly = True
        GVCurrentSales.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.AllCells
        GVCurrentSales.AllowUserToAddRows = False
        GVCurrentSales.RowHeadersVisible = False
        GVCurrentSales.AllowUserToResizeColumns = False
        GVCurrentSales.AllowUserToResizeRows = False
    End Sub

    Private Sub TicketsFrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Width = 984
        Height = 597
        If SplashFrm.POSReportPrint = "True" Then
            lblTotal.Visible = True
            lblTransactions.Visible = True
        Else
            lblTotal.Visible = False
            lblTransactions.Visible = False
        End If
        lblTransactions.Text = CoreFunctions.TotalPOSDayTransactions
        If SplashFrm.VoucherEnabled = "False" Then
            btnVoucher.Visible = False
        End If
        Spire.Barcode.BarcodeSettings.ApplyKey("YOUR-SPIRE-BARCODE-LICENSE-KEY")
        ' Hide every item panel first, so panels stay hidden unless GetItemsList fills them.
        For s = 1 To TotalItemsinView
            Dim itemControls() As Control = Controls.Find("Item" & s.ToString("D2"), True)
            If itemControls.Length > 0 Then
                itemControls(0).Visible = False
            End If
        Next
        DisableCardButtons()
        GridViewGenerator()
        SplashFrm.RFIDID = ""
        txtRFIDID.Text = ""
        ' The flag must be set before starting the worker, or its loop would end at once.
        BGWRunning = 1
        BGWRFIDChangeDetector.RunWorkerAsync()
        LastItemType = "ALL"
        GetItemsList(LastItemType)
        KeyPreview = True
        AddHandler KeyUp, AddressOf Me.KeyUpHandler
    End Sub

    Private Sub KeyUpHandler(o As Object, e As System.Windows.Forms.KeyEventArgs)
        ' Every key release is swallowed. F9 reveals the reprint button, A to E and X press the
        ' type buttons, and PageDown or PageUp call the two picture-box click handlers.
        e.SuppressKeyPress = True
        If e.KeyCode = Keys.F9 Then
            btnReprintTicket.Visible = True
        ElseIf e.KeyCode = Keys.A Then
            btnItem1.PerformClick()
        ElseIf e.KeyCode = Keys.B Then
            btnItem2.PerformClick()
        ElseIf e.KeyCode = Keys.C Then
            btnItem3.PerformClick()
        ElseIf e.KeyCode = Keys.D Then
            btnItem4.PerformClick()
        ElseIf e.KeyCode = Keys.E Then
            btnItem5.PerformClick()
        ElseIf e.KeyCode = Keys.X Then
            btnItemsAll.PerformClick()
        ElseIf e.KeyCode = Keys.Next Then
            PictureBox1_Click(Nothing, EventArgs.Empty)
        ElseIf e.KeyCode = Keys.Prior Then
            PictureBox2_Click(Nothing, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Fills up to eight panels with tickets of one type, starting at list position ItemStartIndex.
    ''' A valid voucher switches to the discounted list for the voucher percentage. Each list entry
    ''' holds a name, a price and a Base64 image.
    ''' </summary>
    Private Sub GetItemsList(ItemType As String)
        Dim TicketProjects As ArrayList
        If VoucherValid = 1 Then
            TicketProjects = CoreFunctions.GetDiscountedRideTicketsbyType(ItemType, VoucherAmountPercentage)
        Else
            TicketProjects = CoreFunctions.GetRideTicketsbyType(ItemType)
        End If
        Dim index As Integer = 0
        Dim TotalProjects As Integer = 0
        For Each listItem In TicketProjects
            index = index + 1
            ' Example: with ItemStartIndex 9 and 12 tickets, entries 9 to 12 fill panels 1 to 4,
            ' and panels 5 to 8 are hidden below.
            If index >= ItemStartIndex Then
                TotalProjects = TotalProjects + 1
                Dim pbox As Panel = Nothing
                Dim lblPriceLabel As Label = Nothing
                Dim lblnameLabel As Label = Nothing
                Dim PictureBytes As Bitmap = Nothing
                Dim itemControls() As Control = Controls.Find("Item" & TotalProjects.ToString("D2"), True)
                If itemControls.Length > 0 Then
                    pbox = DirectCast(itemControls(0), Panel)
                    pbox.Visible = True
                End If

                Dim priceControls() As Control = Controls.Find("lblPrice" & TotalProjects.ToString("D2"), True)
                If priceControls.Length > 0 Then
                    lblPriceLabel = DirectCast(priceControls(0), Label)
                End If

                Dim nameControls() As Control = Controls.Find("lblItemName" & TotalProjects.ToString("D2"), True)
                If nameControls.Length > 0 Then
                    lblnameLabel = DirectCast(nameControls(0), Label)
                End If

                lblnameLabel.Text = listItem(0).ToString
                ' Names longer than 16 characters get a 7.75 pt font instead of 9.75 pt so they
                ' fit the label.
                If lblnameLabel.Text.Length > 16 Then
                    lblnameLabel.Font = New Drawing.Font("Microsoft Sans Serif", 7.75, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(0, Byte))
                Else
                    lblnameLabel.Font = New Drawing.Font("Microsoft Sans Serif", 9.75, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(0, Byte))
                End If

                lblnameLabel.Visible = True
                ' If the image fails to decode, PictureBytes stays Nothing, so the panel shows no
                ' background.
                Try
                    Dim bytes As Byte() = Convert.FromBase64String(listItem(2))
                    PictureBytes = Drawing.Image.FromStream(New IO.MemoryStream(bytes))
                Catch ex As Exception
                End Try
                pbox.BackgroundImage = PictureBytes
                ' The panel Tag keeps the ticket name and the price label Tag keeps the raw price
                ' without the "Rs." prefix.
                pbox.Tag = listItem(0).ToString
                lblPriceLabel.Text = "Rs." & listItem(1).ToString
                lblPriceLabel.Tag = listItem(1).ToString

                If TotalProjects = TotalItemsinView Then
                    Exit For
                End If
            End If

        Next
        If TotalProjects > 0 Then
            For s = TotalProjects + 1 To TotalItemsinView
                Dim itemControls() As Control = Controls.Find("Item" & s.ToString("D2"), True)
                If itemControls.Length > 0 Then
                    itemControls(0).Visible = False
                End If
            Next
        Else
            ' An empty page steps the start index back one page. Example: with 8 tickets and start
            ' 9, nothing is found, so the index returns to 1 and the earlier panels stay as they
            ' were.
            ItemStartIndex = ItemStartIndex - TotalItemsinView
        End If

    End Sub

    Private Sub TicketsFrm_Closed(sender As Object, e As EventArgs) Handles Me.FormClosed
        BGWRunning = 0
    End Sub

    ''' <summary>
    ''' Clears the shared card fields and stops the worker both by its flag and by a cancel request.
    ''' </summary>
    Private Sub TicketsFrm_Closing(sender As Object, e As EventArgs) Handles Me.FormClosing
        SplashFrm.RFIDID = ""
        SplashFrm.RFIDBLOCKDATA = ""
        BGWRunning = 0
        If BGWRFIDChangeDetector.IsBusy Then
            BGWRFIDChangeDetector.CancelAsync()
        End If
    End Sub

    Private Sub BGWRFIDChangeDetector_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGWRFIDChangeDetector.DoWork
        While BGWRunning <> 0
            Thread.Sleep(200)
            ' On cancel, the shared card fields are cleared here as well, so no stale ID is left
            ' for the next reader.
            If BGWRFIDChangeDetector.CancellationPending Then
                BGWRunning = 0
                e.Cancel = True
                SplashFrm.RFIDID = ""
                SplashFrm.RFIDBLOCKDATA = ""
                Exit Sub
            End If
            ' Only IDs longer than four characters that differ from the last reported one are
            ' passed on.
            If SplashFrm.RFIDID <> RFIDScanned And SplashFrm.RFIDID.Length > 4 Then
                RFIDScanned = SplashFrm.RFIDID
                BGWRFIDChangeDetector.ReportProgress(1)
            End If
        End While
    End Sub

    ''' <summary>
    ''' Runs on the UI thread, so it can safely touch controls. It resets the selected item before
    ''' loading the new card.
    ''' </summary>
    Private Sub BGWRFIDChangeDetector_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BGWRFIDChangeDetector.ProgressChanged
        SelectedItem = ""
        SelectedItemPrice = "0"
        SelectedItemCount = 0

        ' Setting the text runs txtRFIDID_TextChanged, which looks the card up.
        txtRFIDID.Text = RFIDScanned
        SplashFrm.RFIDID = ""
    End Sub

    Private Sub txtRFIDID_TextChanged(sender As Object, e As EventArgs) Handles txtRFIDID.TextChanged
        ' Shorter text, such as the empty string set below, is ignored, so clearing the box does
        ' not start another lookup.
        If txtRFIDID.TextLength > 4 Then
            TOTALAMOUNT = 0
            Dim IsInitData As String = 0
            Dim GetCardInitData() As String
            ' Index 0 is the serial, 1 is the balance, 2 is the bonus and 3 is the expiry. An
            ' empty serial means the ID is not a game card.
            GetCardInitData = CoreFunctions.GetGameCardDetails(txtRFIDID.Text)
            If Not GetCardInitData(0) = "" Then
                txtSerial.Text = GetCardInitData(0)
                txtCurrentBalance.Text = GetCardInitData(1)
                txtNewBonus.Text = GetCardInitData(2)
                txtNewBalance.Text = txtCurrentBalance.Text
                txtExpiry.Text = GetCardInitData(3)
                EnableButtons()
                SplashFrm.RFIDID = ""
                SplashFrm.RFIDBLOCKDATA = ""
                IsInitData = 1
            End If

            ' For a game card, any sale in progress is dropped so the new card starts with an
            ' empty grid and zero total.
            If IsInitData = 1 Then
                GVCurrentSales.Rows.Clear()
                TOTALAMOUNT = 0
                Exit Sub
            End If

            Dim GetManagerInitData() As String
            ' Checked only for IDs that are not game cards. Either outcome then clears the card
            ' fields and disables the card buttons.
            GetManagerInitData = CoreFunctions.GetManagerCardDetails(txtRFIDID.Text)
            If Not GetManagerInitData(0) = "" Then
                btnReprintTicket.Visible = True
            Else
                MessageBox.Show("Card Inventory Missing", "Information")
            End If
            SplashFrm.RFIDID = ""
            SplashFrm.RFIDBLOCKDATA = ""
            txtRFIDID.Text = ""
            txtSerial.Text = ""

            GVCurrentSales.Rows.Clear()
            DisableCardButtons()
        End If
    End Sub

    Private Sub btnCardSale_Click(sender As Object, e As EventArgs) Handles btnCardSale.Click
        SplashFrm.RFIDWRITESTATUS = 0

        Dim isInteger As Integer
        ' A balance that is not a whole number is treated as 0, so the check below sees it as too
        ' low.
        If Integer.TryParse(txtCurrentBalance.Text, isInteger) = False Then
            txtCurrentBalance.Text = "0"
        End If
        If TOTALAMOUNT <= 0 Then
            Exit Sub
        End If
        ' Text and number are compared through VB conversion. Example: a balance of 100 with a
        ' total of 150 shows the low-balance message.
        If txtCurrentBalance.Text < TOTALAMOUNT Then
            MessageBox.Show("LOW BALANCE, PLEASE TAKE PAYMENT", "Information")
            Exit Sub
        End If
        If txtSerial.Text.Length > 0 And TOTALAMOUNT > 0 Then
            PopupFrm.Show()
            DisableAllButtons()
            PopupFrm.lblMessageBox.Text = "Please Tap Your Card Now"
            ' Hands the current card ID to the shared write field and starts tmrDBWrite while the
            ' popup asks for the card to be tapped.
            SplashFrm.RFIDIDWRITE = txtRFIDID.Text
            PopupFrm.Show()
            tmrDBWrite.Start()
        End If
    End Sub

End Class
