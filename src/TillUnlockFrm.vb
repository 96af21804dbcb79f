' Locks the till until a card is presented. A background worker polls SplashFrm.RFIDID every 200
' ms and reports each new ID, which the UI thread writes into txtRFIDID. That text change runs
' POSLogin, and a match stops the worker, shows MainFrm and closes this form. Both the shared
' BGWRunning flag and cancellation end the polling loop, and each way out clears the scanned card
' data first; F1 skips the card when manual login is allowed.
Imports System.ComponentModel

Public Class TillUnlockFrm
    ''' <summary>
    ''' Nonzero while polling should go on; each close path sets it to 0, and the worker loop reads
    ''' it.
    ''' </summary>
    Public Shared BGWRunning As Integer
    ''' <summary>
    ''' The last ID reported, kept so that the same card is not reported twice in a row.
    ''' </summary>
    Private RFIDScanned As String = ""

    Private Sub TillUnlockFrm_Closed(sender As Object, e As System.EventArgs) Handles Me.FormClosed
        BGWRunning = 0
    End Sub

    Private Sub TillUnlockFrm_Closing(sender As Object, e As System.EventArgs) Handles Me.FormClosing
        SplashFrm.RFIDID = ""
        SplashFrm.RFIDBLOCKDATA = ""
        BGWRunning = 0
        If BGWRFIDChangeDetector.IsBusy Then
            BGWRFIDChangeDetector.CancelAsync()
        End If
    End Sub

    Private Sub TillUnlockFrm_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        Me.Width = 445
        Me.Height = 262
        roundCorners(Me)
        txtRFIDID.Text = ""
        BGWRunning = 1
        BGWRFIDChangeDetector.RunWorkerAsync()

        ' The second element of the summary is shown as the expected balance.
        Dim summary = POSTransactionSummary()
        txtExpectedBalance.Text = summary(1)

        ' KeyPreview lets the form see F1 even when a control has focus.
        Me.KeyPreview = True
        AddHandler Me.KeyUp, AddressOf KeyUpHandler
    End Sub

    Private Sub KeyUpHandler(o As Object, e As System.Windows.Forms.KeyEventArgs)
        e.SuppressKeyPress = True
        If e.KeyCode = Keys.F1 And SplashFrm.ManualLogin Then
            SplashFrm.RFIDID = ""
            SplashFrm.RFIDBLOCKDATA = ""
            BGWRunning = 0
            If BGWRFIDChangeDetector.IsBusy Then
                BGWRFIDChangeDetector.CancelAsync()
            End If
            MainFrm.Show()
            Me.Close()
        End If
    End Sub

    Private Sub BGWRFIDChangeDetector_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BGWRFIDChangeDetector.DoWork
        While Not BGWRunning = 0

            Threading.Thread.Sleep(200)
            If BGWRFIDChangeDetector.CancellationPending = True Then
                BGWRunning = 0
                e.Cancel = True
                SplashFrm.RFIDID = ""
                SplashFrm.RFIDBLOCKDATA = ""
                Exit Sub
            Else
                ' Only IDs longer than four characters are reported, the same threshold the login
                ' check uses below.
                If SplashFrm.RFIDID <> RFIDScanned And SplashFrm.RFIDID.Length > 4 Then
                    RFIDScanned = SplashFrm.RFIDID
                    BGWRFIDChangeDetector.ReportProgress(1)
                End If
            End If
        End While
    End Sub

    ''' <summary>
    ''' Runs on the UI thread; clearing RFIDID means the next scan must set it afresh.
    ''' </summary>
    Private Sub BGWRFIDChangeDetector_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BGWRFIDChangeDetector.ProgressChanged
        txtRFIDID.Text = RFIDScanned
        SplashFrm.RFIDID = ""
    End Sub

    Private Sub txtRFIDID_TextChanged(sender As Object, e As EventArgs) Handles txtRFIDID.TextChanged
        ' Clearing the box below re-enters this handler with length 0, which does nothing.
        If txtRFIDID.TextLength > 4 Then

            Dim LoginData As String() = POSLogin(txtRFIDID.Text)
            If LoginData(0) = "" Then
                MessageBox.Show("Invalid Card Please Try Again", "Information")
                SplashFrm.RFIDID = ""
                ' Forgotten, so that the same card can be swiped again.
                RFIDScanned = ""
                txtRFIDID.Text = ""
                Exit Sub
            End If

            SplashFrm.RFIDID = ""
            SplashFrm.RFIDBLOCKDATA = ""

            BGWRunning = 0
            If BGWRFIDChangeDetector.IsBusy Then
                BGWRFIDChangeDetector.CancelAsync()
            End If
            MainFrm.Show()
            Me.Close()

        End If
    End Sub

    Private Sub TillUnlockFrm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Only exact Alt+F4 is marked handled; F4 with other modifiers passes on.
        If e.KeyCode = Keys.F4 And e.Modifiers = Keys.Alt Then e.Handled = True
    End Sub
End Class
