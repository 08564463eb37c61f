Imports System.IO
Imports Microsoft.Win32

Public Class StartupTests

    ''' <summary>Points the registry's "Common Startup" at a folder, under the key name the program
    ''' opens (Mono keeps each name's values apart in memory).</summary>
    Private Shared Sub SetCommonStartup(ByVal folder As String)
        Using key = Registry.LocalMachine.CreateSubKey("SOFTWARE\\Microsoft\\Windows\CurrentVersion\\Explorer\\Shell Folders")
            key.SetValue("Common Startup", folder)
        End Using
    End Sub

    <Fact>
    Public Sub ForAllUsersWritesTheShortcutIntoTheCommonStartupFolder()
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        SetCommonStartup(folder)
        Ui.Run(Sub() Ui.Forms.popupmessage.ForAllUsersToolStripMenuItem.PerformClick())
        Assert.Equal("Successfully added RightClick in " & folder, Ui.Messages.Last())
        Dim exe As String = GetType(popupmessage).Assembly.Location
        Dim link As String = File.ReadAllText(Path.Combine(folder, "RightClick.lnk"))
        Assert.Contains("TargetPath=" & exe, link)
        Assert.Contains("WorkingDirectory=" & Path.GetDirectoryName(exe), link)
        Assert.Contains("Description=RightClick", link)
    End Sub

    <Fact>
    Public Sub ForTheCurrentUserWritesTheShortcutWhereTheHostsStartupFolderLeads()
        ' Mono's Startup folder is "", so the link goes to "\RightClick.lnk", the root under MONO_IOMAP.
        Ui.Run(Sub() Ui.Forms.popupmessage.ForCurrentUserToolStripMenuItem.PerformClick())
        Assert.Equal("Successfully added RightClick in ", Ui.Messages.Last())
        Assert.True(File.Exists("/RightClick.lnk"))
        File.Delete("/RightClick.lnk")
    End Sub

    <Fact>
    Public Sub AFolderThatRefusesTheWriteSaysSo()
        SetCommonStartup("/sys")
        Ui.Run(Sub() Ui.Forms.popupmessage.ForAllUsersToolStripMenuItem.PerformClick())
        Assert.StartsWith("Cant write to folder /sys", Ui.Messages.Last())
    End Sub

End Class
