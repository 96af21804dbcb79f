Public Class CustomersADDFrm

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        CoreFunctions.Execute("insert into tbl_Customers (dbName, dbPhone, dbPOSID) values (@p0, @p1, @p2)", txtName.Text, txtPhone.Text, SplashFrm.POSID)
        ' TicketsFrm goes on with the cash sale when this form closes.
        Close()
    End Sub

End Class
