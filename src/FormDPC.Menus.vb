' Handles the main form's menu commands: saving the tag list, choosing pressure and temperature
' units, exporting or appending detections to CSV, saving and loading occurrence files, and
' resetting the session. These handlers share form-level state with the rest of the form, namely
' the data tables, the writer sw, the reader sr, StudyPath, ExportFilter and ConfidenceFilter. The
' pressure-unit and water-type menus both set p_mult, and each reads the other group's checked
' item, so the factor matches the checked pair whichever menu was clicked last. The occurrence
' save writes lines that the occurrence loader reads back by field position.
Imports System.IO
Imports System.IO.Ports
Imports System.Text

Partial Public Class FormDPC
    Inherits System.Windows.Forms.Form

#Region "Declarations"



#End Region

    ''' <summary>
    ''' Writes the tag list and the receiver locations into one comma-separated .lst file, with one
    ''' line per row. Tag rows come first as Type,Freq,interval,Name, plus fullscale when it is
    ''' non-empty. Each receiver row follows as z,RXname,r_lat,r_lon,r_extra, and the leading z
    ''' field tells receiver lines apart from tag lines. Cancelling the dialog or an empty name
    ''' writes nothing.
    ''' </summary>
    Private Sub TagListSave()

        Dim SaveFileDialog1 As New SaveFileDialog
        Dim result As DialogResult

        SaveFileDialog1.Filter = "Taglist Files (*.lst)|*.lst"
        SaveFileDialog1.DefaultExt = ".lst"
        SaveFileDialog1.FileName = ""
        ' StudyPath is set by the project-folder menu, so the dialog starts in that folder.
        SaveFileDialog1.InitialDirectory = StudyPath

        result = SaveFileDialog1.ShowDialog

        If result <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        SaveFileName = SaveFileDialog1.FileName

        If SaveFileName = "" Then
            Exit Sub
        End If

        ' Any error while writing is shown in a message box. Lines already written stay in the
        ' file, and sw is still closed below.
        Try
            sw = New System.IO.StreamWriter(SaveFileName)
            Dim row As DataRow
            Dim SB As New System.Text.StringBuilder

            For Each row In tag_table.Rows
                SB = New System.Text.StringBuilder()
                SB.Append(row("Type")).Append(",")
                SB.Append(row("Freq")).Append(",")
                SB.Append(row("interval")).Append(",")
                SB.Append(row("Name"))
                ' Example: a tag with an empty fullscale gives four fields and one with fullscale
                ' 100 gives five, so a reader of this file must accept both widths.
                If (row("fullscale") <> "") Then
                    SB.Append(",").Append(row("fullscale"))
                End If

                sw.WriteLine(SB.ToString())
            Next


            For Each row In RXloc_table.Rows
                SB = New System.Text.StringBuilder()
                SB.Append("z").Append(",")
                SB.Append(row("RXname")).Append(",")
                SB.Append(row("r_lat")).Append(",")
                SB.Append(row("r_lon")).Append(",")
                SB.Append(row("r_extra"))
                sw.WriteLine(SB.ToString())
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' The writer is closed outside the Try, so the file is released whether or not the loops
        ' failed.
        If Not (sw Is Nothing) Then sw.Close()

    End Sub

    Private Sub MI_TagListSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_TagListSave.Click
        TagListSave()
    End Sub

    Private Sub Menu_psi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Menu_psi.Click
        ' The three unit items act as a radio group, with exactly one checked after any click.
        Menu_psi.Checked = True
        Menu_feet.Checked = False
        Menu_meters.Checked = False
        ' PSI sets p_mult to 1 whatever water type is checked.
        p_units = "PSI"
        p_mult = 1
    End Sub

    ''' <summary>
    ''' The factor depends on the water-type menu as well as the unit, and each unit and water pair
    ''' has its own constant. The same constants appear again in the water-type handlers, so a
    ''' change to one must be copied to the other to keep p_mult consistent.
    ''' </summary>
    Private Sub Menu_feet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Menu_feet.Click
        Menu_psi.Checked = False
        Menu_feet.Checked = True
        Menu_meters.Checked = False
        p_units = "feet"
        If Menu_FreshWater.Checked = True Then
            p_mult = 2.307D
        Else
            p_mult = 2.25073170731707D
        End If
    End Sub

    ''' <summary>
    ''' Uses the same scheme as feet: fresh water uses 0.7031, otherwise the salt-water constant.
    ''' These values must match the ones in Menu_FreshWater_Click and Menu_SaltWater_Click.
    ''' </summary>
    Private Sub Menu_meters_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Menu_meters.Click
        Menu_psi.Checked = False
        Menu_feet.Checked = False
        Menu_meters.Checked = True
        p_units = "meters"
        If Menu_FreshWater.Checked = True Then
            p_mult = 0.7031D
        Else
            p_mult = 0.685951219512195D
        End If
    End Sub

    ''' <summary>
    ''' Switching water type recomputes p_mult for the unit currently checked, so the factor stays
    ''' right without clicking the unit again. When neither PSI nor feet is checked, the meters
    ''' factor is used.
    ''' </summary>
    Private Sub Menu_FreshWater_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Menu_FreshWater.Click
        Menu_FreshWater.Checked = True
        Menu_SaltWater.Checked = False
        If Menu_psi.Checked = True Then
            p_mult = 1
        ElseIf Menu_feet.Checked = True Then
            p_mult = 2.307D
        Else
            p_mult = 0.7031D
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the fresh-water handler with the salt-water constants; PSI still gives 1.
    ''' </summary>
    Private Sub Menu_SaltWater_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Menu_SaltWater.Click
        Menu_FreshWater.Checked = False
        Menu_SaltWater.Checked = True
        If Menu_psi.Checked = True Then
            p_mult = 1
        ElseIf Menu_feet.Checked = True Then
            p_mult = 2.25073170731707D
        Else
            p_mult = 0.685951219512195D
        End If
    End Sub

    ''' <summary>
    ''' The units label, multiplier and offset are set as one group. Whatever reads t_mult and t_add
    ''' depends on all three matching the checked menu item.
    ''' </summary>
    Private Sub Menu_degC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Menu_degC.Click
        Menu_degC.Checked = True
        Menu_degF.Checked = False
        t_units = "degC"
        t_mult = -0.5D
        t_add = 45
    End Sub

    ''' <summary>
    ''' Sets the same three-field group for Fahrenheit, with its own multiplier and offset.
    ''' </summary>
    Private Sub Menu_degF_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Menu_degF.Click
        Menu_degC.Checked = False
        Menu_degF.Checked = True
        t_units = "degF"
        t_mult = -0.9D
        t_add = 113
    End Sub

    Private Sub MenuItemExportSURfile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemExportSURfile.Click

        ' Errors that ExportCSV raises after the save dialog are not caught there or here.
        ExportCSV()

    End Sub

#Region "Utility Routines"

    ''' <summary>
    ''' Full reset: clears counters, flags and every data table, including the tag list and receiver
    ''' locations. It disables actions that need loaded data and re-enables the loading menus so a
    ''' new session can start.
    ''' </summary>
    Private Sub redo()

        number_of_tags = 0
        DetCount = 0
        IdCount = 0
        file_error = False
        taglistfileloaded = False

        ButtonScan.Enabled = False
        ButtonConfidence.Enabled = False
        ButtonConfidence.Enabled = False
        Menu_Graphic.Enabled = False
        MenuItemDisplayGraphic.Enabled = False
        MenuItemExportSURfile.Enabled = False
        MenuAppend.Enabled = False

        tag_table.Clear()
        RXloc_table.Clear()
        LMCfreqs_table.Clear()
        occur_table.Clear()
        det_table.Clear()
        unk_table.Clear()
        ' Rebinding DataSource makes the grids show the emptied tables.
        DGVtags.DataSource = tag_table
        DGVoccur.DataSource = occur_table

        Menu_AdvOptions.Enabled = True
        Load_Raw_Files.Enabled = True
        MI_LoadOccur.Enabled = True
        Load_Tag_List.Enabled = True

        LabelFileName.Text = ""
        LabelDetections.Text = ""
        LabelTags.Text = ""
        LabelTelem.Text = ""

        DGVtags.Show()
        DGVoccur.Show()
        DGVtags.Refresh()

    End Sub

    ''' <summary>
    ''' Partial reset that keeps tag_table, RXloc_table, LMCfreqs_table and the taglistfileloaded
    ''' flag, so new raw files can be processed against the same tag list. Load_Tag_List keeps
    ''' whatever state it had.
    ''' </summary>
    Private Sub redo_keepTL()

        Dim indx As Integer

        DetCount = 0
        IdCount = 0

        ' Only the first number_of_tags rows have their Detections zeroed, so number_of_tags must
        ' not exceed tag_table's row count or the row indexer throws. Example: number_of_tags 3
        ' resets rows 0, 1 and 2.
        For indx = 0 To number_of_tags - 1

            tag_table.Rows(indx)("Detections") = 0

        Next

        file_error = False

        ButtonScan.Enabled = False
        ButtonConfidence.Enabled = False
        ButtonConfidence.Enabled = False
        Menu_Graphic.Enabled = False
        MenuItemDisplayGraphic.Enabled = False
        MenuItemExportSURfile.Enabled = False
        MenuAppend.Enabled = False

        occur_table.Clear()
        det_table.Clear()
        unk_table.Clear()
        DGVtags.DataSource = tag_table
        DGVoccur.DataSource = occur_table

        Menu_AdvOptions.Enabled = True
        Load_Raw_Files.Enabled = True
        MI_LoadOccur.Enabled = True

        LabelFileName.Text = ""
        LabelDetections.Text = ""
        LabelTags.Text = ""
        LabelTelem.Text = ""

        DGVtags.Show()
        DGVoccur.Show()
        DGVtags.Refresh()

    End Sub

#End Region

#Region "Menu Routines"

    ''' <summary>
    ''' Opens the graphics form modally; MenuItemDisplayGraphic does exactly the same.
    ''' </summary>
    Private Sub Menu_Graphic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Graphic.Click
        Try
            Dim GDform As New FormGraphic
            GDform.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub MenuItemDisplayGraphic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemDisplayGraphic.Click
        Try
            Dim GDform As New FormGraphic
            GDform.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub Menu_Redo_KeepTL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Redo_KeepTL.Click
        ' Cancel leaves all data untouched; only OK runs the partial reset.
        If MsgBox("This will clear all data, but keep TagList, proceed?", vbOKCancel, "Start Over, Keep TL?") = vbCancel Then Exit Sub
        redo_keepTL()

    End Sub

    Private Sub Export_Filter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Export_Filter.Click

        ' The current filter is offered as the default. It is a DataView RowFilter expression used
        ' by both ExportCSV and MenuAppend, and an empty entry turns filtering off because both
        ' apply it only when non-empty.
        ExportFilter = InputBox("Enter Filter String:", "Filter String", ExportFilter)

    End Sub

    ''' <summary>
    ''' Writes det_table to a CSV file chosen by the user. The file gets a header line of all column
    ''' names, then the rows that pass the filter, sorted by Date &amp; Time, with fields in column
    ''' order. The file name defaults to the current receiver followed by _processed.csv.
    ''' </summary>
    Private Sub ExportCSV()

        Dim output_table As DataView
        Dim ix As Integer
        Dim temp_string As String
        Dim SaveFileDialog2 As New SaveFileDialog
        Dim result As DialogResult


        Dim outline As String = ""

        Dim ConfidenceString As String = ""

        SaveFileDialog2.Filter = "Text Files (*.csv)|*.csv"
        SaveFileDialog2.DefaultExt = ".csv"
        SaveFileDialog2.InitialDirectory = StudyPath
        SaveFileDialog2.FileName = currentRX + "_processed.csv"

        result = SaveFileDialog2.ShowDialog

        If result <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        SaveFileName = SaveFileDialog2.FileName

        If (SaveFileName = "") Then
            Exit Sub
        End If

        ' Any value above 3 falls to Case Else, so 7 gives the same filter as 4; -1 means no
        ' confidence filter.
        If ConfidenceFilter > -1 Then
            Select Case ConfidenceFilter
                Case 0
                    ConfidenceString = "Confidence > 0"
                Case 1
                    ConfidenceString = "Confidence > 1"
                Case 2
                    ConfidenceString = "Confidence > 2"
                Case 3
                    ConfidenceString = "Confidence > 3"
                Case Else
                    ConfidenceString = "Confidence > 4"
            End Select
        End If

        ' Filtering and sorting the view change only which rows are exported and in what order,
        ' not det_table itself.
        output_table = New DataView(det_table)

        Try
            If ExportFilter <> "" Then
                output_table.RowFilter = ExportFilter
            End If

            ' A confidence filter replaces ExportFilter rather than combining with it, because
            ' RowFilter holds one expression. Example: with ExportFilter set and ConfidenceFilter
            ' 2, the export contains every row with Confidence > 2.
            If ConfidenceFilter > -1 Then
                output_table.RowFilter = ConfidenceString
            End If

        Catch
            ' If the ExportFilter assignment throws, the confidence assignment is skipped too, so
            ' the view stays unfiltered.
            MsgBox("Filter error, will export all records")
        End Try

        Try
            sw = New System.IO.StreamWriter(SaveFileName)
            Dim col As DataColumn
            Dim sbNEW As New System.Text.StringBuilder

            outline = ""

            ' The header comes from det_table's columns in the same order the data loop uses, so
            ' headers and fields line up. outline supplies the comma before every field but the
            ' first.
            For Each col In det_table.Columns()

                sbNEW.Append(outline).Append(col.ColumnName)
                outline = ","

            Next

            sw.WriteLine(sbNEW.ToString())
            outline = ""
            ' Count is read after filtering and sorting, so the loop covers exactly the filtered
            ' rows.
            output_table.Sort = "Date & Time"
            Dim row_count As Integer = output_table.Count

            For ix = 0 To row_count - 1
                outline = ""
                sbNEW = New System.Text.StringBuilder()
                For Each col In det_table.Columns()
                    temp_string = output_table.Item(ix).Item(col.ColumnName)
                    ' Only this export adds the 0x prefix to non-empty RawCode values; the append
                    ' routine writes them bare.
                    If col.ColumnName = "RawCode" And temp_string <> "" Then temp_string = ("0x" + temp_string)
                    sbNEW.Append(outline).Append(temp_string)
                    outline = ","
                Next
                sw.WriteLine(sbNEW.ToString())
            Next

            sw.Close()

        Finally
            ' Finally releases the file even when a row fails. The exception itself is not caught
            ' here and reaches the caller.
            If Not (sw Is Nothing) Then sw.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Appends the filtered, date-sorted det_table rows to an existing CSV without writing a header
    ''' line. Unlike ExportCSV, it applies only ExportFilter, not ConfidenceFilter, and writes
    ''' RawCode without the 0x prefix, so appended rows can differ in form from exported ones.
    ''' </summary>
    Private Sub MenuAppend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAppend.Click

        'Add data to current opened file

        Dim ix, record_count As Integer
        Dim AppendFileName As String = ""
        Dim OpenFileDialog1 As New OpenFileDialog
        Dim output_table As New DataView
        Dim result As DialogResult

        Dim outline As String = ""
        Dim temp_string2 As String = ""

        ' reset labels...

        LabelFilePrefix.Text = "Append to Existing File"
        LabelFileName.Text = ""
        ' Refresh repaints the reset labels before the modal dialog opens.
        Me.Refresh()

        OpenFileDialog1.Multiselect = False
        OpenFileDialog1.Filter = "csv Files (*.csv)|*.csv"
        OpenFileDialog1.DefaultExt = ".csv"
        OpenFileDialog1.InitialDirectory = StudyPath
        OpenFileDialog1.Title = "File to Append"

        result = OpenFileDialog1.ShowDialog

        If result <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        AppendFileName = OpenFileDialog1.FileName

        output_table = New DataView(det_table)

        Try
            If ExportFilter <> "" Then
                output_table.RowFilter = ExportFilter
            End If
        Catch
            MsgBox("Filter error, will export all records")
        End Try

        output_table.Sort = "Date & Time"
        record_count = output_table.Count

        Try
            ' The True argument opens the file for appending, so the existing content is kept and
            ' the new rows follow it. The existing columns are not checked against det_table's.
            sw = New System.IO.StreamWriter(AppendFileName, True)
            Dim col As DataColumn
            Dim sbNEW As New System.Text.StringBuilder

            For ix = 0 To record_count - 1
                outline = ""
                sbNEW = New System.Text.StringBuilder()

                For Each col In det_table.Columns()
                    temp_string2 = output_table.Item(ix).Item(col.ColumnName)

                    sbNEW.Append(outline).Append(temp_string2)
                    outline = ","
                Next

                sw.WriteLine(sbNEW.ToString())

            Next

            sw.Close()

        Finally
            If Not (sw Is Nothing) Then sw.Close()
        End Try

    End Sub

    Private Sub MenuItem2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Try
            ' Each of these menu items opens its dialog modally and shows any exception in a
            ' message box.
            Dim AddActiveTagsDialog2 As New DialogAddActive
            AddActiveTagsDialog2.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub MenuItem23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Try
            Dim EditRxDialog As New DialogAddRx

            EditRxDialog.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        Try
            Dim RTform As New FormXlate
            RTform.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub MI_unk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_unk.Click

        Try
            Dim Uform As New DialogViewUnk
            Uform.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub MI_rxlist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_rxlist.Click
        Try
            Dim RXform As New DialogViewRxlist
            RXform.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Saves occur_table as a .txt file that MI_LoadOccur can read back. Errors are shown in a
    ''' message box, and sw is closed afterwards either way.
    ''' </summary>
    Private Sub MI_SaveOccur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_SaveOccur.Click

        Dim SaveFileDialog1 As New SaveFileDialog
        Dim result As DialogResult

        SaveFileDialog1.Filter = "Occurence Files (*.txt)|*.txt"
        SaveFileDialog1.DefaultExt = ".txt"
        SaveFileDialog1.FileName = ""
        SaveFileDialog1.InitialDirectory = StudyPath
        SaveFileDialog1.Title = "Save Occurence File"

        result = SaveFileDialog1.ShowDialog

        If result <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        SaveFileName = SaveFileDialog1.FileName

        If SaveFileName = "" Then
            Exit Sub
        End If

        Try
            sw = New System.IO.StreamWriter(SaveFileName)
            Dim row As DataRow
            Dim SB As New System.Text.StringBuilder


            For Each row In occur_table.Rows
                SB = New System.Text.StringBuilder()
                ' The leading blank field makes 11 fields per line, the count the loader indexes
                ' (0 to 10). The loader adds fields by position, so this order must match
                ' occur_table's column order.
                SB.Append(" ,")
                SB.Append(row("Receiver")).Append(",")
                SB.Append(row("Date & Time")).Append(",")
                SB.Append(row("Frequency")).Append(",")
                SB.Append(row("Interval")).Append(",")
                SB.Append(row("Telemetry")).Append(",")
                SB.Append(row("Units")).Append(",")
                SB.Append(row("extra_1")).Append(",")
                SB.Append(row("extra_2")).Append(",")
                SB.Append(row("lat")).Append(",")
                SB.Append(row("lon"))
                sw.WriteLine(SB.ToString())
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        If Not (sw Is Nothing) Then sw.Close()

    End Sub

    ''' <summary>
    ''' Reads an occurrence file line by line, splits each line on commas and adds its fields to
    ''' occur_table by position. Loading adds to what occur_table already holds and adds to DetCount
    ''' instead of resetting it, so loading the same file twice duplicates rows unless a reset runs
    ''' first.
    ''' </summary>
    Private Sub MI_LoadOccur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MI_LoadOccur.Click

        Dim OpenFileDialog1 As New OpenFileDialog
        Dim result As DialogResult
        Dim LineIn As String = ""
        Dim SplitA() As String

        OpenFileDialog1.Filter = "Occurence files (*.txt)|*.txt|All files (*.*)|*.*"
        OpenFileDialog1.DefaultExt = ".txt"
        OpenFileDialog1.InitialDirectory = StudyPath
        OpenFileDialog1.Title = "Load Occurence File"

        result = OpenFileDialog1.ShowDialog

        If result <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        OpenFileName2 = OpenFileDialog1.FileName

        If (OpenFileName2 = "") Then Exit Sub

        Try
            ' sr is a form-level reader; it is closed after the loop or in the Catch.
            sr = My.Computer.FileSystem.OpenTextFileReader(OpenFileName2)

            While sr.EndOfStream = False
                LineIn = sr.ReadLine
                SplitA = Split(LineIn, ",")

                ' Each line needs at least 11 fields. A shorter line throws and jumps to the
                ' Catch, and the rows added before it stay in the table. Fields past the eleventh
                ' are ignored, and a comma inside a value shifts every later field.
                occur_table.Rows.Add(SplitA(0), SplitA(1), SplitA(2), SplitA(3), SplitA(4), SplitA(5), SplitA(6), SplitA(7), SplitA(8), SplitA(9), SplitA(10))
                DetCount = DetCount + 1

            End While

            sr.Close()
            LabelDetections.Text = DetCount

            ' DetCount includes earlier loads, so scanning is enabled once any line has been
            ' loaded in total.
            If DetCount > 0 Then
                ButtonScan.Enabled = True
                ShowOccurTable()
                Me.Refresh()
            End If

        Catch
            ' sr is Nothing here when no file was opened before.
            If sr IsNot Nothing Then sr.Close()
            MsgBox("error reading file")
        End Try

    End Sub

    ' Shows occur_table in the detections grid, as both occurrence loaders leave it.
    Private Sub ShowOccurTable()
        DGVoccur.DataSource = occur_table
        ' The quoted slashes in the format appear literally rather than as the culture's date
        ' separator.
        DGVoccur.Columns("Date & Time").DefaultCellStyle.Format = "MM'/'dd'/'yyyy HH:mm:ss"
        DGVoccur.Columns("id").Visible = False
        DGVoccur.Columns("Telemetry").Visible = False
        DGVoccur.Columns("Units").Visible = False
        DGVoccur.Columns("extra_1").Visible = False
        DGVoccur.Columns("extra_2").Visible = False
        DGVoccur.Columns("lat").Visible = False
        DGVoccur.Columns("lon").Visible = False
        DGVoccur.Show()
    End Sub

    Private Sub FormDPCClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Yes lets the form close and disposes both grids. No sets Cancel, so the form stays open
        ' with its data.
        If MsgBox("Closing will clear all data, are you sure?", MsgBoxStyle.YesNo, "Confirm Exit") = vbYes Then
            e.Cancel = False
            DGVoccur.Dispose()
            DGVtags.Dispose()
        Else
            e.Cancel = True
        End If

    End Sub

