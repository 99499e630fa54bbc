<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogAddActive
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.TB_tagid = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TB_rxname = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DTP_datetime = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NUD_lat = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.NUD_lon = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TB_extra = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.NUD_lat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_lon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(189, 227)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'TB_tagid
        '
        Me.TB_tagid.Location = New System.Drawing.Point(118, 18)
        Me.TB_tagid.Name = "TB_tagid"
        Me.TB_tagid.Size = New System.Drawing.Size(87, 20)
        Me.TB_tagid.TabIndex = 11
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Tag ID"
        '
        'TB_rxname
        '
        Me.TB_rxname.Location = New System.Drawing.Point(118, 50)
        Me.TB_rxname.Name = "TB_rxname"
        Me.TB_rxname.Size = New System.Drawing.Size(87, 20)
        Me.TB_rxname.TabIndex = 13
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Receiver"
        '
        'DTP_datetime
        '
        Me.DTP_datetime.CustomFormat = "MM/dd/yyyy HH:mm:ss"
        Me.DTP_datetime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTP_datetime.Location = New System.Drawing.Point(118, 82)
        Me.DTP_datetime.Name = "DTP_datetime"
        Me.DTP_datetime.Size = New System.Drawing.Size(150, 20)
        Me.DTP_datetime.TabIndex = 15
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(23, 85)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Date && Time"
        '
        'NUD_lat
        '
        Me.NUD_lat.DecimalPlaces = 6
        Me.NUD_lat.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NUD_lat.Location = New System.Drawing.Point(118, 114)
        Me.NUD_lat.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
        Me.NUD_lat.Minimum = New Decimal(New Integer() {90, 0, 0, -2147483648})
        Me.NUD_lat.Name = "NUD_lat"
        Me.NUD_lat.Size = New System.Drawing.Size(120, 20)
        Me.NUD_lat.TabIndex = 17
        Me.NUD_lat.Value = New Decimal(New Integer() {32185043, 0, 0, 393216})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(23, 116)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(22, 13)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Lat"
        '
        'NUD_lon
        '
        Me.NUD_lon.DecimalPlaces = 6
        Me.NUD_lon.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NUD_lon.Location = New System.Drawing.Point(118, 146)
        Me.NUD_lon.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.NUD_lon.Minimum = New Decimal(New Integer() {180, 0, 0, -2147483648})
        Me.NUD_lon.Name = "NUD_lon"
        Me.NUD_lon.Size = New System.Drawing.Size(120, 20)
        Me.NUD_lon.TabIndex = 19
        Me.NUD_lon.Value = New Decimal(New Integer() {110917998, 0, 0, -2147090432})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(23, 148)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(25, 13)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Lon"
        '
        'TB_extra
        '
        Me.TB_extra.Location = New System.Drawing.Point(118, 178)
        Me.TB_extra.Name = "TB_extra"
        Me.TB_extra.Size = New System.Drawing.Size(188, 20)
        Me.TB_extra.TabIndex = 21
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(23, 181)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(31, 13)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "Extra"
        '
        'DialogAddActive
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(347, 268)
        Me.Controls.Add(Me.TB_extra)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.NUD_lon)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.NUD_lat)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.DTP_datetime)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TB_rxname)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TB_tagid)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogAddActive"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add Active Detection"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.NUD_lat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_lon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents TB_tagid As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TB_rxname As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DTP_datetime As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents NUD_lat As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents NUD_lon As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TB_extra As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class
