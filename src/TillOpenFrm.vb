' Asks for an opening balance and opens the till when a user card is read or, in manual login
' mode, when F1 is pressed. A BackgroundWorker polls SplashFrm.RFIDID every 200 ms and reports
' each new value once. The UI thread then puts that value into txtRFIDID, whose TextChanged
' handler checks the balance and the card, opens the till, stops the worker and shows MainFrm.
' BGWRunning, RFIDScanned and SplashFrm's fields are shared between the worker and the UI thread.
Imports System.ComponentModel
Public Class TillOpenFrm
    ''' <summary>
    ''' Holds "0" or "1", since the integers assigned to it are stored as text. It is set to 1 just
    ''' before MainFrm is shown, so closing this form does not bring SplashFrm back.
    ''' </summary>
    Dim MainFrmLoading As String = 0
    ''' <summary>
    ''' Any nonzero value keeps the worker loop running, and setting it to 0 lets the loop end on
    ''' its next pass.
    ''' </summary>
    Public Shared BGWRunning As Integer

    ''' <summary>
    ''' Last card value reported by the worker; comparing RFIDID against it makes each new value be
    ''' reported only once.
    ''' </summary>
    Private RFIDScanned As String = ""

    Private Sub TillOpenFrm_Closed(sender As Object, e As EventArgs) Handles Me.FormClosed
        BGWRunning = 0
    End Sub

    Private Sub TillOpenFrm_Closing(sender As Object, e As EventArgs) Handles Me.FormClosing
        ' Cleared so that a read left over from this form is not picked up by the next form.
        SplashFrm.RFIDID = ""
        SplashFrm.RFIDBLOCKDATA = ""
        BGWRunning = 0
        If BGWRFIDChangeDetector.IsBusy = True Then
            BGWRFIDChangeDetector.CancelAsync()
        End If
        If MainFrmLoading = "0" Then
            SplashFrm.Show()
        End If
    End Sub

    Private Sub TillOpenFrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Width = 445
        Me.Height = 262
        CoreFunctions.roundCorners(Me)
        txtOpeningBalance.Text = "0"
        MainFrmLoading = 0
        BGWRunning = 1
        BGWRFIDChangeDetector.RunWorkerAsync()
        txtOpeningBalance.Focus()
        Me.KeyPreview = True
        ' KeyPreview lets the form see F1 even while a text box has focus.
        AddHandler Me.KeyUp, AddressOf KeyUpHandler
    End Sub
    Private Sub KeyUpHandler(ByVal o As [Object], ByVal e As KeyEventArgs)
        e.SuppressKeyPress = True
        ' RFIDID holds POSMAC while OpenTill runs and is cleared afterwards. RFIDScanned holds it
        ' too, so that the worker does not take it for a card.
        If e.KeyCode = Keys.F1 And SplashFrm.ManualLogin = True Then
            RFIDScanned = SplashFrm.POSMAC
            SplashFrm.RFIDID = SplashFrm.POSMAC
            CoreFunctions.OpenTill(txtOpeningBalance.Text)
            SplashFrm.TillOpen = txtOpeningBalance.Text
            BGWRunning = 0
            If BGWRFIDChangeDetector.IsBusy = True Then
                BGWRFIDChangeDetector.CancelAsync()
            End If
            SplashFrm.RFIDID = ""
            SplashFrm.RFIDBLOCKDATA = ""
            SplashFrm.AccessRights = ""
            SplashFrm.SystemID = "0"
            SplashFrm.UserID = "NO USER CARD"
            MainFrmLoading = 1
            MainFrm.Show()
            Me.Close()
        End If
    End Sub
    Private Sub BGWRFIDChangeDetector_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGWRFIDChangeDetector.DoWork
        ' Ends when BGWRunning is cleared or a cancellation is pending, checking both once every
        ' 200 ms.
        While Not BGWRunning = 0
            System.Threading.Thread.Sleep(200)
            If BGWRFIDChangeDetector.CancellationPending = True Then
                BGWRunning = 0
                e.Cancel = True
                SplashFrm.RFIDID = ""
                SplashFrm.RFIDBLOCKDATA = ""
                Exit While
            End If
            ' Values of four characters or fewer are ignored. For example, "1234" is skipped,
            ' while "12345" that differs from RFIDScanned is reported once.
            If SplashFrm.RFIDID <> RFIDScanned And SplashFrm.RFIDID.Length > 4 Then
                RFIDScanned = SplashFrm.RFIDID
                BGWRFIDChangeDetector.ReportProgress(1)
            End If
        End While
    End Sub

    Private Sub BGWRFIDChangeDetector_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles BGWRFIDChangeDetector.ProgressChanged
        ' Runs on the UI thread, where the text box may be set. Clearing RFIDID means a repeat of
        ' the same card matches RFIDScanned and is not reported again.
        txtRFIDID.Text = RFIDScanned
        SplashFrm.RFIDID = ""
    End Sub

    Private Sub txtRFIDID_TextChanged(sender As Object, e As EventArgs) Handles txtRFIDID.TextChanged
        ' Uses the same length threshold as the worker, so the clearing of txtRFIDID below
        ' re-enters this handler and does nothing.
        If txtRFIDID.TextLength > 4 Then
            If txtOpeningBalance.Text = "" Then
                MessageBox.Show("Please Enter Opening Balance", "Information")
                SplashFrm.RFIDID = ""
                txtRFIDID.Text = ""
                txtOpeningBalance.Text = "0"
                Exit Sub
            End If
            ' An empty first element of the array returned by POSLogin means the card was not
            ' accepted.
            If CoreFunctions.POSLogin(txtRFIDID.Text)(0) = "" Then
                MessageBox.Show("Invalid Card Please Try Again", "Information")
                SplashFrm.RFIDID = ""
                ' Forgotten, so that the same card can be swiped again.
                RFIDScanned = ""
                txtRFIDID.Text = ""
                Exit Sub
            End If
            CoreFunctions.OpenTill(txtOpeningBalance.Text)
            SplashFrm.TillOpen = txtOpeningBalance.Text
            BGWRunning = 0
            If BGWRFIDChangeDetector.IsBusy = True Then
                BGWRFIDChangeDetector.CancelAsync()
            End If
            SplashFrm.RFIDID = ""
            SplashFrm.RFIDBLOCKDATA = ""
            MainFrmLoading = 1

            MainFrm.Show()
            Me.Close()
        End If
    End Sub

    Private Sub txtOpeningBalance_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtOpeningBalance.KeyPress
        ' Digits and control keys such as Backspace get through, while pasted text is filtered by
        ' TextChanged.
        If Not Char.IsNumber(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtOpeningBalance_TextChanged(sender As Object, e As EventArgs) Handles txtOpeningBalance.TextChanged
        Dim regex As New System.Text.RegularExpressions.Regex("[^\d]")
        ' Assigning Text raises this handler again, and the second pass has nothing to strip, so
        ' it stops. For example, "12a3" becomes "123".
        txtOpeningBalance.Text = regex.Replace(txtOpeningBalance.Text, "")
        If txtOpeningBalance.Text = "" Then
            txtOpeningBalance.Text = "0"
            ' The zero is selected, so that what is typed next replaces it.
            txtOpeningBalance.SelectAll()
        End If
    End Sub

End Class
