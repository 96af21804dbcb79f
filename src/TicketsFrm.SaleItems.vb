' Runs the ticket sale screen: customers pick items, set quantities and build a sale grid, and the
' screen can also print a duplicate ticket. Each item tile click stores the chosen name, price and
' a zero count in form-level fields. The quantity buttons then write price times count into
' txtAmount. Its TextChanged handler adds or updates the matching grid row, recomputes TOTALAMOUNT
' and the new balance, and zeroes the row again when the balance cannot cover it and cash sales
' are off. The cash sale button or the closing of the customer form hands the sale to tmrDBWrite,
' and the two PrintPage handlers lay out a reprint from the strings in DatatoRePrint.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.IO
Imports Spire.Barcode
Partial Public Class TicketsFrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Card layout of DatatoRePrint: indexes 0 to 2 are text lines, 3 is the code payload, 4
    ''' through Count-3 are table rows and the last two are trailing lines, so the list needs at
    ''' least 7 entries. With Count 10 the loop prints 4 to 6, then index 7 follows as the last row,
    ''' and 8 and 9 print below in Arial.
    ''' </summary>
    Private Sub RePrintDocument_CardSale_PrintPage_CLUBBED(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim MyStringHeader As String
        ' The header text is read from disk on every page, so edits to PrintHeader.txt show up on
        ' the next print without a restart.
        Dim objReaderHeader As New System.IO.StreamReader(Application.StartupPath & "\PrintHeader.txt") 'load data file
        MyStringHeader = objReaderHeader.ReadToEnd() 'put data into string for display 
        objReaderHeader.Close() 'close file afterwards

        Dim nY As Integer = 0
        e.Graphics.DrawString(MyStringHeader, New Font("Arial", 12), Brushes.Black, 0, nY + 10)
        e.Graphics.DrawString("   (DUPLICATE TICKET)", New Font("Arial", 10, FontStyle.Bold), Brushes.Black, 0, nY + 100)
        nY = nY + 15
        e.Graphics.DrawString(DatatoRePrint(0), New Font("Arial", 10), Brushes.Black, 0, nY + 100)
        e.Graphics.DrawString(DatatoRePrint(1), New Font("Arial", 10), Brushes.Black, 0, nY + 115)
        e.Graphics.DrawString(DatatoRePrint(2), New Font("Arial", 10), Brushes.Black, 0, nY + 130)
        nY = nY + 15

        ' QRorBar is compared as the text "True". A QR code is drawn as a 100 by 100 square at x
        ' 60, and any other value draws a 200 by 100 barcode at x 20.
        If SplashFrm.QRorBar = "True" Then
            e.Graphics.DrawImage(QRBarGenerator("QR", DatatoRePrint(3)), 60, nY + 140, 100, 100)
        Else
            e.Graphics.DrawImage(QRBarGenerator("BAR", DatatoRePrint(3)), 20, nY + 140, 200, 100)
        End If


        Dim YPOS As Integer = 245 'variable used to add line by line

        'following line with draw string is to print heading 
        e.Graphics.DrawString("     ITEM          PRICE QTY TOTAL", New Font("Courier New", 10, System.Drawing.FontStyle.Bold), Brushes.Black, 0, nY + YPOS)


        ' Each table row steps YPOS by 15 and is drawn at nY + YPOS, so the first row sits at y
        ' 290.
        For i As Integer = 4 To DatatoRePrint.Count() - 4
            YPOS = YPOS + 15
            e.Graphics.DrawString(DatatoRePrint(i), New Font("Courier New", 9, System.Drawing.FontStyle.Bold), Brushes.Black, 0, nY + YPOS)
        Next
        YPOS = YPOS + 15
        e.Graphics.DrawString(DatatoRePrint(DatatoRePrint.Count() - 3), New Font("Courier New", 9, System.Drawing.FontStyle.Bold), Brushes.Black, 0, nY + YPOS)

        ' nY drops its offset of 30 here, so the trailing lines start at YPOS + 45. That is 15
        ' below the last table row, which was drawn at 30 + YPOS.
        nY = YPOS + 15
        nY = nY + 15
        nY = nY + 15
        e.Graphics.DrawString(DatatoRePrint(DatatoRePrint.Count() - 2), New Font("Arial", 10), Brushes.Black, 0, nY)
        nY = nY + 15
        e.Graphics.DrawString(DatatoRePrint(DatatoRePrint.Count() - 1), New Font("Arial", 10), Brushes.Black, 0, nY)
        nY = nY + 15

        'following is to print footer
        Dim ObjFooterData As New System.IO.StreamReader(Application.StartupPath & "\PrintFooter.txt") 'load data file
        ' MyStringHeader is reused to hold the footer text.
        MyStringHeader = ObjFooterData.ReadToEnd() 'put data into string for display 
        ObjFooterData.Close()


        e.Graphics.DrawString(MyStringHeader, New Font("Arial", 12), Brushes.Black, 0, nY)
        ' The footer block is given 90 units of height before the final credit line.
        nY = nY + 90

        e.Graphics.DrawString("Powered by: LORROLIX.example", New Font("Arial", 7), Brushes.Black, 0, nY)

    End Sub


    ''' <summary>
    ''' Cash layout of DatatoRePrint: indexes 0 and 1 are text lines, 2 is the code payload, and
    ''' every entry from 3 to the end is a table row, so at least 4 entries are needed. With Count 6
    ''' the loop prints 3 and 4, and index 5 follows as the last row.
    ''' </summary>
    Private Sub RePrintDocument_CashSale_PrintPage_CLUBBED(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim MyStringHeader As String
        Dim objReaderHeader As New System.IO.StreamReader(Application.StartupPath & "\PrintHeader.txt") 'load data file
        MyStringHeader = objReaderHeader.ReadToEnd() 'put data into string for display 
        objReaderHeader.Close() 'close file afterwards

        Dim nY As Integer = 0
        e.Graphics.DrawString(MyStringHeader, New Font("Arial", 12), Brushes.Black, 0, nY + 10)
        e.Graphics.DrawString("   (DUPLICATE TICKET)", New Font("Arial", 10, FontStyle.Bold), Brushes.Black, 0, nY + 100)
        ' nY is raised only once here, so the image starts at y 155 and the heading at 15 + 245 =
        ' 260. That is 15 higher than on the card ticket.
        nY = nY + 15
        e.Graphics.DrawString(DatatoRePrint(0), New Font("Arial", 10), Brushes.Black, 0, nY + 100)
        e.Graphics.DrawString(DatatoRePrint(1), New Font("Arial", 10), Brushes.Black, 0, nY + 115)

        If SplashFrm.QRorBar = "True" Then
            e.Graphics.DrawImage(QRBarGenerator("QR", DatatoRePrint(2)), 60, nY + 140, 100, 100)
        Else
            e.Graphics.DrawImage(QRBarGenerator("BAR", DatatoRePrint(2)), 20, nY + 140, 200, 100)
        End If


        Dim YPOS As Integer = 245 'variable used to add line by line

        'following line with draw string is to print heading 
        e.Graphics.DrawString("     ITEM          PRICE QTY TOTAL", New Font("Courier New", 10, System.Drawing.FontStyle.Bold), Brushes.Black, 0, nY + YPOS)


        For i As Integer = 3 To DatatoRePrint.Count() - 2
            YPOS = YPOS + 15
            e.Graphics.DrawString(DatatoRePrint(i), New Font("Courier New", 9, System.Drawing.FontStyle.Bold), Brushes.Black, 0, nY + YPOS)
        Next
        YPOS = YPOS + 15
        e.Graphics.DrawString(DatatoRePrint(DatatoRePrint.Count() - 1), New Font("Courier New", 9, System.Drawing.FontStyle.Bold), Brushes.Black, 0, nY + YPOS)

        ' The footer goes 15 below the last row, which was drawn at nY + YPOS with nY 15.
        nY = YPOS + 30


        'following is to print footer
        Dim ObjFooterData As New System.IO.StreamReader(Application.StartupPath & "\PrintFooter.txt") 'load data file
        MyStringHeader = ObjFooterData.ReadToEnd() 'put data into string for display 
        ObjFooterData.Close()


        e.Graphics.DrawString(MyStringHeader, New Font("Arial", 12), Brushes.Black, 0, nY)
        nY = nY + 90

        e.Graphics.DrawString("Powered by: LORROLIX.example", New Font("Arial", 7), Brushes.Black, 0, nY)

    End Sub

    ''' <summary>
    ''' Backspace on the card button sends focus back to the amount box.
    ''' </summary>
    Private Sub btnCardSale_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles btnCardSale.KeyDown

        If e.KeyData = Keys.Back Then
            txtAmount.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The item-select guard means these quantity buttons do nothing until an item tile or grid row
    ''' is chosen.
    ''' </summary>
    Private Sub btnAmt0_Click(sender As Object, e As EventArgs) Handles btnAmt0.Click
        If SelectedItem = "" Then
            Exit Sub
        End If
        SelectedItemCount = 0
        ' Setting Text to the value it already holds raises no TextChanged, so the handler is
        ' called directly to push the zero count into the grid.
        If txtAmount.Text = 0 Then
            txtAmount_TextChanged(sender, e)
            Exit Sub
        End If


        txtAmount.Text = 0
    End Sub
    Private Sub btnQty1_Click(sender As Object, e As EventArgs) Handles btnQty1.Click
        If SelectedItem = "" Then
            Exit Sub
        End If

        ' Counts add up across clicks. For example, at price 2.5 one click here and one on btnQty3
        ' give count 4 and an amount of 10. The equality check below compares the text with a
        ' number through VB's loose conversion.
        SelectedItemCount += 1
        If txtAmount.Text = SelectedItemPrice * SelectedItemCount Then
            txtAmount_TextChanged(sender, e)
            Exit Sub
        End If

        txtAmount.Text = (SelectedItemPrice * SelectedItemCount)
    End Sub

    Private Sub btnQty3_Click(sender As Object, e As EventArgs) Handles btnQty3.Click
        If SelectedItem = "" Then
            Exit Sub
        End If

        SelectedItemCount += 3

        If txtAmount.Text = SelectedItemPrice * SelectedItemCount Then
            txtAmount_TextChanged(sender, e)
            Exit Sub
        End If


        txtAmount.Text = (SelectedItemPrice * SelectedItemCount)
    End Sub

    Private Sub btnQty5_Click(sender As Object, e As EventArgs) Handles btnQty5.Click
        If SelectedItem = "" Then
            Exit Sub
        End If

        SelectedItemCount += 5
        If txtAmount.Text = SelectedItemPrice * SelectedItemCount Then
            txtAmount_TextChanged(sender, e)
            Exit Sub
        End If

        txtAmount.Text = (SelectedItemPrice * SelectedItemCount)
    End Sub

    ''' <summary>
    ''' Central recalculation point: every change of txtAmount syncs the selected item's row,
    ''' TOTALAMOUNT, txtNewBalance and lblTotalAmount.
    ''' </summary>
    Private Sub txtAmount_TextChanged(sender As Object, e As EventArgs) Handles txtAmount.TextChanged

        ' Writing "0" raises this event again, and that nested call does the grid work with a zero
        ' amount.
        If txtAmount.Text = "" Then
            txtAmount.Text = "0"
            Exit Sub
        End If

        If GVCurrentSales.Columns.Count = 0 Then
            GridViewGenerator()
        End If

        ' Only whole-number text passes Int32.TryParse. Anything else, including "12.50", is
        ' replaced with "0" before the comparisons below.
        If Not Int32.TryParse(txtCurrentBalance.Text, 0) Then
            txtCurrentBalance.Text = "0"
        End If

        If txtCurrentBalance.Text >= TOTALAMOUNT Or CBool(SplashFrm.TicketsCashEnabled) Then
            Dim bolAddItems As Boolean = False
            If GVCurrentSales.Rows.Count > 0 Then
                ' A row matches only on both name and price, so the same name at a different price
                ' gets its own row.
                For Each row As DataGridViewRow In GVCurrentSales.Rows

                    If (Convert.ToString(row.Cells(0).Value)) = SelectedItem Then
                        If (Convert.ToString(row.Cells(1).Value)) = SelectedItemPrice Then
                            row.Cells(2).Value = SelectedItemCount
                            row.Cells(3).Value = txtAmount.Text
                            bolAddItems = True
                        End If
                    End If
                Next
                If bolAddItems = False Then
                    GVCurrentSales.Rows.Add(SelectedItem, SelectedItemPrice, SelectedItemCount, txtAmount.Text)
                End If

            Else
                GVCurrentSales.Rows.Add(SelectedItem, SelectedItemPrice, SelectedItemCount, txtAmount.Text)
            End If


            ' The total is always rebuilt from column 3 of every row rather than adjusted
            ' incrementally.
            TOTALAMOUNT = 0
            For Each row As DataGridViewRow In GVCurrentSales.Rows
                TOTALAMOUNT += row.Cells(3).Value
            Next


            txtNewBalance.Text = Convert.ToDecimal(txtCurrentBalance.Text) - TOTALAMOUNT
            lblTotalAmount.Text = "Total: " & TOTALAMOUNT.ToString
        End If

        If txtCurrentBalance.Text < TOTALAMOUNT And Not CBool(SplashFrm.TicketsCashEnabled) Then
            SelectedItemCount = 0
            For Each row As DataGridViewRow In GVCurrentSales.Rows
                If (Convert.ToString(row.Cells(0).Value)) = SelectedItem Then
                    If (Convert.ToString(row.Cells(1).Value)) = SelectedItemPrice Then
                        ' The row stays in the grid with quantity and total 0 instead of being
                        ' removed.
                        row.Cells(2).Value = 0
                        row.Cells(3).Value = 0
                    End If
                End If
            Next
            If txtAmount.Text <> "0" Then
                MessageBox.Show("Balance Low", "Information")
            End If

            txtAmount.Text = 0

            TOTALAMOUNT = 0
            For Each row As DataGridViewRow In GVCurrentSales.Rows
                TOTALAMOUNT += row.Cells(3).Value
            Next

            txtNewBalance.Text = Convert.ToDecimal(txtCurrentBalance.Text) - TOTALAMOUNT
            lblTotalAmount.Text = "Total: " & TOTALAMOUNT.ToString
        End If


    End Sub

    ''' <summary>
    ''' Each tile stores the item name from its Tag and the price from the price label's Tag, then
    ''' resets the count so quantity buttons start from zero. Clearing the grid selection keeps
    ''' btnCross from removing a previously clicked row. The clicked tile gets the 3D border and the
    ''' other seven get a single border.
    ''' </summary>
    Private Sub Item01_Click(sender As Object, e As EventArgs) Handles lblPrice01.Click, Item01.Click, lblItemName01.Click
        SelectedItem = Item01.Tag
        SelectedItemPrice = lblPrice01.Tag
        SelectedItemCount = 0
        GVCurrentSales.ClearSelection()
        Item01.BorderStyle = BorderStyle.Fixed3D
        Item02.BorderStyle = BorderStyle.FixedSingle
        Item03.BorderStyle = BorderStyle.FixedSingle
        Item04.BorderStyle = BorderStyle.FixedSingle
        Item05.BorderStyle = BorderStyle.FixedSingle
        Item06.BorderStyle = BorderStyle.FixedSingle
        Item07.BorderStyle = BorderStyle.FixedSingle
        Item08.BorderStyle = BorderStyle.FixedSingle
    End Sub

    ''' <summary>
    ''' Same as Item01_Click for the second tile.
    ''' </summary>
    Private Sub Item02_Click(sender As Object, e As EventArgs) Handles Item02.Click, lblPrice02.Click, lblItemName02.Click

        SelectedItem = Item02.Tag
        SelectedItemPrice = lblPrice02.Tag
        SelectedItemCount = 0
        GVCurrentSales.ClearSelection()
        Item01.BorderStyle = BorderStyle.FixedSingle
        Item02.BorderStyle = BorderStyle.Fixed3D
        Item03.BorderStyle = BorderStyle.FixedSingle
        Item04.BorderStyle = BorderStyle.FixedSingle
        Item05.BorderStyle = BorderStyle.FixedSingle
        Item06.BorderStyle = BorderStyle.FixedSingle
        Item07.BorderStyle = BorderStyle.FixedSingle
        Item08.BorderStyle = BorderStyle.FixedSingle
    End Sub

    Private Sub Item03_Click(sender As Object, e As EventArgs) Handles Item03.Click, lblPrice03.Click, lblItemName03.Click
        SelectedItem = Item03.Tag
        SelectedItemPrice = lblPrice03.Tag
        SelectedItemCount = 0
        GVCurrentSales.ClearSelection()
        Item01.BorderStyle = BorderStyle.FixedSingle
        Item02.BorderStyle = BorderStyle.FixedSingle
        Item03.BorderStyle = BorderStyle.Fixed3D
        Item04.BorderStyle = BorderStyle.FixedSingle
        Item05.BorderStyle = BorderStyle.FixedSingle
        Item06.BorderStyle = BorderStyle.FixedSingle
        Item07.BorderStyle = BorderStyle.FixedSingle
        Item08.BorderStyle = BorderStyle.FixedSingle
    End Sub

    Private Sub Item04_Click(sender As Object, e As EventArgs) Handles Item04.Click, lblPrice04.Click, lblItemName04.Click
        SelectedItem = Item04.Tag
        SelectedItemPrice = lblPrice04.Tag
        SelectedItemCount = 0
        GVCurrentSales.ClearSelection()
        Item01.BorderStyle = BorderStyle.FixedSingle
        Item02.BorderStyle = BorderStyle.FixedSingle
        Item03.BorderStyle = BorderStyle.FixedSingle
        Item04.BorderStyle = BorderStyle.Fixed3D
        Item05.BorderStyle = BorderStyle.FixedSingle
        Item06.BorderStyle = BorderStyle.FixedSingle
        Item07.BorderStyle = BorderStyle.FixedSingle
        Item08.BorderStyle = BorderStyle.FixedSingle
    End Sub

    Private Sub Item05_Click(sender As Object, e As EventArgs) Handles Item05.Click, lblPrice05.Click, lblItemName05.Click
        SelectedItem = Item05.Tag
        SelectedItemPrice = lblPrice05.Tag
        SelectedItemCount = 0
        GVCurrentSales.ClearSelection()
        Item01.BorderStyle = BorderStyle.FixedSingle
        Item02.BorderStyle = BorderStyle.FixedSingle
        Item03.BorderStyle = BorderStyle.FixedSingle
        Item04.BorderStyle = BorderStyle.FixedSingle
        Item05.BorderStyle = BorderStyle.Fixed3D
        Item06.BorderStyle = BorderStyle.FixedSingle
        Item07.BorderStyle = BorderStyle.FixedSingle
        Item08.BorderStyle = BorderStyle.FixedSingle
    End Sub

    Private Sub Item06_Click(sender As Object, e As EventArgs) Handles Item06.Click, lblPrice06.Click, lblItemName06.Click
        SelectedItem = Item06.Tag
        SelectedItemPrice = lblPrice06.Tag
        SelectedItemCount = 0
        GVCurrentSales.ClearSelection()
        Item01.BorderStyle = BorderStyle.FixedSingle
        Item02.BorderStyle = BorderStyle.FixedSingle
        Item03.BorderStyle = BorderStyle.FixedSingle
        Item04.BorderStyle = BorderStyle.FixedSingle
        Item05.BorderStyle = BorderStyle.FixedSingle
        Item06.BorderStyle = BorderStyle.Fixed3D
        Item07.BorderStyle = BorderStyle.FixedSingle
        Item08.BorderStyle = BorderStyle.FixedSingle
    End Sub

    Private Sub Item07_Click(sender As Object, e As EventArgs) Handles Item07.Click, lblPrice07.Click, lblItemName07.Click
        SelectedItem = Item07.Tag
        SelectedItemPrice = lblPrice07.Tag
        SelectedItemCount = 0
        GVCurrentSales.ClearSelection()
        Item01.BorderStyle = BorderStyle.FixedSingle
        Item02.BorderStyle = BorderStyle.FixedSingle
        Item03.BorderStyle = BorderStyle.FixedSingle
        Item04.BorderStyle = BorderStyle.FixedSingle
        Item05.BorderStyle = BorderStyle.FixedSingle
        Item06.BorderStyle = BorderStyle.FixedSingle
        Item07.BorderStyle = BorderStyle.Fixed3D
        Item08.BorderStyle = BorderStyle.FixedSingle
    End Sub

    Private Sub Item08_Click(sender As Object, e As EventArgs) Handles Item08.Click, lblPrice08.Click, lblItemName08.Click
        SelectedItem = Item08.Tag
        SelectedItemPrice = lblPrice08.Tag
        SelectedItemCount = 0
        GVCurrentSales.ClearSelection()
        Item01.BorderStyle = BorderStyle.FixedSingle
        Item02.BorderStyle = BorderStyle.FixedSingle
        Item03.BorderStyle = BorderStyle.FixedSingle
        Item04.BorderStyle = BorderStyle.FixedSingle
        Item05.BorderStyle = BorderStyle.FixedSingle
        Item06.BorderStyle = BorderStyle.FixedSingle
        Item07.BorderStyle = BorderStyle.FixedSingle
        Item08.BorderStyle = BorderStyle.Fixed3D
    End Sub

    ''' <summary>
    ''' Pages forward by one view's worth of items and reloads the last category. The start index
    ''' has no upper limit here.
    ''' </summary>
    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click
        ItemStartIndex += TotalItemsinView
        GetItemsList(LastItemType)
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        ' Example: with 8 items per view, a start of 9 goes back to 1, and a start of 1 would go
        ' to -7, so it is clamped to 1.
        ItemStartIndex -= TotalItemsinView
        If ItemStartIndex < 1 Then
            ItemStartIndex = 1
        End If
        GetItemsList(LastItemType)
    End Sub

    Private Sub btnCashSales_Click(sender As Object, e As EventArgs) Handles btnCashSales.Click
        ' Nothing happens with an empty grid and a zero total.
        If TOTALAMOUNT > 0 Or GVCurrentSales.Rows.Count > 0 Then
            ' When registration is on, the sale is deferred until the customer form closes, and
            ' Customers_FormClosed then runs the same steps as below.
            If SplashFrm.DefaultCustomerRegistration = "True" Then
                ShowAddCustomersPanel()
                Exit Sub
            End If
            CashSale = True
            PopupFrm.Show()
            DisableAllButtons()
            PopupFrm.lblMessageBox.Text = "Please Wait"
            ' The card ID is passed through SplashFrm.RFIDIDWRITE, and the rest of the sale is
            ' left to the tick of tmrDBWrite.
            SplashFrm.RFIDIDWRITE = txtRFIDID.Text
            PopupFrm.Show()
            tmrDBWrite.Start()
        End If

    End Sub
    Private Sub ShowAddCustomersPanel()
        ' ToList takes a copy, so closing hosted forms does not change the collection being looped
        ' over. If a customer form is already hosted, the method returns and it stays the only
        ' one. Any forms met before it in the loop have already been closed by then.
        For Each HostedForm As Form In Panel1.Controls.OfType(Of Form)().ToList()
            If HostedForm.Name = "CustomersADDFrm" Then
                Exit Sub
            Else
                HostedForm.Close()
            End If
        Next

        Dim CustomersFrms As New CustomersADDFrm
        AddHandler CustomersFrms.FormClosed, AddressOf Customers_FormClosed
        ' The form must be non-top-level before it can be added to Panel1 as a child control.
        CustomersFrms.TopLevel = False
        CustomersFrms.Dock = DockStyle.Fill
        Panel1.Controls.Add(CustomersFrms)

        CustomersFrms.Show()

        If SplashFrm.DefaultCustomerRegistration = "True" Then
            Panel1.Visible = True
        End If
    End Sub


    ''' <summary>
    ''' Whichever way the customer form is closed, the cash sale proceeds.
    ''' </summary>
    Private Sub Customers_FormClosed(sender As Object, e As FormClosedEventArgs)
        Panel1.Visible = False
        CashSale = True
        PopupFrm.Show()
        DisableAllButtons()
        PopupFrm.lblMessageBox.Text = "Please Wait"
        SplashFrm.RFIDIDWRITE = txtRFIDID.Text
        PopupFrm.Show()

        tmrDBWrite.Start()
    End Sub
    Private Sub btnShowReport_Click(sender As Object, e As EventArgs) Handles btnShowReport.Click
        ' A visible popup is closed first, so Show opens it afresh after RFIDID is set.
        If ReportsPopup.Visible Then
            ReportsPopup.Close()
        End If
        ReportsPopup.RFIDID = txtRFIDID.Text
        ReportsPopup.Show()
    End Sub

    ''' <summary>
    ''' Bound to both CellContentClick and CellClick, so a click can run this twice with the same
    ''' result. Loading the row's name, price and count lets the quantity buttons edit that row,
    ''' since TextChanged matches rows by name and price. A header click gives RowIndex -1 and
    ''' throws, and the empty Catch ignores it, as it does an empty cell.
    ''' </summary>
    Private Sub GVCurrentSales_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles GVCurrentSales.CellContentClick, GVCurrentSales.CellClick
        Try
            GVCurrentSales.Rows(e.RowIndex).Selected = True
            SelectedItem = GVCurrentSales.Rows(e.RowIndex).Cells(0).Value.ToString()
            SelectedItemPrice = GVCurrentSales.Rows(e.RowIndex).Cells(1).Value.ToString()
            SelectedItemCount = GVCurrentSales.Rows(e.RowIndex).Cells(2).Value.ToString()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnCross_Click(sender As Object, e As EventArgs) Handles btnCross.Click

        SelectedItemCount = 0
        txtAmount.Text = ""
        txtAmount.Text = "0"
        SelectedItem = ""
        SelectedItemPrice = "0"


        ' Removal does not recompute TOTALAMOUNT. A row selected by clicking it in the grid was
        ' already zeroed above, so the total stays correct for it.
        For Each row As DataGridViewRow In GVCurrentSales.SelectedRows
            GVCurrentSales.Rows.Remove(row)
        Next

        GVCurrentSales.Refresh()
        GVCurrentSales.ClearSelection()
    End Sub

    Private Sub btnMinus_Click(sender As Object, e As EventArgs) Handles btnMinus.Click
        ' The count never goes below zero. For example, at price 4 a count of 3 becomes 2 and the
        ' amount 8.
        If SelectedItemCount < 1 Then
            Exit Sub
        End If

        SelectedItemCount -= 1
        txtAmount.Text = SelectedItemPrice * SelectedItemCount
    End Sub

    Private Sub btnPlus_Click(sender As Object, e As EventArgs) Handles btnPlus.Click
        SelectedItemCount += 1
        txtAmount.Text = SelectedItemPrice * SelectedItemCount
    End Sub

    ''' <summary>
    ''' Both category buttons restart at the first item and record LastItemType so the paging arrows
    ''' reload the same list.
    ''' </summary>
    Private Sub btnItemsAll_Click(sender As Object, e As EventArgs) Handles btnItemsAll.Click
        ItemStartIndex = 1
        LastItemType = "ALL"
        GetItemsList("ALL")
    End Sub

    Private Sub btnItem1_Click(sender As Object, e As EventArgs) Handles btnItem1.Click
        ItemStartIndex = 1
        LastItemType = "Category A"
        GetItemsList(LastItemType)
    End Sub


End Class
