''' <summary>
''' Holds nine public string fields with no behaviour; callers assign and read them directly.
''' </summary>
Public Class DictChannelBalance
    Public ChannelIdd As String
    Public AllowedAmntt As String
    Public NtAllowedAmntt As String
    Public Minn As String
    Public Maxx As String
    Public AllowedUserss As String
    Public Delayy As String
    Public Seriess As String
    Public NtAllowedSeriess As String

End Class
