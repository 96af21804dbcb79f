''' <summary>
''' Plain record of database connection fields, each a public string.
''' </summary>
Class DatabaseConfiguration
    Public DBType As String
    Public Name As String
    Public IP As String
    Public Username As String
    Public Password As String
End Class
