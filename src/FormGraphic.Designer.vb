<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormGraphic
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
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.MenuFile = New System.Windows.Forms.MenuStrip()
        Me.MenuItemFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSaveJPEG = New System.Windows.Forms.ToolStripMenuItem()
        Me.DT_start = New System.Windows.Forms.DateTimePicker()
        Me.DT_end = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FilterStringToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuFile.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(23, 117)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(971, 317)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'MenuFile
        '
        Me.MenuFile.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItemFile, Me.OptionsToolStripMenuItem})
        Me.MenuFile.Location = New System.Drawing.Point(0, 0)
        Me.MenuFile.Name = "MenuFile"
        Me.MenuFile.Size = New System.Drawing.Size(1111, 24)
        Me.MenuFile.TabIndex = 1
        Me.MenuFile.Text = "MenuStrip"
        '
        'MenuItemFile
        '
        Me.MenuItemFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuSaveJPEG})
        Me.MenuItemFile.Name = "MenuItemFile"
        Me.MenuItemFile.Size = New System.Drawing.Size(37, 20)
        Me.MenuItemFile.Text = "&File"
        '
        'MenuSaveJPEG
        '
        Me.MenuSaveJPEG.Name = "MenuSaveJPEG"
        Me.MenuSaveJPEG.Size = New System.Drawing.Size(152, 22)
        Me.MenuSaveJPEG.Text = "Save As JPEG"
        '
        'DT_start
        '
        Me.DT_start.Location = New System.Drawing.Point(12, 72)
        Me.DT_start.Name = "DT_start"
        Me.DT_start.Size = New System.Drawing.Size(200, 20)
        Me.DT_start.TabIndex = 2
        '
        'DT_end
        '
        Me.DT_end.Location = New System.Drawing.Point(794, 72)
        Me.DT_end.Name = "DT_end"
        Me.DT_end.Size = New System.Drawing.Size(200, 20)
        Me.DT_end.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(65, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Start Date"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(872, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "End Date"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FilterStringToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'FilterStringToolStripMenuItem
        '
        Me.FilterStringToolStripMenuItem.Name = "FilterStringToolStripMenuItem"
        Me.FilterStringToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.FilterStringToolStripMenuItem.Text = "Filter String"
        '
        'FormGraphic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1111, 481)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DT_end)
        Me.Controls.Add(Me.DT_start)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.MenuFile)
        Me.MainMenuStrip = Me.MenuFile
        Me.Name = "FormGraphic"
        Me.Text = "FormGraphic"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuFile.ResumeLayout(False)
        Me.MenuFile.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents MenuFile As System.Windows.Forms.MenuStrip
    Friend WithEvents MenuItemFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSaveJPEG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DT_start As System.Windows.Forms.DateTimePicker
    Friend WithEvents DT_end As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FilterStringToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