#End Region

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        ' Close raises FormClosing, so the exit confirmation applies here too.
        Close()
    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Dim dataFilt As String = ""

        ' InputBox shows the current ConfidenceFilter as the default and returns text, which the
        ' assignment below converts to the field's type.
        dataFilt = InputBox("Export Confidence >", "Confidence Filter", ConfidenceFilter)

        Try
            ' Input that does not convert throws and is swallowed, leaving the previous
            ' ConfidenceFilter in effect with no message shown.
            ConfidenceFilter = dataFilt
        Catch ex As Exception
        End Try

    End Sub

    Private Sub MenuItemSetFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemSetFolder.Click
        Dim FBD As New FolderBrowserDialog

        If FBD.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        ' Every later file dialog opens in this folder.
        StudyPath = FBD.SelectedPath
        LabelProjectFolder.Text = StudyPath

    End Sub

    Private Sub Menu_AdvOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_AdvOptions.Click
        ' ReadAdvOptions runs only after the modal options form closes, so it picks up the values
        ' just set.
        FormAdvOptions.ShowDialog()
        ReadAdvOptions()
    End Sub

    Private Sub LaunchHelpMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LaunchHelpMenuItem.Click
        ' Help.txt is read from the application folder on every click. If the file is missing, the
        ' read throws and nothing here catches it.
        MsgBox(File.ReadAllText(Path.Combine(Application.StartupPath, "Help.txt")), MsgBoxStyle.OkOnly, "Help")
    End Sub

End Class
