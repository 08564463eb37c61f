Imports System.IO
Imports System.Net.Sockets

Public Class UpdateTests

    ''' <summary>Starts the update server stand-in at http_proxy's port, serving a version and an
    ''' installer for RightClick over https only, and returns it.</summary>
    Private Shared Function StartServer(ByVal version As String) As Process
        Dim www As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        ' The folder path applications/RightClick mirrors the path of the URLs the server is asked
        ' for.
        Dim files As String = Path.Combine(www, "applications", "RightClick")
        Directory.CreateDirectory(files)
        File.WriteAllText(Path.Combine(files, "version.txt"), version)
        File.WriteAllText(Path.Combine(files, "RightClick.msi"), "installer " & version)
        ' The program's requests go through http_proxy, so the server must take that port.
        Dim port As Integer = New Uri(Environment.GetEnvironmentVariable("http_proxy")).Port
        Dim server As Process = Process.Start("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UpdateServer.exe") & """ """ & www & """ " & port)
        Ui.WaitFor(
            Function()
                Try
                    Using client As New TcpClient("127.0.0.1", port), stream = client.GetStream()
                        stream.Write(Text.Encoding.ASCII.GetBytes("GET / HTTP/1.0" & vbCrLf & vbCrLf), 0, 18)
                    End Using
                    Return True
                Catch ex As Exception When TypeOf ex Is SocketException OrElse TypeOf ex Is IOException
                    Return False
                End Try
            End Function)
        Return server
    End Function

    ''' <summary>Settings > Check for update; returns the connecting form it shows.</summary>
    Private Shared Function CheckForUpdate() As connecting
        Return Ui.Run(
            Function()
                Ui.Forms.popupmessage.CheckForUpdateToolStripMenuItem.PerformClick()
                ' Read after the click, so this is the instance the click showed.
                Return Ui.Forms.connecting
            End Function)
    End Function

    <Fact>
    Public Sub ANewerVersionIsOfferedYesDownloadsItAndNoCloses()
        Dim server As Process = StartServer("9.0.0.0")
        Try
            Dim form As connecting = CheckForUpdate()
            Assert.Equal({"New version avaible", "1.0.0.0", "9.0.0.0"}, Ui.Run(Function() {form.connstatuslbl.Text, form.oldlbl.Text, form.newlbl.Text}))
            Assert.True(Ui.Run(Function() form.Panel1.Visible))

            ' Cancel in the save dialog downloads nothing.
            Ui.Run(Sub() form.yesbtn.PerformClick())
            Assert.Equal("New version avaible", Ui.Run(Function() form.connstatuslbl.Text))
            Assert.False(File.Exists("RightClick.msi"))

            Dim saveTo As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".msi")
            Ui.Answers.Enqueue(saveTo)
            Ui.Run(Sub() form.yesbtn.PerformClick())
            Assert.Equal("File downloaded", Ui.Run(Function() form.connstatuslbl.Text))
            ' The saved bytes are exactly the installer the server served.
            Assert.Equal("installer 9.0.0.0", File.ReadAllText(saveTo))

            Ui.Run(Sub() form.nobtn.PerformClick())
            Assert.True(Ui.Run(Function() form.IsDisposed))
        Finally
            server.Kill()
            server.WaitForExit()
        End Try
    End Sub

    <Fact>
    Public Sub AVersionNotAboveOursOffersNoUpdate()
        ' As a text editor saves it, with a line end.
        Dim server As Process = StartServer("1.0.0.0" & vbLf)
        Try
            Dim form As connecting = CheckForUpdate()
            ' Even with its line end the served version counts as not newer than 1.0.0.0.
            Assert.Equal({"No update avaible", "Try later", "Close"}, Ui.Run(Function() {form.connstatuslbl.Text, form.dllbl.Text, form.nobtn.Text}))
            Assert.False(Ui.Run(Function() form.yesbtn.Visible))
            Ui.Run(Sub() form.nobtn.PerformClick())
        Finally
            server.Kill()
            server.WaitForExit()
        End Try
    End Sub

    <Fact>
    Public Sub WithTheServerStoppedItSaysTheFileWasNotFound()
        Dim server As Process = StartServer("9.0.0.0")
        Try
            Dim first As connecting = CheckForUpdate()
            ' A first check while the server runs confirms the version is read.
            Assert.Equal("9.0.0.0", Ui.Run(Function() first.newlbl.Text))
            Ui.Run(Sub() first.nobtn.PerformClick())
        Finally
            server.Kill()
            server.WaitForExit()
        End Try

        Dim form As connecting = CheckForUpdate()
        ' After Kill the same check fails and the status shows the error's text; the tray icon
        ' staying visible shows the program kept running.
        Assert.StartsWith("Could not find file", Ui.Run(Function() form.connstatuslbl.Text))
        Assert.False(Ui.Run(Function() form.Panel1.Visible))
        Assert.True(Ui.Run(Function() Ui.Forms.popupmessage.NotifyIcon1.Visible))
        Ui.Run(Sub() form.Close())
    End Sub

End Class
