''' <summary>
''' Holds the worker thread count and connection timeout, with defaults.
''' </summary>
<Serializable()> _
Public Class Settings
    Public Property ThreadCount As Integer = 5
    Public Property ConnectionTimeout As Integer = 30
End Class
