''' <summary>
''' Settings window of the HTTP listener. FrmCheckHttp and the main window call RestartPort on a new,
''' never-shown instance, so it acts only on MainModule's globals http and http_port.
''' </summary>
Public Class frmHttpListenerSetting
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stops the running listener, if any, and starts a new one on port that serves MyHandler. A
    ''' failure (for example a port in use) goes to HttpLog instead of the caller, so the watchdog
    ''' simply tries again on its next tick.
    ''' </summary>
    Public Sub RestartPort(ByVal port As String)
        Try
            If http IsNot Nothing Then
                http.Stop()
            End If
            http = New RedCorona.Net.HttpServer(port)
            http.Handlers.Add(New MyHandler)
            http.Start()
            http_port = port
        Catch ex As Exception
            HttpLog = "Listener on port " & port & " not started at-->" & Now & ": " & ex.Message & vbNewLine & HttpLog
        End Try
    End Sub
End Class
