Imports System.IO

''' <summary>
''' Adds programs through Settings, with the file dialog answered from Ui.Answers and the name box
''' filled in, then checks the store, the combo box and the tray menu items, and starts an added
''' program from the menu.
''' </summary>
Public Class ProgramTests

    ''' <summary>Makes an executable that records that it ran, in a folder of its own.</summary>
    Private Shared Function MakeProgram(ByVal name As String) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Dim program As String = Path.Combine(folder, name)
        ' A shell script that touches a ".ran" file beside itself, so a test can see that it was
        ' started.
        File.WriteAllText(program, "#!/bin/sh" & vbLf & "touch """ & program & ".ran""" & vbLf)
        ' Without the execute bit the script could not be started from the menu.
        Process.Start("chmod", "+x """ & program & """").WaitForExit()
        Return program
    End Function

    ''' <summary>Settings > Add new program: picks the file, names it and saves it.</summary>
    Private Shared Function AddProgram(ByVal program As String, ByVal name As String) As String
        ' Queued before the click, so the file dialog the click opens receives this path.
        Ui.Answers.Enqueue(program)
        Return Ui.Run(
            Function()
                Ui.Forms.popupmessage.AddProgramToolStripMenuItem.PerformClick()
                Dim box = Ui.Forms.inputboxform
                ' Read before it is overwritten: the name the box proposed for the picked file.
                Dim proposed As String = box.Showname.Text
                box.Showname.Text = name
                box._save.PerformClick()
                Return proposed
            End Function)
    End Function

    Private Shared Function MenuItem(ByVal name As String) As ToolStripItem
        ' Requiring Available makes a removed item count as missing even if it stays in the
        ' collection.
        Return Ui.Run(Function() Ui.Forms.popupmessage.ContextMenuStrip1.Items.Cast(Of ToolStripItem).FirstOrDefault(Function(i) i.Text = name AndAlso i.Available))
    End Function

    <Fact>
    Public Sub AnAddedProgramIsStoredListedAndStartsFromTheMenu()
        Dim program As String = MakeProgram("editor.exe")
        ' The proposed name is the picked file's name.
        Assert.Equal("editor.exe", AddProgram(program, "My editor"))
        Assert.Contains("My editor", Ui.StoredNames())
        Assert.Contains("My editor", Ui.Run(Function() Ui.Forms.popupmessage.ComboBox1.Items.Cast(Of String).ToList()))
        Dim item = MenuItem("My editor")
        Assert.Equal(program, item.Tag)
        Assert.False(Ui.Run(Function() Ui.Forms.inputboxform.Visible))

        Ui.Run(Sub() item.PerformClick())
        ' The script runs as a separate process, so its marker is polled for up to 5 s.
        Assert.True(Ui.WaitFor(Function() File.Exists(program & ".ran")))
    End Sub

    <Fact>
    Public Sub CancelInTheNameBoxHidesItAndStoresNothing()
        ' The path is queued so the file dialog picks a file; the cancel then happens in the name
        ' box.
        Ui.Answers.Enqueue(MakeProgram("cancelled.exe"))
        Ui.Run(
            Sub()
                Ui.Forms.popupmessage.AddProgramToolStripMenuItem.PerformClick()
                Ui.Forms.inputboxform._cancel.PerformClick()
            End Sub)
        Assert.False(Ui.Run(Function() Ui.Forms.inputboxform.Visible))
        Assert.DoesNotContain("cancelled.exe", Ui.StoredNames())
        ' Nothing means no available menu item carries that text.
        Assert.Null(MenuItem("cancelled.exe"))
    End Sub

    <Fact>
    Public Sub RemoveTakesTheSelectedProgramOutOfTheMenuAndTheStoreOnly()
        AddProgram(MakeProgram("first.exe"), "First")
        AddProgram(MakeProgram("second.exe"), "Second")
        Ui.Run(
            Sub()
                Ui.Forms.popupmessage.ComboBox1.SelectedItem = "First"
                Ui.Forms.popupmessage.RemoveToolStripMenuItem.PerformClick()
            End Sub)
        Assert.DoesNotContain("First", Ui.StoredNames())
        Assert.Contains("Second", Ui.StoredNames())
        Assert.Null(MenuItem("First"))
        Assert.NotNull(MenuItem("Second"))
        Assert.DoesNotContain("First", Ui.Run(Function() Ui.Forms.popupmessage.ComboBox1.Items.Cast(Of String).ToList()))

        ' A removed name can be added again.
        AddProgram(MakeProgram("first.exe"), "First")
        Assert.NotNull(MenuItem("First"))
    End Sub

    <Fact>
    Public Sub RemoveWithNothingSelectedSaysSo()
        Ui.Run(
            Sub()
                ' -1 clears the selection, the case Remove must refuse with a message.
                Ui.Forms.popupmessage.ComboBox1.SelectedIndex = -1
                Ui.Forms.popupmessage.RemoveToolStripMenuItem.PerformClick()
            End Sub)
        Assert.Equal("Select a program to remove from the dropdownlist", Ui.Messages.Last())
    End Sub

End Class
