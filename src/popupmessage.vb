' Runs a system-tray launcher: the hidden form loads program entries from an Access database in
' the user's Documents folder into the tray icon's context menu, and clicking an entry starts the
' program stored in its Tag. Load checks for the required files, fills the menu through loadtomenu
' and hides admin-only Settings entries. The add, remove, startup-shortcut, update-check and
' shutdown handlers all work on the same ContextMenuStrip1 and ComboBox1. The form-level fields
' set by the update check (AssemblyName, RemotePath, Contents) are read later by DownloadFile and
' the middle-click handler, so those must run after the update check.
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.Net
Imports System.Threading
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Runtime.InteropServices

Public Class popupmessage


    ''' <summary>
    ''' Runs the default instance of this form as the main form, so closing it ends the message loop
    ''' and the application.
    ''' </summary>
    Shared Sub Main()
        Application.Run(popupmessage)
    End Sub

    ''' <summary>
    ''' Result of the Internet check made at the end of Load; only True lets the embedded browser
    ''' navigate.
    ''' </summary>
    Dim connstat As Boolean
    Dim Separatorlocation As Integer

    ''' <summary>
    ''' Only written in AddToolStripMenuItem_Click, where it takes the CanSelect value of the last
    ''' item added.
    ''' </summary>
    Dim blnClose As Boolean = True

    Dim HomePath As String
    Dim installShortCutLocation As String

    Dim defaultmenuitems As New ArrayList
    ''' <summary>
    ''' Set by Load: True once the database opened and was read, False when the failure message
    ''' names the ACE OLEDB provider. Load uses it to decide whether to drop the driver-install
    ''' entry.
    ''' </summary>
    Dim oledbinstalled As Boolean

    ''' <summary>
    ''' Flags passed to RemoveMenu in DisableCloseButton; MF_BYPOSITION makes the position argument
    ''' a zero-based index rather than a command id.
    ''' </summary>
    Const MF_BYPOSITION As Integer = &H400
    Const MF_REMOVE As Integer = &H1000
    Const MF_DISABLED As Integer = &H2

    ''' <summary>
    ''' Used only on Windows versions with major number 5 or below, where the canelevate checks are
    ''' not consulted.
    ''' </summary>
    Private Declare Function IsUserAnAdmin Lib "shell32" () As Boolean
    Private Declare Function RemoveMenu Lib "user32" (ByVal hMenu As IntPtr, ByVal nPosition As Integer, ByVal wFlags As Integer) As IntPtr
    Private Declare Function GetSystemMenu Lib "user32" (ByVal hWnd As IntPtr, ByVal bRevert As Boolean) As IntPtr
    Private Declare Function GetMenuItemCount Lib "user32" (ByVal hMenu As IntPtr) As Integer
    Private Declare Function DrawMenuBar Lib "user32" (ByVal hwnd As IntPtr) As Boolean

    ''' <summary>
    ''' These fields are filled by CheckForUpdateToolStripMenuItem_Click and read afterwards by
    ''' DownloadFile and ContextMenuStrip1_MouseClick.
    ''' </summary>
    Dim Myversion As String = Nothing
    Dim AssemblyName As String = Nothing
    Dim sfile As String = Nothing
    Dim Contents As String = Nothing
    Dim myWebClient = Nothing
    Dim RemotePath As String = Nothing
    Dim RemoteUri As String = Nothing
    Dim OnlineVersion As String = Nothing

    Private Sub popupmessage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Takes the process name from the module file name, e.g. "RightClick.exe" gives
        ' "RightClick". GetProcessesByName includes the current process, so a count above one
        ' means another instance with the same name is running.
        Dim pname As String = System.Diagnostics.Process.GetCurrentProcess.MainModule.ModuleName
        Dim procname As String = System.IO.Path.GetFileNameWithoutExtension(pname)
        Dim procs As Process() = Process.GetProcessesByName(procname)
        ' A second instance skips all database and menu setup below and only does the Internet
        ' check at the end.
        If procs.Length > 1 Then

        Else
            ' admrun decides, on Windows 6 and later, whether the admin-only Settings entries stay
            ' on the menu.
            Dim admrun = canelevate.CanElevateToAdmin()
            Dim isadm = canelevate.IsRunningAsAdmin()

            Try
                HomePath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
                ' A relative path is resolved against the current working directory, which is not
                ' necessarily the folder holding the executable.
                If System.IO.File.Exists("Interop.IWshRuntimeLibrary.dll") = False Then
                    MsgBox("Interop.IWshRuntimeLibrary.dll" & vbNewLine & vbNewLine & "Interop.IWshRuntimeLibrary.dll must be in the same location as RightClick.exe")
                    Application.Exit()
                End If

                ' First run copies the database from the working directory into Documents; later
                ' runs use only the Documents copy, so user edits survive and the source copy is
                ' never read again.
                If System.IO.File.Exists(HomePath & "\" & "RightClickItems.accdb") = False Then
                    Try
                        System.IO.File.Copy("RightClickItems.accdb", HomePath & "\" & "RightClickItems.accdb")
                    Catch ex As Exception
                        MsgBox("Could not find RightClickItems.accdb" & vbNewLine & vbNewLine & "RightClickItems.accdb must be in the same location as RightClick.exe the first time you start this application" & vbNewLine & vbNewLine & "Then it will be copied to users homedir")
                        Application.Exit()
                    End Try
                End If
                Dim ConnString As String
                ' The ACE OLEDB 12.0 provider must be installed for this to open; if it isn't, the
                ' exception text names the provider, which the outer Catch tests for.
                ConnString = "provider=Microsoft.ACE.OLEDB.12.0; data source=" & HomePath & "\RightClickItems.accdb;"
                Dim conn As Object = Nothing
                Try
                    conn = New OleDb.OleDbConnection(ConnString)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
                If conn.State = ConnectionState.Open Then
                    conn.Close()
                End If
                conn.Open()

                Dim cmd As IDbCommand
                cmd = conn.CreateCommand
                cmd.CommandText = "SELECT * FROM menuitems"

                ' Each pass calls loadtomenu, which rereads the entire table on its own
                ' connection; its ShowName check means rows already on the menu are not added
                ' again on later calls.
                Dim dr As IDataReader = cmd.ExecuteReader
                While dr.Read = True
                    If IsDBNull(dr.Read) = False Then
                        loadtomenu()
                    Else

                    End If
                End While
                conn.Close()
                oledbinstalled = True
            Catch ex As Exception
                ' A message containing "ACE.OLEDB" is treated as a missing driver: oledbinstalled
                ' becomes False and the driver help form opens instead of a plain message box.
                Dim match As String = "ACE.OLEDB"
                If Regex.IsMatch(ex.Message, match) = True Then
                    oledbinstalled = False
                    oledberrorform.Show()
                Else
                    MsgBox(ex.Message)
                End If
            End Try
            Try
                ' Major version 6 and above covers Vista and later, where the canelevate checks
                ' decide. Version 5 and below is handled by IsUserAnAdmin further down.
                If System.Environment.OSVersion.Version.Major > 5 Then
                    If admrun = False Then
                        ' RemoveAt shifts every later item down one place, so repeating
                        ' RemoveAt(7) strips consecutive Settings entries starting at index 7
                        ' (ForAllUsers, then About, ShutMeDown, CheckForUpdate, InstallOleDB and
                        ' GoTo). Reordering the dropdown in the designer changes which items these
                        ' indices hit.
                        Me.ToolStripMenuItem1.DropDownItems.RemoveAt(7)
                        Me.ToolStripMenuItem1.DropDownItems.RemoveAt(7)
                        Me.ToolStripMenuItem1.DropDownItems.RemoveAt(7)
                        Me.ToolStripMenuItem1.DropDownItems.RemoveAt(7)
                        Me.ToolStripMenuItem1.DropDownItems.RemoveAt(7)
                        Me.ToolStripMenuItem1.DropDownItems.RemoveAt(7)
                    Else
                        ' Admins keep the six Settings entries; with the drivers present, index 11
                        ' is the driver-install entry in the order listed above, so it is removed
                        ' as no longer needed.
                        If oledbinstalled = True Then
                            Me.ToolStripMenuItem1.DropDownItems.RemoveAt(11)
                        End If

                    End If
                End If
                ' Windows 5 and earlier use shell32's IsUserAnAdmin instead of the canelevate
                ' checks, with the same index removals as above.
                If System.Environment.OSVersion.Version.Major <= 5 Then
                    If IsUserAnAdmin() = False Then
                        Me.ToolStripMenuItem1.DropDownItems.RemoveAt(7)
                        Me.ToolStripMenuItem1.DropDownItems.RemoveAt(7)
                        Me.ToolStripMenuItem1.DropDownItems.RemoveAt(7)
                        Me.ToolStripMenuItem1.DropDownItems.RemoveAt(7)
                        Me.ToolStripMenuItem1.DropDownItems.RemoveAt(7)
                        Me.ToolStripMenuItem1.DropDownItems.RemoveAt(7)
                    Else
                        If IsUserAnAdmin() = True Then
                            If oledbinstalled = True Then
                                Me.ToolStripMenuItem1.DropDownItems.RemoveAt(11)
                            End If

                        End If
                    End If
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            ' The form itself stays hidden; the tray icon and its menu are the whole visible
            ' interface.
            Me.Visible = False


        End If
        Try
            ' Only a True result loads the start page into the hidden form's WebBrowser; failures
            ' and exceptions are ignored without a message.
            connstat = connstatus.CheckForInternetConnection()
            If connstat = False Then

            ElseIf connstat = True Then
                WebBrowser1.ScriptErrorsSuppressed = True
                WebBrowser1.Navigate("toolmaker.example")
                WebBrowser1.Focus()
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Removes the last two entries of the window's system menu by position.
    ''' </summary>
    Public Sub DisableCloseButton(ByVal hwnd As IntPtr)

        ' bRevert False returns the window's own copy of the system menu, so changes affect only
        ' this window.
        Dim hMenu As IntPtr = GetSystemMenu(hwnd, False)
        Dim Item_Count As Integer = GetMenuItemCount(hMenu)
        ' The last item goes first: removing Item_Count - 1 leaves Item_Count - 2 still pointing
        ' at the item that was second from the end. With 7 items, positions 6 and then 5 are
        ' removed.
        RemoveMenu(hMenu, Item_Count - 1, MF_BYPOSITION Or MF_DISABLED)
        RemoveMenu(hMenu, Item_Count - 2, MF_BYPOSITION Or MF_DISABLED)
        ' Redraws the window's menu bar after the removals.
        DrawMenuBar(hwnd)
    End Sub
    Private Sub NotifyIcon1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseClick


        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Right-click sets the strip visible; the menu is also attached to the icon.
            ContextMenuStrip1.Visible = True
        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
            ' Calls NotifyIcon's non-public ShowContextMenu so a left click opens the same menu as
            ' a right click. Where that private member is absent (Mono), GetMethod returns Nothing
            ' and the menu is opened at the cursor instead.
            Dim r As Reflection.MethodInfo = GetType(NotifyIcon).GetMethod("ShowContextMenu", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            If r Is Nothing Then
                ContextMenuStrip1.Show(MousePosition)
            Else
                r.Invoke(NotifyIcon1, Nothing)
            End If
        Else
            ' Any other button (middle, X buttons) shows a balloon for 1500 ms. Clicks inside the
            ' open menu don't reach this handler, so they don't open the menu again.
            NotifyIcon1.BalloonTipTitle = "Toolmaker RightClick"
            ' The balloon text is shown for 1500 ms.
            NotifyIcon1.BalloonTipText = "RightClick."
            NotifyIcon1.BalloonTipIcon = ToolTipIcon.Info
            NotifyIcon1.ShowBalloonTip(1500)
        End If
    End Sub
    Private Sub ShutDownComputerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShutDownComputerToolStripMenuItem.Click
        ' The icon is hidden while the dialog is open and shown again once it closes.
        NotifyIcon1.Visible = False
        Try

            ' "-s -t 10 -f" shuts down after 10 seconds and forces running programs to close; "-a"
            ' aborts a pending shutdown and only works within that delay.
            System.Diagnostics.Process.Start("shutdown", "-s -t 10 -f")
            Dim a As Integer
            a = MsgBox("Shutdown in 10 seconds" & vbNewLine & vbNewLine & "Press ok to abort", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Abort shutdown?")
            ' With OkOnly the box can only return OK, so dismissing it within the 10 seconds
            ' always sends "shutdown -a". Leaving it open lets the shutdown go ahead.
            If a = MsgBoxResult.Ok Then
                System.Diagnostics.Process.Start("shutdown", "-a")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        NotifyIcon1.Visible = True
    End Sub
    ''' <summary>
    ''' Same flow as the shutdown handler, but "-r" restarts: any OK press within 10 seconds sends
    ''' "shutdown -a".
    ''' </summary>
    Private Sub RestartComputerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestartComputerToolStripMenuItem.Click
        NotifyIcon1.Visible = False
        Try
            System.Diagnostics.Process.Start("shutdown", "-r -t 10 -f")
            Dim b As Integer
            b = MsgBox("Restarting in 10 seconds" & vbNewLine & vbNewLine & "Press ok to abort", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Abort restart?")
            If b = MsgBoxResult.Ok Then
                System.Diagnostics.Process.Start("shutdown", "-a")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        NotifyIcon1.Visible = True
    End Sub
    Private Sub ExplorerToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExplorerToolStripMenuItem.Click
        NotifyIcon1.Visible = False
        System.Diagnostics.Process.Start("explorer")
        NotifyIcon1.Visible = True
    End Sub
    ''' <summary>
    ''' The icon is hidden and shown again around setting the About box visible; Visible = True does
    ''' not wait for the box to close.
    ''' </summary>
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        NotifyIcon1.Visible = False
        AboutBox1.Visible = True
        NotifyIcon1.Visible = True
    End Sub
    Private Sub ShutmeDownToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShutMeDownToolStripMenuItem.Click
        NotifyIcon1.Visible = False
        Dim x As Integer

        ' On Yes, Close on the main form ends the application, so the icon is not restored; on No
        ' it comes back.
        x = MsgBox("Are you sure you want to close RightClick?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "Close RightClick")
        If x = MsgBoxResult.Yes Then
            Me.Close()
        Else
            NotifyIcon1.Visible = True
        End If


    End Sub
    ''' <summary>
    ''' Saves the installer from RemotePath &amp; AssemblyName &amp; "/" &amp; AssemblyName &amp;
    ''' ".msi", e.g. RemotePath &amp; "RightClick/RightClick.msi", to a location the user picks.
    ''' Both fields are set only by the update check, so that must run first.
    ''' </summary>
    Public Sub DownloadFile()
        Try
            Dim myWebClient As New WebClient()
            Dim saveto As SaveFileDialog = New SaveFileDialog()
            saveto.DefaultExt = "msi"
            saveto.FileName = AssemblyName & ".msi"
            Dim alldone As DialogResult = saveto.ShowDialog()
            ' Cancelling the save dialog returns before any download is made.
            If alldone <> DialogResult.OK Then Exit Sub
            myWebClient.DownloadFile(RemotePath & AssemblyName & "/" & AssemblyName & ".msi", saveto.FileName)
            connecting.connstatuslbl.ForeColor = Color.DarkGreen
            connecting.connstatuslbl.Font = New Font(connecting.connstatuslbl.Font, FontStyle.Bold)
            connecting.connstatuslbl.Text = "File downloaded"
        Catch ex As WebException When ex.Status <> WebExceptionStatus.UnknownError
            connecting.connstatuslbl.Text = "An http errror occured"
        Catch ex As Exception
            connecting.connstatuslbl.Text = "Could not save file"
        End Try
    End Sub
    ''' <summary>
    ''' Shows the connecting form and moves its progress bar through 10, 20, 30, 50, 80 and 100 as
    ''' each stage finishes, then compares the published version with this build's ProductVersion.
    ''' </summary>
    Private Sub CheckForUpdateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForUpdateToolStripMenuItem.Click
        NotifyIcon1.Visible = False
        connecting.Show()
        connecting.ProgressBar1.Value = 10
        connecting.Refresh()
        connecting.SuspendLayout()
        Try
            ' AssemblyName is also used to build the FTP path, the version URL and the file names
            ' used by DownloadFile.
            AssemblyName = Reflection.Assembly.GetEntryAssembly().GetName().Name
            Myversion = ProductVersion
        Catch ex As Exception
            connecting.connstatuslbl.Text = "Couldnt load version assemply"
        End Try
        sfile = "version.txt"
        Dim myWebClient As New WebClient()
        RemotePath = "https://updates.example/applications/"
        ' For example, with the assembly name "RightClick" this gives RemotePath &
        ' "RightClick/version.txt".
        RemoteUri = RemotePath & AssemblyName & "/" & sfile
        connecting.ProgressBar1.Value = 20
        Try
            Dim HostDname As String = Dns.GetHostName()
            Dim ftpfile As String = Nothing
            Try
                ' The uploaded file name is the host name plus the current time with colons
                ' replaced, e.g. host "PC1" at 14:05:09 gives "PC1 14-05-09.txt", since colons are
                ' not allowed in file names on Windows.
                ftpfile = HostDname
                ftpfile = ftpfile & " " & TimeString
                ftpfile = ftpfile.Replace(":", "-")
                ftpfile = ftpfile & ".txt"
            Catch ex As Exception

            End Try

            connecting.ProgressBar1.Value = 30
            Dim strFtpServer As String = "ftp://ftp.example/public_html/applications/" & AssemblyName & "/" & ftpfile
            Dim strFileName As String = Date.Now & ".txt"
            Dim strInputText As String = Date.Now


            ' The uploaded body is the current date and time as ASCII text.
            Dim buffer As Byte() = System.Text.Encoding.ASCII.GetBytes(strInputText)

            Dim ftpWebClient As New WebClient()
            ftpWebClient.Credentials = New Net.NetworkCredential("FTP_USER", "FTP_PASSWORD")
            ' OpenWrite on an ftp URL stores the stream's data as that file; any failure in this
            ' block is swallowed, so the version check still runs.
            Dim myStream As Stream = ftpWebClient.OpenWrite(strFtpServer)
            myStream.Write(buffer, 0, buffer.Length)


            myStream.Close()
            ftpWebClient.Dispose()
            connecting.ProgressBar1.Value = 50
        Catch ex As Exception

        End Try
        Try
            ' A failed read sets Contents to Nothing and shows the error text; the next block then
            ' skips the comparison.
            Dim sr As New StreamReader(myWebClient.OpenRead(RemoteUri))

            Contents = sr.ReadToEnd()
            sr.Close()
        Catch ex As Exception
            Contents = Nothing
            connecting.connstatuslbl.Text = "Could not find file" & ex.Message
        End Try
        Try
            connecting.ProgressBar1.Value = 80

            ' In VB, Nothing equals "" in this comparison, so a failed or empty download skips the
            ' version check and no result panel is shown.
            If Contents <> "" Then

                OnlineVersion = Contents
                connecting.ProgressBar1.Value = 100


                ' Version compares component by component as numbers, so "1.2.10" is newer than
                ' "1.2.9", unlike a plain string compare. A file whose text is not a valid version
                ' string throws and shows "Could not read file".
                If New Version(OnlineVersion) > New Version(Myversion) Then
                    connecting.connstatuslbl.ForeColor = Color.LightGreen
                    connecting.Panel1.Visible = True
                    connecting.connstatuslbl.Text = "New version avaible"
                    connecting.oldlbl.Text = Myversion
                    connecting.newlbl.Text = OnlineVersion
                Else
                    connecting.connstatuslbl.ForeColor = Color.Red
                    connecting.Panel1.Visible = True
                    connecting.connstatuslbl.Text = "No update avaible"
                    connecting.oldlbl.Text = Myversion
                    connecting.newlbl.Text = OnlineVersion
                    connecting.yesbtn.Visible = False
                    connecting.dllbl.Text = "Try later"
                    connecting.nobtn.Text = "Close"
                End If

            End If
        Catch ex As Exception
            connecting.connstatuslbl.Text = "Could not read file"
        End Try
        NotifyIcon1.Visible = True

    End Sub

    ''' <summary>
    ''' Reads a "|"-separated list whose entries have the form "path,name", e.g.
    ''' "C:\Tools\app.exe,App|", and adds each entry whose name is not already a menu item text.
    ''' </summary>
    Private Sub AddToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim myWebClient As New WebClient()
        Dim sr As New StreamReader(myWebClient.OpenRead("C:\temp\RightClickItems.cfg"))

        Contents = sr.ReadToEnd()
        sr.Close()


        Dim array As New ArrayList
        Dim defaultarray As New ArrayList

        ' A trailing "|" yields an empty last piece; the length check below drops it along with
        ' any entry of two characters or fewer.
        For Each _varinfilestring As String In Contents.Split("|")
            array.Add(_varinfilestring)
        Next


        Dim menuitem As Object
        For Each menuitem In Me.ContextMenuStrip1.Items
            defaultarray.Add(menuitem.ToString)
        Next
        ' A separator is added before the loaded entries whenever the file has any content.
        If Contents <> "" Then
            ContextMenuStrip1.Items.Add(New ToolStripSeparator)
        End If

        For Each filestring As String In array

            If (Not String.IsNullOrEmpty(filestring) And filestring.Length > 2) Then
                ' The name is the text after the last comma and the path is the text before the
                ' first comma, so a path containing a comma is cut short.
                If Not defaultarray.Contains(filestring.Substring(filestring.LastIndexOf(",") + 1)) Then
                    Try

                        ' Uses the icon Windows associates with the file; a missing path throws
                        ' and is reported by the Catch for that entry only.
                        Dim img As System.Drawing.Icon = System.Drawing.Icon.ExtractAssociatedIcon(filestring.Substring(0, filestring.IndexOf(",")))
                        Dim pic As Bitmap = img.ToBitmap

                        Dim additems As ToolStripMenuItem = DirectCast(ContextMenuStrip1.Items.Add(filestring, pic, AddressOf MenuClick), ToolStripMenuItem)

                        blnClose = additems.CanSelect

                        additems.ImageScaling = ToolStripItemImageScaling.None


                        additems.Tag = filestring.Substring(0, filestring.IndexOf(","))
                        additems.Text = filestring.Substring(filestring.LastIndexOf(",") + 1)

                        ' CheckOnClick lets these items hold the checked state that the
                        ' middle-click handler toggles.
                        additems.CheckOnClick = True


                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Handler for every database-loaded item: the Tag holds the program path and is passed to
    ''' Process.Start, so errors such as a missing file appear in a message box.
    ''' </summary>
    Public Sub MenuClick(ByVal sender As Object, ByVal e As EventArgs)
        Try

            System.Diagnostics.Process.Start(sender.tag.ToString)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Pins the object, reads its address as a 32-bit integer and frees the handle before
    ''' returning.
    ''' </summary>
    Private Function StrPtr(ByVal obj As Object) As Int32
        Dim ConversionHandle As GCHandle = GCHandle.Alloc(obj, GCHandleType.Pinned)
        StrPtr = ConversionHandle.AddrOfPinnedObject.ToInt32()
        ConversionHandle.Free()
    End Function
    Public Sub loadtomenu()


        ' ToString of a ToolStripItem returns its Text, so this list holds the current menu labels
        ' used as the duplicate check.
        Dim array As New ArrayList

        For Each _defaultmenuitem As Object In Me.ContextMenuStrip1.Items
            array.Add(_defaultmenuitem.ToString)

        Next

        ' The same Documents path and provider string as Load, so both read the same database
        ' file.
        HomePath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
        Dim ConnString As String
        ConnString = "provider=Microsoft.ACE.OLEDB.12.0; data source=" & HomePath & "\RightClickItems.accdb;"
        Dim conn As New OleDb.OleDbConnection(ConnString)

        If conn.State = ConnectionState.Open Then
            conn.Close()
        End If
        conn.Open()

        Dim cmd As IDbCommand
        cmd = conn.CreateCommand
        ' Ordering by ShowName means new entries are appended to the menu in alphabetical order.
        cmd.CommandText = "SELECT * FROM menuitems order by ShowName"

        Dim dr As IDataReader = cmd.ExecuteReader
        While dr.Read = True


            ' Rows whose ShowName is already on the menu are skipped.
            If array.Contains(dr("ShowName").ToString) = False Then


                Try
                    ' If the icon can't be extracted, for example because the path no longer
                    ' exists, that row is reported and skipped while the rest still load.
                    Dim img As System.Drawing.Icon = System.Drawing.Icon.ExtractAssociatedIcon(dr("path").ToString)
                    Dim pic As Bitmap = img.ToBitmap
                    ' The item is created with the path as its text and then relabelled, so the
                    ' visible label is ShowName while the Tag keeps the path for MenuClick.
                    Dim additems As ToolStripMenuItem = DirectCast(ContextMenuStrip1.Items.Add(dr("path").ToString, pic, AddressOf MenuClick), ToolStripMenuItem)
                    additems.ImageScaling = ToolStripItemImageScaling.None
                    additems.Tag = dr("path").ToString
                    additems.Text = dr("ShowName").ToString
                    ' ComboBox1 keeps the names loaded by this method and is the list
                    ' RemoveToolStripMenuItem_Click deletes from.
                    ComboBox1.Items.Add(dr("ShowName").ToString)

                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try


            End If
            ContextMenuStrip1.Refresh()
        End While
        conn.Close()
    End Sub
    ''' <summary>
    ''' On a middle click, flips the checked state of each menu item whose text matches a name in
    ''' Contents, which is expected in the "path,name|" form.
    ''' </summary>
    Private Sub ContextMenuStrip1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button() = MouseButtons.Middle Then
            Dim contentsarray As New ArrayList
            Dim savearray As New ArrayList
            Dim writearray As New ArrayList

            For Each filestring As String In Contents.Split("|")
                contentsarray.Add(filestring)
            Next
            Dim menuitem As New ToolStripMenuItem
            For Each menuitem In Me.ContextMenuStrip1.Items
                For Each menuitemconts As String In contentsarray
                    If menuitem.Text = menuitemconts.Substring(menuitemconts.LastIndexOf(",") + 1) Then

                        ' writearray collects each matched item as "path,name|", the same form as
                        ' the parsed Contents.
                        writearray.Add(menuitem.Tag & "," & menuitem.Text & "|")
                        If menuitem.CheckState = CheckState.Checked Then
                            menuitem.CheckState = CheckState.Unchecked
                        Else
                            menuitem.CheckState = CheckState.Checked
                        End If
                    End If
                    ContextMenuStrip1.Refresh()
                Next

            Next

        End If


    End Sub
    ''' <summary>
    ''' Lets the user pick an .exe under Program Files and passes the chosen path and a default
    ''' display name to inputboxform, which is shown without waiting for it to close.
    ''' </summary>
    Private Sub AddProgramToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddProgramToolStripMenuItem.Click
        Try
            ContextMenuStrip1.Visible = False
            Dim showname As String = Nothing
            Dim filename As String = Nothing

            Dim fileDialog As New OpenFileDialog()

            fileDialog.Title = "Select a program to add"

            fileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
            fileDialog.Filter = "Select file (*.exe)|*.exe"
            fileDialog.FilterIndex = 2
            fileDialog.AddExtension = False
            If fileDialog.ShowDialog() = DialogResult.OK Then

                filename = fileDialog.FileName
                ' The display name defaults to the file name with its extension, cut at the platform's
                ' directory separator, e.g. "C:\Program Files\App\app.exe" gives "app.exe".
                showname = filename.Substring(filename.LastIndexOf(Path.DirectorySeparatorChar) + 1)
                ' inputboxform receives the path and suggested name in its text boxes.
                inputboxform._filepath.Text = filename
                inputboxform.Showname.Text = showname
                fileDialog.Dispose()
                inputboxform.Show()
            End If
        Catch ex As Exception
            MsgBox("a" & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Deletes the program selected in ComboBox1 from the database and from the menu, then reloads
    ''' the menu.
    ''' </summary>
    Private Sub RemoveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveToolStripMenuItem.Click


        Try
            Try
                ' SelectedIndex -1 means nothing is selected, so only a prompt is shown.
                If ComboBox1.SelectedIndex = -1 Then
                    MsgBox("Select a program to remove from the dropdownlist")
                Else
                    HomePath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
                    Dim ConnString As String
                    ConnString = "provider=Microsoft.ACE.OLEDB.12.0; data source=" & HomePath & "\RightClickItems.accdb;"
                    Dim conn As New OleDb.OleDbConnection(ConnString)
                    Dim removeprogram As String
                    removeprogram = ComboBox1.SelectedItem.ToString
                    conn.Open()

                    Dim cmd As IDbCommand
                    cmd = conn.CreateCommand

                    ' OleDb binds parameters by position, so the single "?" takes the one unnamed
                    ' parameter added below.
                    cmd.CommandText = "delete from menuitems where ShowName = ?"
                    Dim removeparam As IDbDataParameter = cmd.CreateParameter()
                    removeparam.Value = removeprogram
                    cmd.Parameters.Add(removeparam)

                    ' ExecuteReader runs the DELETE; the connection is closed right after, before
                    ' the menu is updated.
                    Dim dr As IDataReader = cmd.ExecuteReader
                    conn.Close()
                    Dim menuitem As New ToolStripMenuItem
                    ' Iterating over an ArrayList copy lets items be removed from the live
                    ' collection without invalidating the loop.
                    For Each menuitem In New ArrayList(Me.ContextMenuStrip1.Items)
                        If (menuitem.ToString) = ComboBox1.SelectedItem.ToString Then
                            ' The item leaves the menu, so the same name can be added again.
                            ContextMenuStrip1.Items.Remove(menuitem)
                        Else

                        End If
                    Next
                    ComboBox1.Items.Remove(removeprogram)
                    ContextMenuStrip1.Visible = True
                    ' The row is deleted before this reload, so loadtomenu does not put the
                    ' removed program back on the menu.
                    loadtomenu()
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Reads the all-users startup folder from the "Common Startup" value under HKLM Shell Folders
    ''' and creates the shortcut there; writing there usually needs admin rights, which is why Load
    ''' removes this entry for non-admins.
    ''' </summary>
    Private Sub ForAllUsersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForAllUsersToolStripMenuItem.Click
        Try
            Dim regKey As Microsoft.Win32.RegistryKey
            regKey = Registry.LocalMachine
            Dim key As Object
            regKey = regKey.OpenSubKey("SOFTWARE\\Microsoft\\Windows\CurrentVersion\\Explorer\\Shell Folders")
            key = regKey.GetValue("Common Startup")

            installShortCutLocation = CStr(key)
            CreateShortCutOnStartup(installShortCutLocation)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' The current user's Startup folder needs no admin rights.
    ''' </summary>
    Private Sub ForCurrentUserToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForCurrentUserToolStripMenuItem.Click

        Try
            installShortCutLocation = System.Environment.GetFolderPath(Environment.SpecialFolder.Startup)
            CreateShortCutOnStartup(installShortCutLocation)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Writes "&lt;AssemblyName&gt;.lnk" into the given folder, pointing at this executable with
    ''' its folder as the working directory, e.g. "RightClick.lnk" in the Startup folder. The
    ''' declared return type is String, so the True and False below come back as "True" and "False".
    ''' </summary>
    Public Function CreateShortCutOnStartup(ByVal installShortCutLocation As String) As String
        Try
            Dim assemblylocation As String = System.Reflection.Assembly.GetExecutingAssembly().Location
            ' Strips the file name at the platform's directory separator to get the folder, e.g.
            ' "C:\Apps\RightClick.exe" gives "C:\Apps".
            assemblylocation = assemblylocation.Substring(0, assemblylocation.LastIndexOf(Path.DirectorySeparatorChar))
            AssemblyName = Reflection.Assembly.GetEntryAssembly().GetName().Name

            ' WshShell comes from Interop.IWshRuntimeLibrary.dll, the file Load requires next to
            ' the executable.
            Dim shell As New IWshRuntimeLibrary.WshShell
            Dim link As IWshRuntimeLibrary.IWshShortcut = DirectCast(shell.CreateShortcut(installShortCutLocation & "\" & AssemblyName & ".lnk"), IWshRuntimeLibrary.IWshShortcut)

            link.TargetPath = System.Reflection.Assembly.GetExecutingAssembly().Location
            link.Description = AssemblyName
            link.WorkingDirectory = assemblylocation
            link.Save()
            MsgBox("Successfully added " & AssemblyName & " in " & installShortCutLocation)
            Return True
        Catch ex As Exception
            ' Only access-denied errors get an explanation; any other failure returns False with
            ' no message.
            Dim match As String = "E_ACCESSDENIED"
            If Regex.IsMatch(ex.Message, match) = True Then
                MsgBox("Cant write to folder " & installShortCutLocation & vbNewLine & vbNewLine & "Add yourself to write list of that folder")
            End If
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Opens the driver download in a new WebBrowser control that is never placed on a form.
    ''' </summary>
    Private Sub InstallOleDBAccessDatabaseDriversToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstallOleDBAccessDatabaseDriversToolStripMenuItem.Click
        Try
            Dim browser As New WebBrowser()
            browser.Navigate("https://dc223.4shared.com/download/-fzmzX1p/AceDBDrivers.msi")
        Catch ex As HttpListenerException
            connecting.connstatuslbl.Text = "An http errror occured"
        Catch ex As Exception
            connecting.connstatuslbl.Text = "Could not save file"
        End Try
    End Sub

    ''' <summary>
    ''' Loads the site into the browser form's WebBrowser and sets the form's title, then shows the
    ''' form.
    ''' </summary>
    Private Sub GoToWwwappaseuToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GoToWwwappaseuToolStripMenuItem.Click
        Try
            browser.Text = "http://toolmaker.example"
            browser.WebBrowser1.Navigate("http://toolmaker.example")
            browser.Show()
        Catch ex As HttpListenerException
            connecting.connstatuslbl.Text = "An http errror occured"
        Catch ex As Exception
            connecting.connstatuslbl.Text = "Could not save file"
        End Try
    End Sub


    ''' <summary>
    ''' Same pattern as the site entry: the browser form shows the donation page.
    ''' </summary>
    Private Sub DonateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DonateToolStripMenuItem.Click
        Try
            browser.Text = "www.paypal.com"
            browser.WebBrowser1.Navigate("https://www.paypal.com/cgi-bin/webscr?cmd=_s-xclick&hosted_button_id=YOUR_BUTTON_ID")
            browser.Show()
        Catch ex As HttpListenerException
            connecting.connstatuslbl.Text = "An http errror occured"
        Catch ex As Exception
            connecting.connstatuslbl.Text = "An http errror occured"
        End Try
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        ' The tooltip is attached to the whole ContextMenuStrip1, not to the item, so each hover
        ' handler below replaces the previous title and text.
        ToolTip1.SetToolTip(ContextMenuStrip1, "Use the menus to add/remove programs" & vbNewLine & " or to do varios tasks")
        ToolTip1.ToolTipTitle = "Use items in settings menu to administer your menu"
        ToolTip1.Active = True
    End Sub

    Private Sub ExplorerToolStripMenuItem_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExplorerToolStripMenuItem.MouseHover
        ' Every MouseHover handler sets the title and text and reactivates ToolTip1, so the last
        ' item hovered decides what the strip's tooltip shows.
        ToolTip1.ToolTipTitle = "Use the Explorer"
        ToolTip1.SetToolTip(ContextMenuStrip1, "Use the Explorer to explore files on your computer")
        ToolTip1.Active = True
    End Sub

    Private Sub RestartComputerToolStripMenuItem_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles RestartComputerToolStripMenuItem.MouseHover
        ToolTip1.ToolTipTitle = "Restart Computer"
        ToolTip1.SetToolTip(ContextMenuStrip1, "Restart computer in 10 seconds")
        ToolTip1.Active = True
    End Sub
    Private Sub ShutDownComputerToolStripMenuItem_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShutDownComputerToolStripMenuItem.MouseHover
        ToolTip1.ToolTipTitle = "Shutdown Computer"
        ToolTip1.SetToolTip(ContextMenuStrip1, "Shutdown Computer in 10 seconds")
        ToolTip1.Active = True
    End Sub

    Private Sub ToolStripMenuItem1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.MouseHover
        ToolTip1.SetToolTip(ContextMenuStrip1, "Use the shortcuts to add/remove programs" & vbNewLine & " or to do varios tasks")
        ToolTip1.ToolTipTitle = "Use settingsmenu to administer your menu"
        ToolTip1.Active = True
    End Sub

End Class
