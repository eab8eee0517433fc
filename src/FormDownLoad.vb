''' <summary>
''' Declares FormDownLoad, whose default instance Downloader closes when it cannot connect.
''' </summary>
Public Class FormDownLoad

End Class
