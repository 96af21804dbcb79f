''' <summary>
''' Plain record of POS settings; every field, even yes/no-named ones like isKiosk and
''' ReturnEnabled, is a public string that callers must interpret, since nothing here validates or
''' converts it.
''' </summary>
Public Class POSParameters
    Public POSMACID As String
    Public POSName As String
    Public POSRecharge As String
    Public POSTickets As String
    Public POSTicketsCash As String
    Public POSGifts As String
    Public POSSales As String
    Public POSSalesCash As String
    Public VIPSales As String
    Public VIPSalesCash As String
    Public VoucherEnabled As String
    Public ManualLogin As String
    Public ReturnEnabled As String
    Public POSNFC As String
    Public Active As String
    Public isKiosk As String
    Public PrintCopy As String
    Public isClubbed As String
    Public Vouchers As String
End Class
