Imports RedCorona.Net
Imports System.Web




Partial Public Class MyHandler
    Inherits SubstitutingFileReader
End Class
