<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormXlate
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
        Me.ProcFileBtn = New System.Windows.Forms.Button()
        Me.XlateFileBtn = New System.Windows.Forms.Button()
        Me.ExitBtn = New System.Windows.Forms.Button()
        Me.SaveBtn = New System.Windows.Forms.Button()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.ProcFilenamelbl = New System.Windows.Forms.Label()
        Me.XlateFileNamelbl = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.NumXlateslbl = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ProcFileBtn
        '
        Me.ProcFileBtn.Location = New System.Drawing.Point(28, 25)
        Me.ProcFileBtn.Name = "ProcFileBtn"
        Me.ProcFileBtn.Size = New System.Drawing.Size(90, 23)
        Me.ProcFileBtn.TabIndex = 0
        Me.ProcFileBtn.Text = "File to Process"
        Me.ProcFileBtn.UseVisualStyleBackColor = True
        '
        'XlateFileBtn
        '
        Me.XlateFileBtn.Location = New System.Drawing.Point(186, 25)
        Me.XlateFileBtn.Name = "XlateFileBtn"
        Me.XlateFileBtn.Size = New System.Drawing.Size(115, 23)
        Me.XlateFileBtn.TabIndex = 1
        Me.XlateFileBtn.Text = "Translation File"
        Me.XlateFileBtn.UseVisualStyleBackColor = True
        '
        'ExitBtn
        '
        Me.ExitBtn.Location = New System.Drawing.Point(28, 495)
        Me.ExitBtn.Name = "ExitBtn"
        Me.ExitBtn.Size = New System.Drawing.Size(75, 23)
        Me.ExitBtn.TabIndex = 2
        Me.ExitBtn.Text = "Quit"
        Me.ExitBtn.UseVisualStyleBackColor = True
        '
        'SaveBtn
        '
        Me.SaveBtn.Location = New System.Drawing.Point(226, 495)
        Me.SaveBtn.Name = "SaveBtn"
        Me.SaveBtn.Size = New System.Drawing.Size(75, 23)
        Me.SaveBtn.TabIndex = 3
        Me.SaveBtn.Text = "Process"
        Me.SaveBtn.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(28, 130)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(273, 303)
        Me.ListBox1.TabIndex = 4
        '
        'ProcFilenamelbl
        '
        Me.ProcFilenamelbl.AutoSize = True
        Me.ProcFilenamelbl.Location = New System.Drawing.Point(28, 66)
        Me.ProcFilenamelbl.Name = "ProcFilenamelbl"
        Me.ProcFilenamelbl.Size = New System.Drawing.Size(31, 13)
        Me.ProcFilenamelbl.TabIndex = 5
        Me.ProcFilenamelbl.Text = "none"
        '
        'XlateFileNamelbl
        '
        Me.XlateFileNamelbl.AutoSize = True
        Me.XlateFileNamelbl.Location = New System.Drawing.Point(183, 70)
        Me.XlateFileNamelbl.Name = "XlateFileNamelbl"
        Me.XlateFileNamelbl.Size = New System.Drawing.Size(31, 13)
        Me.XlateFileNamelbl.TabIndex = 6
        Me.XlateFileNamelbl.Text = "none"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(123, 105)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Results:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(95, 445)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(119, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Number of Translations:"
        '
        'NumXlateslbl
        '
        Me.NumXlateslbl.AutoSize = True
        Me.NumXlateslbl.Location = New System.Drawing.Point(232, 445)
        Me.NumXlateslbl.Name = "NumXlateslbl"
        Me.NumXlateslbl.Size = New System.Drawing.Size(13, 13)
        Me.NumXlateslbl.TabIndex = 9
        Me.NumXlateslbl.Text = "0"
        '
        'FormXlate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(334, 530)
        Me.Controls.Add(Me.NumXlateslbl)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.XlateFileNamelbl)
        Me.Controls.Add(Me.ProcFilenamelbl)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.SaveBtn)
        Me.Controls.Add(Me.ExitBtn)
        Me.Controls.Add(Me.XlateFileBtn)
        Me.Controls.Add(Me.ProcFileBtn)
        Me.Name = "FormXlate"
        Me.Text = "FormXlate"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ProcFileBtn As System.Windows.Forms.Button
    Friend WithEvents XlateFileBtn As System.Windows.Forms.Button
    Friend WithEvents ExitBtn As System.Windows.Forms.Button
    Friend WithEvents SaveBtn As System.Windows.Forms.Button
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents ProcFilenamelbl As System.Windows.Forms.Label
    Friend WithEvents XlateFileNamelbl As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents NumXlateslbl As System.Windows.Forms.Label

End Class
