''' <summary>
''' SMTP settings record: addresses, server, port and credentials are strings; SSL, success and the
''' four report-period switches are Booleans.
''' </summary>
Public Class SMTPSettings
    Public SMTPTo As String
    Public SMTPFrom As String
    Public SMTPServer As String
    Public SMTPPort As String
    Public SMTPUsername As String
    Public SMTPPassword As String
    Public SMTPSuccess As Boolean
    Public SMTPSSL As Boolean
    Public ReportDaily As Boolean
    Public ReportWeekly As Boolean
    Public ReportMonthly As Boolean
    Public ReportYearly As Boolean
End Class
