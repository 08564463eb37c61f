<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class inputboxform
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(inputboxform))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Showname = New System.Windows.Forms.TextBox
        Me._save = New System.Windows.Forms.Button
        Me._cancel = New System.Windows.Forms.Button
        Me._filepath = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(29, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(325, 25)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Type the name of the application"
        '
        'Showname
        '
        Me.Showname.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Showname.Location = New System.Drawing.Point(30, 86)
        Me.Showname.Name = "Showname"
        Me.Showname.Size = New System.Drawing.Size(324, 26)
        Me.Showname.TabIndex = 1
        '
        '_save
        '
        Me._save.Location = New System.Drawing.Point(93, 128)
        Me._save.Name = "_save"
        Me._save.Size = New System.Drawing.Size(75, 23)
        Me._save.TabIndex = 2
        Me._save.Text = "Save"
        Me._save.UseVisualStyleBackColor = True
        '
        '_cancel
        '
        Me._cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me._cancel.Location = New System.Drawing.Point(212, 128)
        Me._cancel.Name = "_cancel"
        Me._cancel.Size = New System.Drawing.Size(75, 23)
        Me._cancel.TabIndex = 3
        Me._cancel.Text = "Cancel"
        Me._cancel.UseVisualStyleBackColor = True
        '
        '_filepath
        '
        Me._filepath.AutoSize = True
        Me._filepath.Location = New System.Drawing.Point(71, 67)
        Me._filepath.Name = "_filepath"
        Me._filepath.Size = New System.Drawing.Size(31, 13)
        Me._filepath.TabIndex = 4
        Me._filepath.Text = "nada"
        Me._filepath.Visible = False
        '
        'inputboxform
        '
        Me.AcceptButton = Me._save
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me._cancel
        Me.ClientSize = New System.Drawing.Size(385, 175)
        Me.Controls.Add(Me._filepath)
        Me.Controls.Add(Me._cancel)
        Me.Controls.Add(Me._save)
        Me.Controls.Add(Me.Showname)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "inputboxform"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Type the name of the application"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Showname As System.Windows.Forms.TextBox
    Friend WithEvents _save As System.Windows.Forms.Button
    Friend WithEvents _cancel As System.Windows.Forms.Button
    Friend WithEvents _filepath As System.Windows.Forms.Label
End Class
