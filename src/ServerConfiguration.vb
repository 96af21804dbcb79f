''' <summary>
''' Holds server address, ID and operating-hours fields, all as strings.
''' </summary>
Class ServerConfiguration
    Public ServerIP As String
    Public SystemID As String
    Public OperationStartTime As String
    Public OperationEndTime As String
    Public OperationSameDayEnd As String
End Class
