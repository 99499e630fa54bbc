Imports System.Globalization

Partial Public Class FormDPC
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItemSetFolder = New System.Windows.Forms.MenuItem
        Me.Load_Tag_List = New System.Windows.Forms.MenuItem
        Me.MI_TagListSave = New System.Windows.Forms.MenuItem
        Me.Load_Raw_Files = New System.Windows.Forms.MenuItem
        Me.MenuItemExportSURfile = New System.Windows.Forms.MenuItem
        Me.Export_Filter = New System.Windows.Forms.MenuItem
        Me.MenuItemDisplayGraphic = New System.Windows.Forms.MenuItem
        Me.MenuAppend = New System.Windows.Forms.MenuItem
        Me.MI_SaveOccur = New System.Windows.Forms.MenuItem
        Me.MI_LoadOccur = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.Menu_psi = New System.Windows.Forms.MenuItem
        Me.Menu_feet = New System.Windows.Forms.MenuItem
        Me.Menu_meters = New System.Windows.Forms.MenuItem
        Me.Menu_FreshWater = New System.Windows.Forms.MenuItem
        Me.Menu_SaltWater = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.Menu_degC = New System.Windows.Forms.MenuItem
        Me.Menu_degF = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.Menu_AdvOptions = New System.Windows.Forms.MenuItem
        Me.MenuItemMore = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MI_unk = New System.Windows.Forms.MenuItem
        Me.MI_rxlist = New System.Windows.Forms.MenuItem
        Me.HelpMenuItem = New System.Windows.Forms.MenuItem
        Me.AboutMenuItem = New System.Windows.Forms.MenuItem
        Me.LaunchHelpMenuItem = New System.Windows.Forms.MenuItem
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.LabelSelected = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.LabelDetections = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.LabelTags = New System.Windows.Forms.Label
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.ButtonSaveDetect = New System.Windows.Forms.Button
        Me.ButtonScan = New System.Windows.Forms.Button
        Me.LabelFilePrefix = New System.Windows.Forms.Label
        Me.LabelFileName = New System.Windows.Forms.Label
        Me.LabelTelem = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.LabelProjectFolder = New System.Windows.Forms.Label
        Me.DGVtags = New System.Windows.Forms.DataGridView
        Me.ButtonScanTelemetry = New System.Windows.Forms.Button
        Me.ButtonConfidence = New System.Windows.Forms.Button
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Menu_Redo = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Redo_KeepTL = New System.Windows.Forms.ToolStripMenuItem
        Me.Menu_Graphic = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DGVoccur = New System.Windows.Forms.DataGridView
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.StatusStrip1.SuspendLayout()
        CType(Me.DGVtags, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.DGVoccur, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem4, Me.MenuItemMore, Me.HelpMenuItem})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemSetFolder, Me.Load_Tag_List, Me.MI_TagListSave, Me.Load_Raw_Files, Me.MenuItemExportSURfile, Me.Export_Filter, Me.MenuItem8, Me.MenuItemDisplayGraphic, Me.MenuAppend, Me.MI_SaveOccur, Me.MI_LoadOccur, Me.MenuItem7})
        Me.MenuItem1.Text = "&File"
        '
        'MenuItemSetFolder
        '
        Me.MenuItemSetFolder.Index = 0
        Me.MenuItemSetFolder.Text = "Set Project Folder"
        '
        'Load_Tag_List
        '
        Me.Load_Tag_List.Index = 1
        Me.Load_Tag_List.Text = "&Load Tag/Rx List"
        '
        'MI_TagListSave
        '
        Me.MI_TagListSave.Index = 2
        Me.MI_TagListSave.Text = "Save Tag/Rx List"
        '
        'Load_Raw_Files
        '
        Me.Load_Raw_Files.Index = 3
        Me.Load_Raw_Files.Text = "&Load Raw Data File(s)"
        '
        'MenuItemExportSURfile
        '
        Me.MenuItemExportSURfile.Enabled = False
        Me.MenuItemExportSURfile.Index = 4
        Me.MenuItemExportSURfile.Text = "Export &Processed SUR File"
        '
        'Export_Filter
        '
        Me.Export_Filter.Index = 5
        Me.Export_Filter.Text = "&Export Filter"
        '
        'MenuItemDisplayGraphic
        '
        Me.MenuItemDisplayGraphic.Enabled = False
        Me.MenuItemDisplayGraphic.Index = 7
        Me.MenuItemDisplayGraphic.Text = "&Display Graphic Result"
        '
        'MenuAppend
        '
        Me.MenuAppend.Enabled = False
        Me.MenuAppend.Index = 8
        Me.MenuAppend.Text = "Append to Existing File"
        '
        'MI_SaveOccur
        '
        Me.MI_SaveOccur.Index = 9
        Me.MI_SaveOccur.Text = "Save Occurrences"
        '
        'MI_LoadOccur
        '
        Me.MI_LoadOccur.Index = 10
        Me.MI_LoadOccur.Text = "Load Occurrences"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 11
        Me.MenuItem7.Text = "E&xit"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 1
        Me.MenuItem4.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.Menu_psi, Me.Menu_feet, Me.Menu_meters, Me.Menu_FreshWater, Me.Menu_SaltWater, Me.MenuItem9, Me.Menu_degC, Me.Menu_degF, Me.MenuItem5, Me.Menu_AdvOptions})
        Me.MenuItem4.Text = "&Telemetry Options"
        '
        'Menu_psi
        '
        Me.Menu_psi.Checked = True
        Me.Menu_psi.Index = 0
        Me.Menu_psi.Text = "&psi"
        '
        'Menu_feet
        '
        Me.Menu_feet.Index = 1
        Me.Menu_feet.Text = "&feet"
        '
        'Menu_meters
        '
        Me.Menu_meters.Index = 2
        Me.Menu_meters.Text = "&meters"
        '
        'Menu_FreshWater
        '
        Me.Menu_FreshWater.Checked = True
        Me.Menu_FreshWater.Index = 3
        Me.Menu_FreshWater.Text = "&Freshwater Study"
        '
        'Menu_SaltWater
        '
        Me.Menu_SaltWater.Index = 4
        Me.Menu_SaltWater.Text = "&Saltwater Study"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 5
        Me.MenuItem9.Text = "-"
        '
        'Menu_degC
        '
        Me.Menu_degC.Checked = True
        Me.Menu_degC.Index = 6
        Me.Menu_degC.Text = "deg &C"
        '
        'Menu_degF
        '
        Me.Menu_degF.Index = 7
        Me.Menu_degF.Text = "deg &F"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 8
        Me.MenuItem5.Text = "-"
        '
        'Menu_AdvOptions
        '
        Me.Menu_AdvOptions.Index = 9
        Me.Menu_AdvOptions.Text = "Advanced Options"
        '
        'MenuItemMore
        '
        Me.MenuItemMore.Index = 2
        Me.MenuItemMore.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2, Me.MenuItem3, Me.MenuItem6, Me.MI_unk, Me.MI_rxlist})
        Me.MenuItemMore.Text = "&More"
        '
        'MenuItem2
        '
        Me.MenuItem2.Enabled = False
        Me.MenuItem2.Index = 0
        Me.MenuItem2.Text = "&Add Active Det"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.Text = "Add &Receiver Info"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 2
        Me.MenuItem6.Text = "Tag Translation Utility"
        '
        'MI_unk
        '
        Me.MI_unk.Index = 3
        Me.MI_unk.Text = "View Unknown Records"
        '
        'MI_rxlist
        '
        Me.MI_rxlist.Index = 4
        Me.MI_rxlist.Text = "View Receiver List"
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.Index = 3
        Me.HelpMenuItem.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.AboutMenuItem, Me.LaunchHelpMenuItem})
        Me.HelpMenuItem.Text = "Help"
        '
        'AboutMenuItem
        '
        Me.AboutMenuItem.Index = 0
        Me.AboutMenuItem.Text = "About"
        '
        'LaunchHelpMenuItem
        '
        Me.LaunchHelpMenuItem.Index = 1
        Me.LaunchHelpMenuItem.Text = "Help"
        '
        'MenuItem22
        '
        Me.MenuItem22.Index = -1
        Me.MenuItem22.Text = "Help"
        '
        'LabelSelected
        '
        Me.LabelSelected.Location = New System.Drawing.Point(751, 123)
        Me.LabelSelected.Name = "LabelSelected"
        Me.LabelSelected.Size = New System.Drawing.Size(56, 16)
        Me.LabelSelected.TabIndex = 26
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(149, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 16)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "Detections:"
        '
        'LabelDetections
        '
        Me.LabelDetections.Location = New System.Drawing.Point(217, 25)
        Me.LabelDetections.Name = "LabelDetections"
        Me.LabelDetections.Size = New System.Drawing.Size(56, 16)
        Me.LabelDetections.TabIndex = 29
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(12, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(83, 16)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "Tag List:"
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(12, 266)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(152, 16)
        Me.Label8.TabIndex = 32
        Me.Label8.Text = "Tag Detections:"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(279, 25)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(62, 16)
        Me.Label28.TabIndex = 70
        Me.Label28.Text = "ID Match:"
        '
        'LabelTags
        '
        Me.LabelTags.Location = New System.Drawing.Point(347, 25)
        Me.LabelTags.Name = "LabelTags"
        Me.LabelTags.Size = New System.Drawing.Size(56, 16)
        Me.LabelTags.TabIndex = 71
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripProgressBar1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 526)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(896, 22)
        Me.StatusStrip1.TabIndex = 74
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 16)
        '
        'ButtonSaveDetect
        '
        Me.ButtonSaveDetect.Enabled = False
        Me.ButtonSaveDetect.Location = New System.Drawing.Point(688, 258)
        Me.ButtonSaveDetect.Name = "ButtonSaveDetect"
        Me.ButtonSaveDetect.Size = New System.Drawing.Size(144, 24)
        Me.ButtonSaveDetect.TabIndex = 76
        Me.ButtonSaveDetect.Text = "Save Processed Data"
        '
        'ButtonScan
        '
        Me.ButtonScan.Enabled = False
        Me.ButtonScan.Location = New System.Drawing.Point(688, 76)
        Me.ButtonScan.Name = "ButtonScan"
        Me.ButtonScan.Size = New System.Drawing.Size(63, 24)
        Me.ButtonScan.TabIndex = 78
        Me.ButtonScan.Text = "Scan"
        '
        'LabelFilePrefix
        '
        Me.LabelFilePrefix.Location = New System.Drawing.Point(425, 503)
        Me.LabelFilePrefix.Name = "LabelFilePrefix"
        Me.LabelFilePrefix.Size = New System.Drawing.Size(86, 16)
        Me.LabelFilePrefix.TabIndex = 79
        Me.LabelFilePrefix.Text = "Processing file:"
        '
        'LabelFileName
        '
        Me.LabelFileName.Location = New System.Drawing.Point(517, 503)
        Me.LabelFileName.Name = "LabelFileName"
        Me.LabelFileName.Size = New System.Drawing.Size(399, 16)
        Me.LabelFileName.TabIndex = 80
        '
        'LabelTelem
        '
        Me.LabelTelem.Location = New System.Drawing.Point(477, 25)
        Me.LabelTelem.Name = "LabelTelem"
        Me.LabelTelem.Size = New System.Drawing.Size(56, 16)
        Me.LabelTelem.TabIndex = 82
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(409, 25)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(62, 16)
        Me.Label7.TabIndex = 81
        Me.Label7.Text = "Telemetry:"
        '
        'LabelProjectFolder
        '
        Me.LabelProjectFolder.Location = New System.Drawing.Point(5, 503)
        Me.LabelProjectFolder.Name = "LabelProjectFolder"
        Me.LabelProjectFolder.Size = New System.Drawing.Size(404, 16)
        Me.LabelProjectFolder.TabIndex = 84
        '
        'DGVtags
        '
        Me.DGVtags.AllowUserToAddRows = False
        Me.DGVtags.ReadOnly = True
        Me.DGVtags.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.DGVtags.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.DGVtags.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVtags.Location = New System.Drawing.Point(8, 44)
        Me.DGVtags.Name = "DGVtags"
        Me.DGVtags.Size = New System.Drawing.Size(503, 203)
        Me.DGVtags.TabIndex = 85
        '
        'ButtonScanTelemetry
        '
        Me.ButtonScanTelemetry.Enabled = False
        Me.ButtonScanTelemetry.Location = New System.Drawing.Point(688, 123)
        Me.ButtonScanTelemetry.Name = "ButtonScanTelemetry"
        Me.ButtonScanTelemetry.Size = New System.Drawing.Size(122, 24)
        Me.ButtonScanTelemetry.TabIndex = 86
        Me.ButtonScanTelemetry.Text = "Scan for Telemetry"
        '
        'ButtonConfidence
        '
        Me.ButtonConfidence.Enabled = False
        Me.ButtonConfidence.Location = New System.Drawing.Point(688, 167)
        Me.ButtonConfidence.Name = "ButtonConfidence"
        Me.ButtonConfidence.Size = New System.Drawing.Size(122, 24)
        Me.ButtonConfidence.TabIndex = 87
        Me.ButtonConfidence.Text = "Confidence Scan"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_Redo, Me.Menu_Redo_KeepTL, Me.Menu_Graphic, Me.AboutToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(203, 92)
        '
        'Menu_Redo
        '
        Me.Menu_Redo.Name = "Menu_Redo"
        Me.Menu_Redo.Size = New System.Drawing.Size(202, 22)
        Me.Menu_Redo.Text = "Restart (Erases all tables)"
        '
        'Menu_Redo_KeepTL
        '
        Me.Menu_Redo_KeepTL.Name = "Menu_Redo_KeepTL"
        Me.Menu_Redo_KeepTL.Size = New System.Drawing.Size(202, 22)
        Me.Menu_Redo_KeepTL.Text = "Restart (Keep TagList)"
        '
        'Menu_Graphic
        '
        Me.Menu_Graphic.Enabled = False
        Me.Menu_Graphic.Name = "Menu_Graphic"
        Me.Menu_Graphic.Size = New System.Drawing.Size(202, 22)
        Me.Menu_Graphic.Text = "Graphic display"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(202, 22)
        Me.AboutToolStripMenuItem.Text = "about"
        '
        'DGVoccur
        '
        Me.DGVoccur.AllowUserToAddRows = False
        Me.DGVoccur.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.DGVoccur.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        Me.DGVoccur.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGVoccur.Location = New System.Drawing.Point(8, 301)
        Me.DGVoccur.Name = "DGVoccur"
        Me.DGVoccur.Size = New System.Drawing.Size(857, 199)
        Me.DGVoccur.TabIndex = 86
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 6
        Me.MenuItem8.Text = "Confidence Filter"
        '
        'FormDPC
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(896, 548)
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Controls.Add(Me.DGVoccur)
        Me.Controls.Add(Me.DGVtags)
        Me.Controls.Add(Me.LabelProjectFolder)
        Me.Controls.Add(Me.LabelFileName)
        Me.Controls.Add(Me.ButtonConfidence)
        Me.Controls.Add(Me.ButtonScanTelemetry)
        Me.Controls.Add(Me.LabelFilePrefix)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.LabelTelem)
        Me.Controls.Add(Me.ButtonScan)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ButtonSaveDetect)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.LabelTags)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.LabelDetections)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LabelSelected)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximumSize = New System.Drawing.Size(940, 640)
        Me.Menu = Me.MainMenu1
        Me.MinimumSize = New System.Drawing.Size(840, 580)
        Me.Name = "FormDPC"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SydaLor Stand Alone Data Processing Center"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.DGVtags, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.DGVoccur, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

    ''' <summary>
    ''' Runs once per form instance and sets up everything later handlers rely on: state flags,
    ''' advanced option values, blank labels, empty table schemas and default unit menus. The tables
    ''' get their columns only here, so any code that fills or reads them must run after Load.
    ''' </summary>
    Private Sub FormDPC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This is the working directory at startup, which is not necessarily the executable's
        ' folder.
        rootdirectorystring = Environment.CurrentDirectory
        ' Starts with nothing processed or loaded; these flags are cleared here and set only by
        ' code outside this method.
        process_complete = False
        ' Read early so the tolerance and telemetry limits hold the advanced options form's
        ' current values before any scan can use them. At this point that form has not been shown,
        ' so its controls hold their initial values.
        ReadAdvOptions()
        surfileloaded = False
        taglistfileloaded = False
        Menu_Graphic.Enabled = False                'cannot view graph unless multiple chains
        MenuItemDisplayGraphic.Enabled = False      'cannot view graph unless multiple chains
        justloaded = True

        ' Status labels start blank, and the project folder reads "(none)" until a folder is
        ' chosen.
        LabelFileName.Text = ""
        LabelDetections.Text = ""
        LabelTags.Text = ""
        LabelTelem.Text = ""
        LabelProjectFolder.Text = "(none)"
        ' Forces en-US on the UI thread so decimal points and dates are read and written the same
        ' way on every machine. A comma-decimal locale would otherwise misread telemetry and
        ' times. Other threads keep the system culture.
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US", False)

        ' The first eleven columns must stay identical in name, type and order to det_table's,
        ' since the two tables describe the same detection record.
        occur_table.Columns.Add("id", GetType(System.String))                   'fish tag ID code
        occur_table.Columns.Add("Receiver", GetType(System.String))             'receiver number
        occur_table.Columns.Add("Date & Time", GetType(System.DateTime))        'det date time
        occur_table.Columns.Add("Frequency", GetType(System.String))            'noise frequency
        occur_table.Columns.Add("Interval", GetType(System.UInt32))             'refire interval
        occur_table.Columns.Add("Telemetry", GetType(System.Decimal))           'value, can be reduced & or converted
        occur_table.Columns.Add("Units", GetType(System.String))                'units identifier - may be multiplied & offset
        occur_table.Columns.Add("extra_1", GetType(System.String))              'added comment string 1, backward compatible?
        occur_table.Columns.Add("extra_2", GetType(System.String))              'added comment string 2, backward compatible?
        occur_table.Columns.Add("lat", GetType(System.String))                  'receiver lattitude
        occur_table.Columns.Add("lon", GetType(System.String))                  'receiver longitude

        ' det_table repeats occur_table's eleven shared columns in the same order, so rows can
        ' move between the two tables by matching column names.
        det_table.Columns.Add("id", GetType(System.String))                   'fish tag ID code
        det_table.Columns.Add("Receiver", GetType(System.String))             'receiver number
        det_table.Columns.Add("Date & Time", GetType(System.DateTime))        'det date time
        det_table.Columns.Add("Frequency", GetType(System.String))            'noise frequency
        det_table.Columns.Add("Interval", GetType(System.UInt32))             'refire interval
        det_table.Columns.Add("Telemetry", GetType(System.Decimal))           'value, can be reduced & or converted
        det_table.Columns.Add("Units", GetType(System.String))                'units identifier - may be multiplied & offset
        det_table.Columns.Add("extra_1", GetType(System.String))              'added comment string 1, backward compatible?
        det_table.Columns.Add("extra_2", GetType(System.String))              'added comment string 2, backward compatible?
        det_table.Columns.Add("lat", GetType(System.String))                  'receiver lattitude
        det_table.Columns.Add("lon", GetType(System.String))                  'receiver longitude
        ' Confidence and RawCode come after the shared columns; keep them last so the column
        ' positions of saved files don't shift.
        det_table.Columns.Add("Confidence", GetType(System.Int32))            'confidence; 0 = not yet filtered (not used or chain length < 3)
        det_table.Columns.Add("RawCode", GetType(System.String))              'not used anymore, but existing sur files expect it (empty)

        ' Unknown records keep only receiver, time, frequency and interval, with the same names
        ' and types as the matching det_table columns, but with no id, telemetry or location
        ' columns.
        unk_table.Columns.Add("Receiver", GetType(System.String))             'det receiver code
        unk_table.Columns.Add("Date & Time", GetType(System.DateTime))        'det date time
        unk_table.Columns.Add("Frequency", GetType(System.String))            'noise frequency
        unk_table.Columns.Add("Interval", GetType(System.UInt32))             'refire interval

        tag_table.Columns.Add("Name", GetType(System.String))                   'tag name
        ' A duplicate tag name raises ConstraintException when the row is added, so tag lists must
        ' hold each name once.
        tag_table.Columns("Name").Unique = True
        ' Frequency, interval and full scale are held as text, not numbers, so a tag list keeps
        ' whatever spelling it was loaded with.
        tag_table.Columns.Add("Freq", GetType(System.String))                   'tag freq
        tag_table.Columns.Add("Interval", GetType(System.String))               'tag refire interval
        tag_table.Columns.Add("Type", GetType(System.String))                   'tag type, normally PI
        tag_table.Columns.Add("FullScale", GetType(System.String))              'tag actual turn off telemetry
        ' Detections is the only numeric tag column; it holds a count per tag.
        tag_table.Columns.Add("Detections", GetType(System.Int32))              'tag detection count
        Dim keyarray(1) As DataColumn
        keyarray(0) = tag_table.Columns("Name")
        ' The primary key lets tag rows be found by name with Rows.Find.
        tag_table.PrimaryKey = keyarray
        ' LMCfreqs_table has no key and no unique column, so the same tag frequency can be added
        ' more than once.
        LMCfreqs_table.Columns.Add("tagfreq", GetType(System.String))
        LMCfreqs_table.Columns.Add("LMCvalue", GetType(System.String))

        ' Latitude and longitude stay as strings here and in det_table's lat and lon columns, so
        ' they can be copied between the tables without parsing.
        RXloc_table.Columns.Add("RXname", GetType(System.String))           'receiver number/name
        RXloc_table.Columns.Add("r_lat", GetType(System.String))            'receiver latt (string not double)
        RXloc_table.Columns.Add("r_lon", GetType(System.String))            'receiver longit
        RXloc_table.Columns.Add("r_extra", GetType(System.String))          'receiver extra comment (for csv format)
        ' r_det is the receiver's count of detected tags, an Int32 like the tag table's Detections
        ' column.
        RXloc_table.Columns.Add("r_det", GetType(System.Int32))             'receiver number of detected tags
        Dim RXkey(1) As DataColumn
        RXkey(0) = RXloc_table.Columns("RXname")
        ' Keys receivers by name; a repeated receiver name raises ConstraintException, and lookups
        ' use Rows.Find.
        RXloc_table.PrimaryKey = RXkey

        'defaults selected options here
        Menu_psi.Checked = True
        ' These checks must agree with p_units and p_mult below, which start as psi with a
        ' multiplier of 1.
        Menu_feet.Checked = False
        Menu_meters.Checked = False
        ' p_units and p_mult are the pressure settings that go with the checked psi menu item; the
        ' multiplier of 1.0 leaves values unscaled.
        p_units = "PSI"
        p_mult = 1.0

        ' Freshwater starts as the checked study type, and saltwater is unchecked, so exactly one
        ' of the two is selected.
        Menu_FreshWater.Checked = True
        Menu_SaltWater.Checked = False

        Menu_degC.Checked = True
        Menu_degF.Checked = False
        ' t_units, t_mult and t_add are the temperature settings for the checked deg C menu item.
        ' They must be changed together with the degC and degF checks, or the menu shows one unit
        ' while the values belong to the other.
        t_units = "degC"
        t_mult = -0.5
        t_add = 45

    End Sub

    ''' <summary>
    ''' Copies the advanced option controls into form-level fields, and it must run again after
    ''' those controls change for the new values to take effect.
    ''' </summary>
    Private Sub ReadAdvOptions()
        ' These values are copied from the advanced options form at load and after each Advanced
        ' Options dialog, so they hold its values until reassigned. Decimal-to-integer Convert
        ' rounds to the nearest even number, and ToInt16 throws OverflowException above 32767.
        interval_tolerance = Convert.ToInt16(FormAdvOptions.NumericUpDownTolerance.Value)
        ' For example, 7.5 becomes 8 and 6.5 becomes 6, and ToInt32 throws OverflowException
        ' outside the Int32 range. teleMAX and teleMIN are read separately, and nothing here
        ' checks that MIN is not above MAX.
        teleMAX = Convert.ToInt32(FormAdvOptions.MaxTelemPIUpDown.Value)
        teleMIN = Convert.ToInt32(FormAdvOptions.MinTelemPIUpDown.Value)
        ' MAXminutes and ConfMinutes are whole minutes from their controls, with the same rounding
        ' as above.
        MAXminutes = Convert.ToInt32(FormAdvOptions.MinutesSinceIDUpDown.Value)
        ConfMinutes = Convert.ToInt32(FormAdvOptions.ConfidenceUpDown.Value)
        PI_div_2 = Convert.ToInt32(FormAdvOptions.PI_div_2UpDown.Value)
    End Sub

End Class
