''' <summary>
''' Checks how the tray menu is built at start and how the Settings drop-down depends on
''' administrator rights, then drives the tray icon's click and hover handlers directly through
''' Ui.Raise.
''' </summary>
Public Class MenuTests

    Private Shared Function SettingsItems(ByVal form As popupmessage) As String()
        ' Returns the item names in drop-down order, separators and the combo box included.
        Return form.ToolStripMenuItem1.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Name).ToArray()
    End Function

    <Fact>
    Public Sub StartBuildsTheTrayMenuAndAnAdministratorWithAWorkingStoreLosesTheDriverItem()
        Dim items = Ui.Run(Function() Ui.Forms.popupmessage.ContextMenuStrip1.Items.Cast(Of ToolStripItem).Take(4).Select(Function(i) i.Text).ToArray())
        Assert.Equal({"Settings", "Shut down computer", "Restart computer", "Explorer"}, items)
        Assert.True(Ui.Run(Function() Ui.Forms.popupmessage.NotifyIcon1.Visible))
        ' Empty means startup showed no message box.
        Assert.Empty(Ui.StartMessages)
        Dim settings = Ui.Run(Function() SettingsItems(Ui.Forms.popupmessage))
        Assert.DoesNotContain("InstallOleDBAccessDatabaseDriversToolStripMenuItem", settings)
        ' These positions are counted after the driver item is gone, which moves the later items
        ' up by one.
        Assert.Equal("CheckForUpdateToolStripMenuItem", settings(10))
        Assert.Equal("GoToWwwappaseuToolStripMenuItem", settings(11))
    End Sub

    Private Declare Function seteuid Lib "libc" (ByVal uid As Integer) As Integer

    <Fact>
    Public Sub APlainUserLosesTheSixAdministratorItemsWithNoMessage()
        Dim before As Integer = Ui.Run(Function() Ui.Messages.Count)
        Dim settings = Ui.Run(
            Function()
                Dim plain As New popupmessage()
                ' The effective user id changes only around Show, whose Load decides the
                ' administrator items; Finally restores uid 0 so later tests run with root rights
                ' again.
                Assert.Equal(0, seteuid(65534))
                Try
                    plain.Show()
                Finally
                    seteuid(0)
                End Try
                Dim names = SettingsItems(plain)
                ' Hides this extra instance's tray icon before the form is disposed.
                plain.NotifyIcon1.Visible = False
                plain.Dispose()
                Return names
            End Function)
        Assert.Equal({"DonateToolStripMenuItem", "AddProgramToolStripMenuItem", "ToolStripSeparator2", "ComboBox1", "RemoveToolStripMenuItem", "ToolStripSeparator3", "ForCurrentUserToolStripMenuItem"}, settings)
        ' An unchanged count shows no message box appeared.
        Assert.Equal(before, Ui.Messages.Count)
    End Sub

    <Fact>
    Public Sub ALeftClickOnTheTrayIconOpensTheMenuAndAMiddleClickShowsTheBalloon()
        Ui.Run(Sub() Ui.Raise("NotifyIcon1_MouseClick", New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0)))
        Assert.True(Ui.Run(Function() Ui.Forms.popupmessage.ContextMenuStrip1.Visible))
        ' Closes the opened menu so the middle click starts from a closed one.
        Ui.Run(Sub() Ui.Forms.popupmessage.ContextMenuStrip1.Close())
        Ui.Run(Sub() Ui.Raise("NotifyIcon1_MouseClick", New MouseEventArgs(MouseButtons.Middle, 1, 10, 10, 0)))
        Assert.Equal("Toolmaker RightClick", Ui.Run(Function() Ui.Forms.popupmessage.NotifyIcon1.BalloonTipTitle))
    End Sub

    <Fact>
    Public Sub HoveringAnItemSetsItsTooltip()
        Ui.Run(Sub() Ui.Raise("ExplorerToolStripMenuItem_MouseHover", EventArgs.Empty))
        Assert.Equal("Use the Explorer", Ui.Run(Function() Ui.Forms.popupmessage.ToolTip1.ToolTipTitle))
    End Sub

End Class
