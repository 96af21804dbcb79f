''' <summary>
''' Closes the till. On load it shows the expected balance from POSTransactionSummary, and the user
''' types a closing balance that may hold only digits. The close is done through CloseTill, either
''' when POSLogin accepts a card or, with manual login, when F1 is pressed. A background worker
''' polls the shared SplashFrm.RFIDID every 200 ms and reports each new value. The UI thread puts
''' that value into txtRFIDID, whose TextChanged handler checks it and closes the till. Every close
''' path clears the card fields in SplashFrm, stops the worker through BGWRunning and closes the
''' form, whose FormClosing handler shows TillOpenFrm.
''' </summary>
Public Class TillCloseFrm
    ''' <summary>
    ''' Shared flag the worker loop tests on each pass. Any nonzero value keeps it polling, and 0
    ''' ends it after the current 200 ms sleep.
    ''' </summary>
    Public Shared BGWRunning As Integer
    ''' <summary>
    ''' Last card value the worker accepted. The worker reports only when SplashFrm.RFIDID differs
    ''' from it, so one swipe is reported once.
    ''' </summary>
    Private RFIDScanned As String = ""
    Private Sub TillCloseFrm_Closed(sender As Object, e As EventArgs) Handles Me.FormClosed
        BGWRunning = 0
    End Sub
    Private Sub TillCloseFrm_Closing(sender As Object, e As EventArgs) Handles Me.FormClosing
        ' Clears the card fields first so that no card value read while this form was open is left
        ' behind in SplashFrm.
        SplashFrm.RFIDID = ""
        SplashFrm.RFIDBLOCKDATA = ""

        BGWRunning = 0
        ' The worker reacts to CancelAsync on its next pass, when it checks CancellationPending.
        If BGWRFIDChangeDetector.IsBusy Then
            BGWRFIDChangeDetector.CancelAsync()
        End If

        TillOpenFrm.Show()
    End Sub
    Private Sub TillCloseFrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Width = 445
        Me.Height = 262
        roundCorners(Me)
        If (SplashFrm.POSReportPrint = "True") Then
            btnPrintClosingReport.Visible = True
        Else
            btnPrintClosingReport.Visible = False
        End If
        ' Must be set before RunWorkerAsync, or the Do While loop would test 0 and return at once.
        BGWRunning = 1
        BGWRFIDChangeDetector.RunWorkerAsync()
        ' Index 0 becomes SplashFrm.TillOpen and index 1 is shown as the expected balance,
        ' converted from Double to text.
        Dim TillStatusSummary() As Double = POSTransactionSummary()
        txtExpectedBalance.Text = TillStatusSummary(1)
        SplashFrm.TillOpen = TillStatusSummary(0)
        txtClosingBalance.Focus()
        ' KeyPreview lets the form's KeyUp see F1 even while a text box has the focus.
        KeyPreview = True
        AddHandler KeyUp, AddressOf KeyUpHandler
    End Sub
    Private Sub KeyUpHandler(o As Object, e As KeyEventArgs)

        e.SuppressKeyPress = True
        ' SplashFrm.RFIDID holds POSMAC only while CloseTill runs, then it is cleared. RFIDScanned
        ' holds it too, so that the worker does not take it for a card.
        If e.KeyCode = Keys.F1 And SplashFrm.ManualLogin Then
            ' Same check as the card path: the till cannot be closed without a closing balance.
            If (txtClosingBalance.Text = "") Then
                MessageBox.Show("Please Enter Closing Balance", "Information")
                Exit Sub
            End If
            RFIDScanned = SplashFrm.POSMAC
            SplashFrm.RFIDID = SplashFrm.POSMAC
            CloseTill(txtExpectedBalance.Text, txtClosingBalance.Text)
            ' Replaces the till value set from the summary on load with the amount just entered.
            SplashFrm.TillOpen = txtClosingBalance.Text
            SplashFrm.RFIDID = ""
            SplashFrm.RFIDBLOCKDATA = ""

            BGWRunning = 0
            If BGWRFIDChangeDetector.IsBusy Then
                BGWRFIDChangeDetector.CancelAsync()
            End If
            Me.Close()

        End If

    End Sub
    ''' <summary>
    ''' Runs off the UI thread, so it only compares shared fields and passes changes to the UI
    ''' through ReportProgress. Cancellation is checked before the card test on each pass. Example:
    ''' RFIDScanned is empty and RFIDID becomes a 10-character value; it differs and 10 &gt; 4, so
    ''' the value is stored and progress is raised. The next pass finds RFIDID equal to RFIDScanned,
    ''' or cleared to length 0, and reports nothing.
    ''' </summary>
    Private Sub BGWRFIDChangeDetector_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGWRFIDChangeDetector.DoWork
        Do While BGWRunning
            Threading.Thread.Sleep(200)
            If BGWRFIDChangeDetector.CancellationPending Then
                BGWRunning = 0
                e.Cancel = True
                SplashFrm.RFIDID = ""
                SplashFrm.RFIDBLOCKDATA = ""

                Exit Sub
            ElseIf SplashFrm.RFIDID <> RFIDScanned And SplashFrm.RFIDID.Length > 4 Then
                RFIDScanned = SplashFrm.RFIDID
                BGWRFIDChangeDetector.ReportProgress(1)
            End If
        Loop
    End Sub
    Private Sub BGWRFIDChangeDetector_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BGWRFIDChangeDetector.ProgressChanged
        ' Runs on the UI thread. Setting the text raises txtRFIDID_TextChanged, which checks the
        ' card and closes the till.
        txtRFIDID.Text = RFIDScanned
        ' Clearing the shared value lets the worker wait for the next read. RFIDScanned still
        ' holds the value until a refusal clears it.
        SplashFrm.RFIDID = ""

    End Sub
    Private Sub txtRFIDID_TextChanged(sender As Object, e As EventArgs) Handles txtRFIDID.TextChanged
        ' Uses the same more-than-4-characters rule as the worker. Clearing the text below raises
        ' this handler again, but with length 0 it does nothing. A refused card is forgotten, so
        ' that the same card can be swiped again.
        If txtRFIDID.TextLength > 4 Then
            If (txtClosingBalance.Text = "") Then
                MessageBox.Show("Please Enter Closing Balance", "Information")
                SplashFrm.RFIDID = ""
                RFIDScanned = ""
                txtRFIDID.Text = ""
                Exit Sub
            ElseIf POSLogin(txtRFIDID.Text)(0) = "" Then
                MessageBox.Show("Invalid Card Please Try Again", "Information")
                SplashFrm.RFIDID = ""
                RFIDScanned = ""
                txtRFIDID.Text = ""
                Exit Sub
            End If
            ' Same close sequence as the F1 path in KeyUpHandler.
            CloseTill(txtExpectedBalance.Text, txtClosingBalance.Text)
            SplashFrm.TillOpen = txtClosingBalance.Text
            SplashFrm.RFIDID = ""
            SplashFrm.RFIDBLOCKDATA = ""

            BGWRunning = 0
            If BGWRFIDChangeDetector.IsBusy Then
                BGWRFIDChangeDetector.CancelAsync()
            End If
            Me.Close()
        End If
    End Sub

    Private Sub btnPrintClosingReport_Click(sender As Object, e As EventArgs) Handles btnPrintClosingReport.Click
        ' NFCPause stays True for the whole print loop and is reset only after the last copy.
        SplashFrm.NFCPause = True

        Dim doc As New System.Drawing.Printing.PrintDocument()
        ' PaperSize is in hundredths of an inch, so the page is 3 inches wide and 30 inches long.
        Dim size As New System.Drawing.Printing.PaperSize("Custom Paper Size", 300, 3000)
        doc.DefaultPageSettings.PaperSize = size
        ' A new PrintDocument is made for each click. Each Print call runs
        ' PrintDocument1_PrintPage again, which queries the data again and shows its message box
        ' once per copy.
        AddHandler doc.PrintPage, AddressOf PrintDocument1_PrintPage
        Dim I As Integer
        ' With PrintCopies at 0 or less, the loop prints nothing.
        For I = 1 To SplashFrm.PrintCopies
            doc.Print()
        Next
        SplashFrm.NFCPause = False

    End Sub
    ''' <summary>
    ''' Draws the receipt from the top down, moving YPosition by fixed steps: 10 before the header,
    ''' 70 for the header block, 15 for each small line and 25 for each large line. Rule lines run
    ''' the full page width.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim Width As Single = (e.PageBounds).Width

        Dim x1 As Single
        Dim y1 As Single
        x1 = 0
        y1 = 0
        Dim ReportPOSDaySummaryArray As String() = TotalPOSDayTransactionsSummary()

        Dim SaleAmount As String = ReportPOSDaySummaryArray(0)
        Dim NoOfTransactions As String = ReportPOSDaySummaryArray(1)
        Dim NewCardIssue As String = "0"
        Dim TicketsIssued As String = "0"
        Dim StatementDate As Date
        ' Compares zero-padded 24-hour "HH:mm" strings, which sort like times. Example: with
        ' StartTime "09:00" at 02:30, "02:30" lies between "00:00" and "09:00", so the previous
        ' day is used.
        If (CorrectedNow.ToString("HH:mm") > "00:00" And CorrectedNow.ToString("HH:mm") < SplashFrm.StartTime) Then
            StatementDate = CorrectedNow.AddDays(-1) 'Before the business day starts, report the previous day.
        Else
            StatementDate = CorrectedNow
        End If
        ' Run this Query to get The New Card Issue
        For Each rowReport1 In ReportDailySalesSummary(StatementDate.ToString("yyyy-MM-dd") + " " + SplashFrm.StartTime, (StatementDate.AddDays(SplashFrm.DaysToAdd)).ToString("yyyy-MM-dd") + " " + SplashFrm.EndTime, SplashFrm.POSID)

            ' If both rows are present, their counts are added.
            If (rowReport1(0).ToString = "New Card Issue" Or rowReport1(0).ToString = "Voucher New Card Issue") Then 'New Card Issue Or Voucher New Card Issue   
                ' Keeps a running sum through CInt. Example: counts of 3 and 2 give "5".
                NewCardIssue = (CInt(NewCardIssue) + CInt(rowReport1(1))).ToString
            ElseIf (rowReport1(0).ToString = "Tickets Sold") Then
                ' Tickets are assigned, not added, so the last matching row wins.
                TicketsIssued = rowReport1(1).ToString

            End If
        Next

        ''-------header
        Dim sr As New System.IO.StreamReader(Application.StartupPath & "\PrintHeader.txt")
        ' The whole header file is drawn as one string, and a multi-line header must fit in the 70
        ' units left before the rule line.
        Dim ReportHeader As String = sr.ReadToEnd()
        sr.Close()
        Dim YPosition As Integer = 0
        YPosition = YPosition + 10
        Dim newFont As Font = New Drawing.Font("Arial", 12)
        e.Graphics.DrawString(ReportHeader, newFont, Brushes.Black, x1, YPosition)
        YPosition = YPosition + 70
        e.Graphics.DrawLine(New Pen(Color.Black, 2), x1, YPosition, Width, YPosition)
        YPosition = YPosition + 2
        e.Graphics.DrawString(("Printed on: " & vbTab & CorrectedNow.ToString("yyyy-MM-dd HH:mm")), New Font("Arial", 9), Brushes.Black, (x1), YPosition)
        YPosition = YPosition + 15
        e.Graphics.DrawString(("Statement Date:" & vbTab & StatementDate.ToString("yyyy-MM-dd")), New Font("Arial", 9), Brushes.Black, (x1), YPosition)
        YPosition = YPosition + 15
        e.Graphics.DrawString(("POS Sale:" & vbTab & "Rs. " & SaleAmount), New Font("Arial", 9), Brushes.Black, (x1), YPosition)
        YPosition = YPosition + 15
        e.Graphics.DrawString(("POS Name: " & vbTab & SplashFrm.POSName), New Font("Arial", 9), Brushes.Black, (x1), YPosition)
        YPosition = YPosition + 25
        e.Graphics.DrawString(("     TRANSACTIONS: " & vbTab & NoOfTransactions), New Font("Arial", 14), Brushes.Black, (x1), YPosition)
        YPosition = YPosition + 25
        e.Graphics.DrawString(("     CARDS SOLD: " & vbTab & NewCardIssue), New Font("Arial", 14), Brushes.Black, (x1), YPosition)
        YPosition = YPosition + 25
        e.Graphics.DrawString(("     TICKETS SOLD: " & vbTab & TicketsIssued), New Font("Arial", 14), Brushes.Black, (x1), YPosition)
        YPosition = YPosition + 25
        e.Graphics.DrawLine(New Pen(Color.Black, 2), x1, YPosition, Width, YPosition)
        YPosition = YPosition + 2
        Dim sr1 As New System.IO.StreamReader(Application.StartupPath & "\PrintFooter.txt")
        Dim ReportFooter As String = sr1.ReadToEnd()
        sr1.Close()
        e.Graphics.DrawString(ReportFooter, newFont, Brushes.Black, x1, YPosition)
        YPosition = YPosition + 65
        e.Graphics.DrawString(("Powered by: LORROLIX.pk"), New Font("Arial", 6), Brushes.Black, (x1), YPosition)
        ' Shown once for each page printed, so once per copy.
        MessageBox.Show("Statement Date:" & vbTab & StatementDate.ToString("yyyy-MM-dd") & " " & vbCrLf _
                         & "POS Sale: " & vbTab & "Rs. " & SaleAmount & vbCrLf _
                         & "POS Name: " & vbTab & SplashFrm.POSName, "Information")
    End Sub
    Private Sub TillCloseFrm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Acts only when Alt is the sole modifier, since Modifiers must equal Keys.Alt exactly.
        If e.KeyCode = Keys.F4 And e.Modifiers = Keys.Alt Then
            e.Handled = True
        End If

    End Sub
    Private Sub txtClosingBalance_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtClosingBalance.KeyPress
        ' Lets digits and control keys such as Backspace through and drops every other typed
        ' character.
        If Not Char.IsNumber(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtClosingBalance_TextChanged(sender As Object, e As EventArgs) Handles txtClosingBalance.TextChanged
        Dim regex As New System.Text.RegularExpressions.Regex("[^\d]")
        ' Also strips pasted text, which KeyPress does not see. Assigning Text raises TextChanged
        ' again, but the second pass finds nothing to strip.
        txtClosingBalance.Text = regex.Replace(txtClosingBalance.Text, "")
    End Sub
End Class
