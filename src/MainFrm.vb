''' <summary>
''' The main screen: Tickets opens the sale screen beside it, while locking or closing the till
''' hides it behind the matching till form.
''' </summary>
Public Class MainFrm

    Private Sub btnTickets_Click(sender As Object, e As EventArgs) Handles btnTickets.Click
        TicketsFrm.Show()
    End Sub

    Private Sub btnLockTill_Click(sender As Object, e As EventArgs) Handles btnLockTill.Click
        TillUnlockFrm.Show()
        Me.Hide()
    End Sub

    Private Sub btnCloseTill_Click(sender As Object, e As EventArgs) Handles btnCloseTill.Click
        TillCloseFrm.Show()
        Me.Hide()
    End Sub

End Class
