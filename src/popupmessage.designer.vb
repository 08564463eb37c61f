<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class popupmessage
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(popupmessage))
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DonateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddProgramToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ComboBox1 = New System.Windows.Forms.ToolStripComboBox()
        Me.RemoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ForCurrentUserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ForAllUsersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShutMeDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckForUpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InstallOleDBAccessDatabaseDriversToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GoToWwwappaseuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShutDownComputerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RestartComputerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExplorerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.NotifyIcon1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Visible = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ShutDownComputerToolStripMenuItem, Me.RestartComputerToolStripMenuItem, Me.ExplorerToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.ShowItemToolTips = False
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(259, 220)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DonateToolStripMenuItem, Me.AddProgramToolStripMenuItem, Me.ToolStripSeparator2, Me.ComboBox1, Me.RemoveToolStripMenuItem, Me.ToolStripSeparator3, Me.ForCurrentUserToolStripMenuItem, Me.ForAllUsersToolStripMenuItem, Me.AboutToolStripMenuItem, Me.ShutMeDownToolStripMenuItem, Me.CheckForUpdateToolStripMenuItem, Me.InstallOleDBAccessDatabaseDriversToolStripMenuItem, Me.GoToWwwappaseuToolStripMenuItem})
        Me.ToolStripMenuItem1.Image = CType(resources.GetObject("ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(258, 54)
        Me.ToolStripMenuItem1.Text = "Settings"
        '
        'DonateToolStripMenuItem
        '
        Me.DonateToolStripMenuItem.Image = CType(resources.GetObject("DonateToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DonateToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.DonateToolStripMenuItem.Name = "DonateToolStripMenuItem"
        Me.DonateToolStripMenuItem.Size = New System.Drawing.Size(418, 56)
        Me.DonateToolStripMenuItem.Text = "Donate"
        Me.DonateToolStripMenuItem.ToolTipText = "You are free to donate"
        '
        'AddProgramToolStripMenuItem
        '
        Me.AddProgramToolStripMenuItem.Image = CType(resources.GetObject("AddProgramToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AddProgramToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AddProgramToolStripMenuItem.Name = "AddProgramToolStripMenuItem"
        Me.AddProgramToolStripMenuItem.Size = New System.Drawing.Size(418, 56)
        Me.AddProgramToolStripMenuItem.Text = "Add new program"
        Me.AddProgramToolStripMenuItem.ToolTipText = "Add programs to your menu"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(415, 6)
        '
        'ComboBox1
        '
        Me.ComboBox1.AutoSize = False
        Me.ComboBox1.BackColor = System.Drawing.SystemColors.Menu
        Me.ComboBox1.DropDownWidth = 300
        Me.ComboBox1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(300, 29)
        Me.ComboBox1.Text = "Select a program here to remove"
        Me.ComboBox1.ToolTipText = "Select a program here and press Remove selected program to remove it from menu"
        '
        'RemoveToolStripMenuItem
        '
        Me.RemoveToolStripMenuItem.Image = CType(resources.GetObject("RemoveToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RemoveToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.RemoveToolStripMenuItem.Name = "RemoveToolStripMenuItem"
        Me.RemoveToolStripMenuItem.Size = New System.Drawing.Size(418, 56)
        Me.RemoveToolStripMenuItem.Text = "Remove selected program above"
        Me.RemoveToolStripMenuItem.ToolTipText = "Remove to selected program above from the menu"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(415, 6)
        '
        'ForCurrentUserToolStripMenuItem
        '
        Me.ForCurrentUserToolStripMenuItem.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ForCurrentUserToolStripMenuItem.Image = CType(resources.GetObject("ForCurrentUserToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ForCurrentUserToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ForCurrentUserToolStripMenuItem.Name = "ForCurrentUserToolStripMenuItem"
        Me.ForCurrentUserToolStripMenuItem.Size = New System.Drawing.Size(418, 56)
        Me.ForCurrentUserToolStripMenuItem.Text = "Add to startup for current user"
        Me.ForCurrentUserToolStripMenuItem.ToolTipText = "Add RightClick to startup for current user only"
        '
        'ForAllUsersToolStripMenuItem
        '
        Me.ForAllUsersToolStripMenuItem.Image = CType(resources.GetObject("ForAllUsersToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ForAllUsersToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ForAllUsersToolStripMenuItem.Name = "ForAllUsersToolStripMenuItem"
        Me.ForAllUsersToolStripMenuItem.Size = New System.Drawing.Size(418, 56)
        Me.ForAllUsersToolStripMenuItem.Text = "Add to startup for or all users"
        Me.ForAllUsersToolStripMenuItem.ToolTipText = "Add RightClick to startup for all users"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Image = CType(resources.GetObject("AboutToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AboutToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(418, 56)
        Me.AboutToolStripMenuItem.Text = "About"
        Me.AboutToolStripMenuItem.ToolTipText = "More info on RightClick"
        '
        'ShutMeDownToolStripMenuItem
        '
        Me.ShutMeDownToolStripMenuItem.Image = CType(resources.GetObject("ShutMeDownToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ShutMeDownToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ShutMeDownToolStripMenuItem.Name = "ShutMeDownToolStripMenuItem"
        Me.ShutMeDownToolStripMenuItem.Size = New System.Drawing.Size(418, 56)
        Me.ShutMeDownToolStripMenuItem.Text = "Shut me Down"
        Me.ShutMeDownToolStripMenuItem.ToolTipText = "Shut RightClick down"
        '
        'CheckForUpdateToolStripMenuItem
        '
        Me.CheckForUpdateToolStripMenuItem.Name = "CheckForUpdateToolStripMenuItem"
        Me.CheckForUpdateToolStripMenuItem.Size = New System.Drawing.Size(418, 56)
        Me.CheckForUpdateToolStripMenuItem.Text = "Check for update"
        '
        'InstallOleDBAccessDatabaseDriversToolStripMenuItem
        '
        Me.InstallOleDBAccessDatabaseDriversToolStripMenuItem.Image = CType(resources.GetObject("InstallOleDBAccessDatabaseDriversToolStripMenuItem.Image"), System.Drawing.Image)
        Me.InstallOleDBAccessDatabaseDriversToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.InstallOleDBAccessDatabaseDriversToolStripMenuItem.Name = "InstallOleDBAccessDatabaseDriversToolStripMenuItem"
        Me.InstallOleDBAccessDatabaseDriversToolStripMenuItem.Size = New System.Drawing.Size(418, 56)
        Me.InstallOleDBAccessDatabaseDriversToolStripMenuItem.Text = "Install OleDB Access DB drivers"
        Me.InstallOleDBAccessDatabaseDriversToolStripMenuItem.ToolTipText = "Install OLEDB drivers, required for menuitems to be stored"
        '
        'GoToWwwappaseuToolStripMenuItem
        '
        Me.GoToWwwappaseuToolStripMenuItem.Image = CType(resources.GetObject("GoToWwwappaseuToolStripMenuItem.Image"), System.Drawing.Image)
        Me.GoToWwwappaseuToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GoToWwwappaseuToolStripMenuItem.Name = "GoToWwwappaseuToolStripMenuItem"
        Me.GoToWwwappaseuToolStripMenuItem.Size = New System.Drawing.Size(418, 56)
        Me.GoToWwwappaseuToolStripMenuItem.Text = "Go to http://toolmaker.example"
        Me.GoToWwwappaseuToolStripMenuItem.ToolTipText = "Visit http://toolmaker.example"
        '
        'ShutDownComputerToolStripMenuItem
        '
        Me.ShutDownComputerToolStripMenuItem.Image = CType(resources.GetObject("ShutDownComputerToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ShutDownComputerToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ShutDownComputerToolStripMenuItem.Name = "ShutDownComputerToolStripMenuItem"
        Me.ShutDownComputerToolStripMenuItem.Size = New System.Drawing.Size(258, 54)
        Me.ShutDownComputerToolStripMenuItem.Text = "Shut down computer"
        '
        'RestartComputerToolStripMenuItem
        '
        Me.RestartComputerToolStripMenuItem.Image = CType(resources.GetObject("RestartComputerToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RestartComputerToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.RestartComputerToolStripMenuItem.Name = "RestartComputerToolStripMenuItem"
        Me.RestartComputerToolStripMenuItem.Size = New System.Drawing.Size(258, 54)
        Me.RestartComputerToolStripMenuItem.Text = "Restart computer"
        '
        'ExplorerToolStripMenuItem
        '
        Me.ExplorerToolStripMenuItem.Image = CType(resources.GetObject("ExplorerToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExplorerToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ExplorerToolStripMenuItem.Name = "ExplorerToolStripMenuItem"
        Me.ExplorerToolStripMenuItem.Size = New System.Drawing.Size(258, 54)
        Me.ExplorerToolStripMenuItem.Text = "Explorer"
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(13, 30)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(116, 44)
        Me.WebBrowser1.TabIndex = 1
        Me.WebBrowser1.Visible = False
        '
        'popupmessage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(150, 46)
        Me.Controls.Add(Me.WebBrowser1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "popupmessage"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "rightClick information"
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.Transparent
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ShutDownComputerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RestartComputerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExplorerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ForCurrentUserToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ForAllUsersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents RemoveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShutMeDownToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckForUpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InstallOleDBAccessDatabaseDriversToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GoToWwwappaseuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents AddProgramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DonateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents ClearMessagesButton As System.Windows.Forms.Button
End Class
