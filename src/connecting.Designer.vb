<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class connecting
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(connecting))
        Me.connstatuslbl = New System.Windows.Forms.Label()
        Me.yesbtn = New System.Windows.Forms.Button()
        Me.nobtn = New System.Windows.Forms.Button()
        Me.oldlbl = New System.Windows.Forms.Label()
        Me.newlbl = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.dllbl = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'connstatuslbl
        '
        Me.connstatuslbl.AutoSize = True
        Me.connstatuslbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.connstatuslbl.Location = New System.Drawing.Point(173, 9)
        Me.connstatuslbl.Name = "connstatuslbl"
        Me.connstatuslbl.Size = New System.Drawing.Size(241, 25)
        Me.connstatuslbl.TabIndex = 0
        Me.connstatuslbl.Text = "Connecting, please wait"
        '
        'yesbtn
        '
        Me.yesbtn.Location = New System.Drawing.Point(6, 143)
        Me.yesbtn.Name = "yesbtn"
        Me.yesbtn.Size = New System.Drawing.Size(75, 23)
        Me.yesbtn.TabIndex = 1
        Me.yesbtn.Text = "Yes"
        Me.yesbtn.UseVisualStyleBackColor = True
        '
        'nobtn
        '
        Me.nobtn.Location = New System.Drawing.Point(128, 143)
        Me.nobtn.Name = "nobtn"
        Me.nobtn.Size = New System.Drawing.Size(75, 23)
        Me.nobtn.TabIndex = 2
        Me.nobtn.Text = "No"
        Me.nobtn.UseVisualStyleBackColor = True
        '
        'oldlbl
        '
        Me.oldlbl.AutoSize = True
        Me.oldlbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oldlbl.Location = New System.Drawing.Point(108, 9)
        Me.oldlbl.Name = "oldlbl"
        Me.oldlbl.Size = New System.Drawing.Size(73, 16)
        Me.oldlbl.TabIndex = 3
        Me.oldlbl.Text = "Oldversion"
        '
        'newlbl
        '
        Me.newlbl.AutoSize = True
        Me.newlbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.newlbl.Location = New System.Drawing.Point(108, 25)
        Me.newlbl.Name = "newlbl"
        Me.newlbl.Size = New System.Drawing.Size(79, 16)
        Me.newlbl.TabIndex = 4
        Me.newlbl.Text = "Newversion"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.dllbl)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.yesbtn)
        Me.Panel1.Controls.Add(Me.newlbl)
        Me.Panel1.Controls.Add(Me.nobtn)
        Me.Panel1.Controls.Add(Me.oldlbl)
        Me.Panel1.Location = New System.Drawing.Point(189, 80)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(216, 169)
        Me.Panel1.TabIndex = 5
        Me.Panel1.Visible = False
        '
        'dllbl
        '
        Me.dllbl.AutoSize = True
        Me.dllbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dllbl.Location = New System.Drawing.Point(17, 100)
        Me.dllbl.Name = "dllbl"
        Me.dllbl.Size = New System.Drawing.Size(170, 20)
        Me.dllbl.TabIndex = 7
        Me.dllbl.Text = "Download the update?"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 16)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Online version"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 16)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Your version"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(178, 51)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(236, 23)
        Me.ProgressBar1.TabIndex = 6
        '
        'connecting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(563, 272)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.connstatuslbl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "connecting"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "connecting"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents connstatuslbl As System.Windows.Forms.Label
    Friend WithEvents yesbtn As System.Windows.Forms.Button
    Friend WithEvents nobtn As System.Windows.Forms.Button
    Friend WithEvents oldlbl As System.Windows.Forms.Label
    Friend WithEvents newlbl As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dllbl As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
End Class
