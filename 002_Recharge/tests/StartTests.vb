''' <summary>
''' The start: the main window comes up on a new database, and every screen of its menu opens.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub MainWindowStartsOnNewDatabase()
        ' Main deletes the database file and shows the window only on its first call; later calls
        ' return the same MainForm.
        Dim f = Main()
        Assert.True(f.Visible)
        Assert.Equal(ConnectionState.Open, con.State)
        Assert.Equal("", txtlog(0))
        Assert.True(f.cmbChannel.Items.Contains("Channel1"))
        Assert.Equal("8085", http_port)
    End Sub

    <Fact>
    Public Sub EveryScreenOpensFromTheMenu()
        Dim f = Main()
        f.cmbChannel.SelectedItem = "Channel1"
        ' SetItemChecked(0) needs an item 0, so one is added only when the list is empty.
        If f.clbService.Items.Count = 0 Then f.clbService.Items.Add("Airtel")
        f.clbService.SetItemChecked(0, True)
        Dim menus = f.MainMenuStrip.Items.Cast(Of ToolStripMenuItem)().SelectMany(Function(m) m.DropDownItems.Cast(Of ToolStripMenuItem)())
        For Each item In menus
            Dim before = Application.OpenForms.Count
            item.PerformClick()
            Application.DoEvents()
            ' Each menu item must add exactly one open form.
            Assert.True(Application.OpenForms.Count = before + 1, item.Text & " did not open")
            ' Closing the newest form keeps the count correct for the next item.
            Application.OpenForms(Application.OpenForms.Count - 1).Close()
        Next
        ' An empty result means no screen showed a message box.
        Assert.Equal("", Answered())
    End Sub
End Class
