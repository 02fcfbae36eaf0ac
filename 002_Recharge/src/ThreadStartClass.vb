''' <summary>
''' Stores an index; each start or stop call puts a new frmMain into MainForm and passes it the
''' index.
''' </summary>
Public Class ThreadStartClass
    Private ThreadStartIndex As Int32
    Public Sub New(ByVal index As Int32)
        ThreadStartIndex = index
    End Sub

    Sub StartThread()
        MainForm = New frmMain
        MainForm.ThreadStart(ThreadStartIndex)
    End Sub
    Sub StopThread()
        MainForm = New frmMain
        MainForm.ThreadStop(ThreadStartIndex)
    End Sub

End Class
