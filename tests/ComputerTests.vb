Public Class ComputerTests

    <Fact>
    Public Sub ShutDownStartsTheTimerAndOkAbortsIt()
        ' A count of 0 reads the log without waiting, so its length marks where this test's lines
        ' begin.
        Dim before As Integer = Ui.StubLog(0).Length
        Ui.Run(Sub() Ui.Forms.popupmessage.ShutDownComputerToolStripMenuItem.PerformClick())
        Assert.StartsWith("Shutdown in 10 seconds", Ui.Messages.Last())
        ' With no answer queued the message box gets OK, so the log must gain exactly the start
        ' command and then the abort.
        Assert.Equal({"shutdown -s -t 10 -f", "shutdown -a"}, Ui.StubLog(before + 2).Skip(before))
        Assert.True(Ui.Run(Function() Ui.Forms.popupmessage.NotifyIcon1.Visible))
    End Sub

    <Fact>
    Public Sub RestartStartsTheTimerAndOkAbortsIt()
        Dim before As Integer = Ui.StubLog(0).Length
        Ui.Run(Sub() Ui.Forms.popupmessage.RestartComputerToolStripMenuItem.PerformClick())
        Assert.StartsWith("Restarting in 10 seconds", Ui.Messages.Last())
        Assert.Equal({"shutdown -r -t 10 -f", "shutdown -a"}, Ui.StubLog(before + 2).Skip(before))
    End Sub

    <Fact>
    Public Sub ExplorerStartsTheExplorer()
        Dim before As Integer = Ui.StubLog(0).Length
        Ui.Run(Sub() Ui.Forms.popupmessage.ExplorerToolStripMenuItem.PerformClick())
        Assert.Equal({"explorer "}, Ui.StubLog(before + 1).Skip(before))
    End Sub

End Class
