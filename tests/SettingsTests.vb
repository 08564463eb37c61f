''' <summary>
''' Opens the about box, the browser form and the driver items from Settings, and checks that Shut
''' me down closes the form only when its question is answered Yes.
''' </summary>
Public Class SettingsTests

    <Fact>
    Public Sub AboutShowsNameAndVersionOkClosesAndItOpensAgain()
        Dim box As AboutBox1 = Ui.Run(
            Function()
                Ui.Forms.popupmessage.AboutToolStripMenuItem.PerformClick()
                Return Ui.Forms.AboutBox1
            End Function)
        Assert.True(Ui.Run(Function() box.Visible))
        Assert.Equal({"RightClick", "Version 1.0.0.0"}, Ui.Run(Function() {box.LabelProductName.Text, box.LabelVersion.Text}))
        Ui.Run(Sub() box.OKButton.PerformClick())
        ' Closing a form shown without ShowDialog disposes it; Forms.AboutBox1 then hands out a
        ' new instance, which the second click shows.
        Assert.True(Ui.Run(Function() box.IsDisposed))
        Assert.True(Ui.Run(
            Function()
                Ui.Forms.popupmessage.AboutToolStripMenuItem.PerformClick()
                Dim again As Boolean = Ui.Forms.AboutBox1.Visible
                Ui.Forms.AboutBox1.Close()
                Return again
            End Function))
    End Sub

    ''' <summary>Clicks the item and returns the title of the browser form it shows.</summary>
    Private Shared Function BrowserTitleAfter(ByVal item As Func(Of ToolStripMenuItem)) As String
        Return Ui.Run(
            Function()
                item().PerformClick()
                ' An empty title means the form was not shown.
                Dim title As String = If(Ui.Forms.browser.Visible, Ui.Forms.browser.Text, "")
                Ui.Forms.browser.Close()
                Return title
            End Function)
    End Function

    <Fact>
    Public Sub DonateAndTheWebsiteOpenTheBrowserFormAndTheDriverItemsOpenWithoutError()
        ' The expected titles differ per item: one is a bare host, the other a full URL.
        Assert.Equal("www.paypal.com", BrowserTitleAfter(Function() Ui.Forms.popupmessage.DonateToolStripMenuItem))
        Assert.Equal("http://toolmaker.example", BrowserTitleAfter(Function() Ui.Forms.popupmessage.GoToWwwappaseuToolStripMenuItem))
        Ui.Run(
            Sub()
                Ui.Forms.popupmessage.InstallOleDBAccessDatabaseDriversToolStripMenuItem.PerformClick()
                ' Shown and closed here so the driver form is opened at least once without an
                ' error.
                Ui.Forms.oledberrorform.Show()
                Ui.Forms.oledberrorform.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub ShutMeDownAsksAndClosesRightClickOnlyOnYes()
        Dim instance As popupmessage = Ui.Run(
            Function()
                ' A separate instance, so closing it leaves the shared Forms.popupmessage for the
                ' other tests.
                Dim other As New popupmessage()
                other.Show()
                Return other
            End Function)
        ' The first answer, No, must leave the form open with its tray icon.
        Ui.Answers.Enqueue(DialogResult.No)
        Ui.Run(Sub() instance.ShutMeDownToolStripMenuItem.PerformClick())
        Assert.Equal("Are you sure you want to close RightClick?", Ui.Messages.Last())
        Assert.False(Ui.Run(Function() instance.IsDisposed))
        Assert.True(Ui.Run(Function() instance.NotifyIcon1.Visible))
        Ui.Answers.Enqueue(DialogResult.Yes)
        Ui.Run(Sub() instance.ShutMeDownToolStripMenuItem.PerformClick())
        Assert.True(Ui.Run(Function() instance.IsDisposed))
    End Sub

End Class
