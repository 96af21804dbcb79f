Public Class SplashFrm

    ' The program's shared state. Shared, since the BackgroundWorkers read it from other threads,
    ' where a default instance would be another form.
    Public Shared RFIDID As String = ""
    Public Shared RFIDBLOCKDATA As String = ""
    ''' <summary>
    ''' The card a sale waits for; the reader sets RFIDWRITESTATUS 1 when that card is tapped, and 2
    ''' when another card was tapped and the wait was given up.
    ''' </summary>
    Public Shared RFIDIDWRITE As String = ""
    Public Shared RFIDWRITESTATUS As Integer
    ''' <summary>
    ''' The reader is not polled while this is True.
    ''' </summary>
    Public Shared NFCPause As Boolean
    Public Shared POSID As String = ""
    Public Shared POSName As String = ""
    Public Shared POSMAC As String = ""
    Public Shared SystemID As String = ""
    Public Shared UserID As String = ""
    Public Shared AccessRights As String = ""
    Public Shared TillOpen As String = ""
    Public Shared ManualLogin As Boolean
    Public Shared TicketClubbed As Boolean
    ' Switches held as the text "True" or "False".
    Public Shared TicketsCashEnabled As String = ""
    Public Shared VoucherEnabled As String = ""
    Public Shared POSReportPrint As String = ""
    Public Shared QRorBar As String = ""
    Public Shared DefaultCustomerRegistration As String = ""
    Public Shared PrintCopies As Integer
    Public Shared CardExpiryMonths As Integer
    ''' <summary>
    ''' 0 when the business day ends on the day it starts, else 1.
    ''' </summary>
    Public Shared DaysToAdd As Integer
    Public Shared LastReprintCount As Integer
    Public Shared BlanketCoverValue As Double
    ' Business day start and end as 24-hour "HH:mm".
    Public Shared StartTime As String = ""
    Public Shared EndTime As String = ""
    Public Shared LastReprintTime As String = ""

    Private Sub SplashFrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        btnStart.Visible = False
        For Each Adapter In Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
            If Adapter.OperationalStatus = Net.NetworkInformation.OperationalStatus.Up And Adapter.NetworkInterfaceType <> Net.NetworkInformation.NetworkInterfaceType.Loopback Then
                POSMAC = Adapter.GetPhysicalAddress().ToString()
                Exit For
            End If
        Next
        Try
            Dim POS = Query("select * from tbl_POS where dbPOSMACID = @p0 and dbActive = 'True'", POSMAC)
            If POS.Rows.Count = 0 Then
                lblMessage.Text = "This POS is not registered." & vbCrLf & "MAC: " & POSMAC
                Exit Sub
            End If
            Dim Parameters As New POSParameters
            With POS.Rows(0)
                POSID = .Item("dbID").ToString
                Parameters.POSMACID = .Item("dbPOSMACID").ToString
                Parameters.POSName = .Item("dbPOSName").ToString
                Parameters.POSTicketsCash = .Item("dbPOSTicketsCash").ToString
                Parameters.VoucherEnabled = .Item("dbVoucherEnabled").ToString
                Parameters.ManualLogin = .Item("dbManualLogin").ToString
                Parameters.PrintCopy = .Item("dbPrintCopy").ToString
                Parameters.isClubbed = .Item("dbisClubbed").ToString
            End With
            POSMAC = Parameters.POSMACID
            POSName = Parameters.POSName
            TicketsCashEnabled = Parameters.POSTicketsCash
            VoucherEnabled = Parameters.VoucherEnabled
            ManualLogin = CBool(Parameters.ManualLogin)
            PrintCopies = Val(Parameters.PrintCopy)
            TicketClubbed = CBool(Parameters.isClubbed)

            Dim Server As New ServerConfiguration
            With Query("select * from tbl_ServerConfiguration").Rows(0)
                Server.SystemID = .Item("dbSystemID").ToString
                Server.OperationStartTime = .Item("dbOperationStartTime").ToString
                Server.OperationEndTime = .Item("dbOperationEndTime").ToString
                Server.OperationSameDayEnd = .Item("dbOperationSameDayEnd").ToString
                CardExpiryMonths = Val(.Item("dbCardExpiryMonths").ToString)
                BlanketCoverValue = Val(.Item("dbBlanketCoverValue").ToString)
                QRorBar = .Item("dbQRorBar").ToString
                POSReportPrint = .Item("dbPOSReportPrint").ToString
                DefaultCustomerRegistration = .Item("dbDefaultCustomerRegistration").ToString
            End With
            SystemID = Server.SystemID
            StartTime = Server.OperationStartTime
            EndTime = Server.OperationEndTime
            DaysToAdd = If(CBool(Server.OperationSameDayEnd), 0, 1)
            SetClockOffset()
        Catch ex As Exception
            lblMessage.Text = "The database cannot be reached." & vbCrLf & "MAC: " & POSMAC
            POSID = ""
            Exit Sub
        End Try
        btnStart.Visible = True
        BGWNFCReaderWriter.RunWorkerAsync()
    End Sub

    Private Sub SplashFrm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If btnStart.Visible Then btnStart.PerformClick()
    End Sub

    Private Sub btnStart_Click(sender As Object, e As EventArgs) Handles btnStart.Click
        TillOpenFrm.Show()
        Me.Hide()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub SplashFrm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        BGWNFCReaderWriter.CancelAsync()
    End Sub

    ''' <summary>
    ''' Polls the first reader every 200 ms while NFCPause is False and acts once on each card put
    ''' on it: a card with no sale waiting goes to RFIDID for the open screen; the card a sale waits
    ''' for confirms it; another card asks whether to wait on. A missing or failing reader is tried
    ''' again at the next poll.
    ''' </summary>
    Private Sub BGWNFCReaderWriter_DoWork(sender As Object, e As DoWorkEventArgs) Handles BGWNFCReaderWriter.DoWork
        Dim LastUID As String = ""
        Do Until BGWNFCReaderWriter.CancellationPending
            Threading.Thread.Sleep(200)
            If NFCPause Then Continue Do
            Dim UID As String = ""
            Try
                UID = ReadCardUID()
            Catch ex As Exception
            End Try
            If UID <> "" And UID <> LastUID Then
                If RFIDIDWRITE = "" Then
                    RFIDID = UID
                ElseIf RFIDIDWRITE = UID Then
                    RFIDIDWRITE = ""
                    RFIDWRITESTATUS = 1
                Else
                    BGWNFCReaderWriter.ReportProgress(2)
                End If
            End If
            LastUID = UID
        Loop
    End Sub

    ''' <summary>
    ''' Another card than the one a sale waits for: Yes waits on, No (which clears RFIDIDWRITE)
    ''' gives the wait up.
    ''' </summary>
    Private Sub BGWNFCReaderWriter_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles BGWNFCReaderWriter.ProgressChanged
        If PopupBtnFrm.Visible Then Exit Sub
        PopupBtnFrm.ShowDialog()
        If RFIDIDWRITE = "" Then RFIDWRITESTATUS = 2
    End Sub

End Class
