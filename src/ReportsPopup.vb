''' <summary>
''' Fills a grid with the log rows of the card in RFIDID when loading, so RFIDID must be set before
''' the form is shown.
''' </summary>
Public Class ReportsPopup

    Public RFIDID As String

    Private Sub ReportsPopup_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The card's log, newest first.
        GVReport.DataSource = CoreFunctions.Query("select dbDateTime as [Date], dbRemarks as Remarks, dbValue as Value, dbActualCost as Balance from tbl_LogsCard where dbRFID = @p0 order by dbID desc", RFIDID)
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub

End Class
