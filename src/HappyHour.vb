''' <summary>
''' Holds start and end times as strings, with no parsing.
''' </summary>
Class HappyHour
    Public HHStartTime As String
    Public HHEndTime As String
End Class
