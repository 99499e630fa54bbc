' Turns raw occurrence rows (occur_table) into detection rows (det_table) by matching them against
' the tag list (tag_table), then grades those detections and attaches receiver positions for
' display. Proc_miniSUR_records matches a row's pulse interval to a tag. It goes through the
' LMCfreqs_table frequency mapping and returns a tag index plus one, maybeTELEM or LOGERR.
' Proc_rcode_records adds one det_table row for the first tag whose Freq matches, or rewrites the
' last row for a follow-up frequency-3 record. That follow-up call needs a prior call that added a
' "03.0" row. ButtonConfidence_Click runs over the filled det_table in three passes: telemetry
' interval check, repeat-detection upgrade, then lat/lon lookup. The DGVtags handlers show
' detections for one ID, for all IDs, or the unknown rows.
Partial Public Class FormDPC
    Inherits System.Windows.Forms.Form

    '--------------------------- globals --------

    Private Const maybeTELEM As Integer = -10
    Private Const TELE_SEARCH As Integer = 10

    '-------------------------------------------------------------------

    Private Function Proc_rcode_records(freq, rec, fr_flag) As Object
        ' Parameters are untyped, so comparisons such as freq = tag_table Freq and fr_flag = "2"
        ' are resolved late-bound at run time. Each non-rewrite case returns on the first tag row
        ' whose Freq equals freq, after bumping that tag's Detections count.
        Dim rec_receiver As String
        Dim rec_datetime As Date
        Dim rec_extra_1 As String
        Dim rec_extra_2 As String
        Dim rec_frequency As String
        Dim rec_interval As String
        Dim update As UInteger
        Dim rec_lat As String
        Dim rec_lon As String
        Dim telem As Integer

        Dim offset As Integer = 0
        Dim RCxHEX As String
        Dim rec_ID As String
        Dim rec_tel As Integer
        Dim rec_offset As Integer
        Dim i As Integer

        ' This branch needs at least one row in det_table. It rewrites the last row instead of
        ' adding one, and it always ends at the final Return LOGERR.
        If freq = 3 And fr_flag = "2" Then
            ' add R suffix to ID
            i = det_table.Rows.Count - 1
            If det_table.Rows(i).Item("Frequency") <> "03.0" Then
                Return LOGERR
            End If

            ' The current record's Interval becomes the low 16 bits and the last row's Interval
            ' the high part. Example: last Interval 2 and current 5 give 2*65536+5 = 131077. The
            ' last row's Interval column itself is left unchanged; only extra_2 and RawCode are
            ' rewritten.
            update = occur_table.Rows(rec).Item("Interval") + det_table.Rows(i).Item("Interval") * 65536
            det_table.Rows(i).Item("extra_2") = occur_table.Rows(rec).Item("extra_1")
            ' X8 writes eight upper-case hex digits with leading zeros, so 131077 becomes
            ' "00020005".
            RCxHEX = update.ToString("X8")
            det_table.Rows(i).Item("RawCode") = RCxHEX
        Else

            ' When no tag row has Freq equal to freq, the chosen case's loop ends without
            ' returning and control reaches the final Return LOGERR.
            Select Case freq

                Case 1, 3 ' bare rcode or telemetry via pi
                    For i = 0 To tag_table.Rows.Count - 1
                        If freq = tag_table.Rows(i).Item("Freq") Then
                            tag_table.Rows(i)("Detections") += 1
                            rec_ID = tag_table.Rows(i).Item("Name")
                            rec_receiver = occur_table.Rows(rec).Item("Receiver")
                            rec_datetime = occur_table.Rows(rec).Item("Date & Time")
                            rec_frequency = occur_table.Rows(rec).Item("Frequency")
                            rec_interval = occur_table.Rows(rec).Item("Interval")
                            rec_extra_1 = occur_table.Rows(rec).Item("extra_1")
                            rec_extra_2 = occur_table.Rows(rec).Item("extra_2")
                            rec_lat = occur_table.Rows(rec).Item("lat")
                            rec_lon = occur_table.Rows(rec).Item("lon")

                            update = rec_interval
                            ' Example: an Interval of 255 gives RawCode "000000FF"; the later
                            ' confidence scan compares these strings between consecutive bare
                            ' rcode rows.
                            RCxHEX = update.ToString("X8")

                            ' Values are positional, so their order must match det_table's column
                            ' order; the zero and empty string fill the two columns after
                            ' Interval.
                            det_table.Rows.Add(rec_ID, rec_receiver, rec_datetime, rec_frequency, rec_interval, 0, "", rec_extra_1, rec_extra_2, rec_lat, rec_lon, RC_BARE, RCxHEX)
                            Return RC_BARE
                        End If
                    Next

                Case 2, 4, 8 ' pi tags

                    For i = 0 To tag_table.Rows.Count - 1
                        If freq = tag_table.Rows(i).Item("Freq") Then
                            offset = occur_table.Rows(rec).Item("Interval")
                            tag_table.Rows(i)("Detections") += 1
                            rec_ID = tag_table.Rows(i).Item("Name")
                            rec_receiver = occur_table.Rows(rec).Item("Receiver")
                            rec_datetime = occur_table.Rows(rec).Item("Date & Time")
                            rec_frequency = occur_table.Rows(rec).Item("Frequency")
                            rec_interval = occur_table.Rows(rec).Item("Interval")
                            rec_extra_1 = occur_table.Rows(rec).Item("extra_1")
                            ' extra_2 gets the tag name joined to the raw interval by an
                            ' underscore, for example a tag named T5 with interval 12 gives
                            ' "T5_12".
                            rec_extra_2 = tag_table.Rows(i).Item("Name") & "_" & offset
                            rec_lat = occur_table.Rows(rec).Item("lat")
                            rec_lon = occur_table.Rows(rec).Item("lon")
                            ' RawCode is left empty here, unlike the bare rcode case, so these
                            ' rows never take part in the RawCode comparison of the confidence
                            ' scan.
                            det_table.Rows.Add(rec_ID, rec_receiver, rec_datetime, rec_frequency, rec_interval, 0, "", rec_extra_1, rec_extra_2, rec_lat, rec_lon, RC_CSUM, "")
                            Return RC_CSUM
                        End If
                    Next

                Case 6 ' recs detected by telemetry search - chk for telemetry
                    For i = 0 To tag_table.Rows.Count - 1
                        If freq = tag_table.Rows(i).Item("Freq") Then
                            tag_table.Rows(i)("Detections") += 1
                            rec_tel = occur_table.Rows(rec).Item("Interval")
                            ' This splits the value into its low byte and upper part. For example,
                            ' 773 gives offset 5 and telem 3. A value below 256 leaves telem at 0.
                            rec_offset = rec_tel Mod 256
                            If rec_tel >= 256 Then
                                ' The remainder is subtracted first, so the division is exact:
                                ' (773 - 5) / 256 = 3 before the Double result is stored as
                                ' Integer.
                                telem = (rec_tel - rec_offset) / 256
                            End If
                            ' The flag picks which part of the split lands in occur_table's
                            ' Interval and which in Telemetry. The det row's Interval is read back
                            ' from occur_table below, so it follows the flag. Its Telemetry value
                            ' and the extra_2 suffix use telem and rec_offset directly.
                            If NormalS256Telemetry = True Then
                                occur_table.Rows(rec).Item("Interval") = rec_offset  'post primary ID offset
                                occur_table.Rows(rec).Item("Telemetry") = telem   '   telemetry
                            Else
                                occur_table.Rows(rec).Item("Interval") = telem
                                occur_table.Rows(rec).Item("Telemetry") = rec_offset
                            End If

                            rec_ID = tag_table.Rows(i).Item("Name")
                            rec_receiver = occur_table.Rows(rec).Item("Receiver")
                            rec_datetime = occur_table.Rows(rec).Item("Date & Time")
                            rec_frequency = occur_table.Rows(rec).Item("Frequency")
                            rec_interval = occur_table.Rows(rec).Item("Interval")
                            rec_extra_1 = occur_table.Rows(rec).Item("extra_1")
                            rec_extra_2 = tag_table.Rows(i).Item("Name") & "_" & rec_offset
                            rec_lat = occur_table.Rows(rec).Item("lat")
                            rec_lon = occur_table.Rows(rec).Item("lon")
                            det_table.Rows.Add(rec_ID, rec_receiver, rec_datetime, rec_frequency, rec_interval, telem, "", rec_extra_1, rec_extra_2, rec_lat, rec_lon, RC_CSUM, "")
                            Return RC_CSUM
                        End If
                    Next
                Case Else
                    ' Any freq outside 1, 2, 3, 4, 6 and 8 is rejected here without touching
                    ' tag_table.
                    Return LOGERR
            End Select
        End If

        ' Reached after the frequency-3 rewrite and whenever the matching case found no tag.
        Return LOGERR ' no rcodes detected

    End Function
    '-------------------------------------------------------------------------
    ' pulse interval detection tool
    Private Function Proc_miniSUR_records(freq As Object, rec As Object) As Object
        ' Side effects: the record's Interval may be halved and its Frequency replaced by the
        ' mapped tag frequency. Either the tag's Detections or TelemCount may also be increased.
        Dim i As Integer
        Dim j As Integer
        Dim x As Integer
        Dim y As Integer
        Dim z As Integer
        Dim tmp As String = ""

        Try
            ' first, determine if x2 (or x4) seconds or multiple
            z = occur_table.Rows(rec).Item("Interval")
            ' Intervals above PI_div_2 are halved and written back, so later readers of this row
            ' see the halved value. Assigning z / 2 to an Integer rounds half to even: 5 gives 2
            ' and 7 gives 4. A PI_div_2 of zero or less turns the halving off.
            If PI_div_2 > 0 And z > PI_div_2 Then
                z = z / 2
                occur_table.Rows(rec).Item("Interval") = z
            End If
            ' Both bounds are inclusive for acceptance: an interval equal to MIN_PI or MAX_PI
            ' passes.
            If (z < MIN_PI) Or (z > MAX_PI) Then
                Return LOGERR
            End If

            ' Adding one lets the strict comparisons below accept an inclusive band. For a tag
            ' interval of 1000 with interval_tolerance 5, y is 6 and 995 to 1005 match.
            y = interval_tolerance + 1
            For i = 0 To LMCfreqs_table.Rows.Count - 1
                ' Only the part before the dot is used, so "12.5" maps to 12; Val returns 0 for
                ' text that does not start with a number.
                Dim str() As String = Split(LMCfreqs_table.Rows(i).Item("LMCvalue"), ".")
                x = Val(str(0))
                str = Split(LMCfreqs_table.Rows(i).Item("tagfreq"), ".")
                j = Val(str(0))
                ' freq is compared with the mapped value x; j, the tag frequency it maps to,
                ' selects which tag rows are checked.
                If freq = x Then
                    For ii = 0 To tag_table.Rows.Count - 1
                        If j = tag_table.Rows(ii).Item("Freq") Then
                            If z < tag_table.Rows(ii).Item("Interval") + y And z > tag_table.Rows(ii).Item("Interval") - y Then
                                tag_table.Rows(ii)("Detections") += 1
                                occur_table.Rows(rec).Item("Frequency") = j
                                ' Plus one keeps tag row 0 distinct from a zero result; callers
                                ' subtract one to get the row.
                                Return ii + 1 ' return tag rec index
                                ' check for both possible telemetry select options
                            ElseIf z < TEL_PI_MAX And z > TEL_PI_MIN And hasTelemetry Then
                                tmp = tag_table.Rows(ii).Item("Type")
                                If tmp = "t" Or tmp = "p" Or tmp = "a" Or tmp = "m" Then
                                    occur_table.Rows(rec).Item("Frequency") = j
                                    TelemCount += 1
                                    Return maybeTELEM  ' indicates possible telemetry - -1 = rejected or no telemetry
                                End If
                            End If
                        End If
                    Next
                End If
            Next

        Catch
            ' Any exception inside the lookup, such as a failed conversion of a cell value, is
            ' reported as LOGERR rather than raised.
            Return LOGERR

        End Try
        Return LOGERR
    End Function
    '----------------------------------------------------
    Private Sub ButtonConfidence_Click(sender As Object, e As EventArgs) Handles ButtonConfidence.Click
        ' count is shared by all three passes, so the progress bar keeps stepping once per 500
        ' rows and wraps to zero after 99.
        Dim i As Integer
        Dim id1 As String, id2 As String
        Dim rcode1 As String, rcode2 As String
        Dim deltaT As Integer
        Dim frequency As String
        Dim count As Integer = 0
        'ConfMinutes  
        Cursor = Cursors.WaitCursor

        Dim sortview As New DataView(det_table)
        sortview.Sort = "Receiver, ID, Date & Time"
        sortview.RowFilter = "Confidence = '" & ACT_TELEM & "'" ' raw detection confidence is low = 1
        i = sortview.Count - 1
        Dim j As Integer
        If i >= 0 Then
            ToolStripStatusLabel1.Text = "Filter Telemetry & Bare rcode"
            ToolStripProgressBar1.Value = 0
            Refresh()
            ' Walks the view from its last row to its first, so a row that leaves the filtered
            ' view does not move the rows still to come.
            For i = i To 0 Step -1
                count += 1
                If count > 500 Then
                    count = 0
                    ToolStripProgressBar1.Value += 1
                    If ToolStripProgressBar1.Value > 99 Then
                        ToolStripProgressBar1.Value = 0
                    End If
                    Refresh()
                End If
                ' Because i counts down in this pass, DoEvents runs only while i is still above
                ' 10000, which is early in the walk of a large view.
                If i > 10000 Then
                    Application.DoEvents()
                End If
                j = sortview(i).Item("Interval") 'can telemetry be possible 
                frequency = sortview(i).Item("Frequency") ' frequency from interval
                ' don't use confidence for bare rcode detections
                If (j > teleMAX Or j < teleMIN) And (frequency <> "03.0") And (frequency <> "01.0") Then
                    ' Once Confidence is no longer 1, the row drops out of this filtered view at
                    ' once; only the rows after it move down one index.
                    sortview(i).Item("Confidence") = ACT_TELEM_ERR ' telemetry or rcode has too small an interval
                End If
            Next
        End If

        sortview = New DataView(det_table)
        sortview.Sort = "Receiver, ID, Date & Time"
        ' ACT_TELEM_ERR rows from the first pass and any rows still at ACT_TELEM are outside this
        ' view. Upgrades below set rows to ACT_X2 or RCBx2, which stay inside the filter, so the
        ' forward loop's indexes do not shift.
        sortview.RowFilter = "Confidence = '" & ACT_X1 & "' or Confidence = '" & ACT_X2 & "' or Confidence = '" & RCBx2 & "'"
        DGVoccur.DataSource = sortview ' debug test bench

        i = sortview.Count - 2

        ' With i = Count - 2, sortview(i + 1) stays in range. The scan runs when two or more rows
        ' pass the filter.
        If i >= 0 Then
            ToolStripStatusLabel1.Text = "Confidence Scan"
            ToolStripProgressBar1.Value = 0
            Refresh()
            ' The upper bound is taken once from i's current value, Count - 2, before i is reused
            ' as the loop variable.
            For i = 0 To i
                count += 1
                If count > 500 Then ' progress bar update 
                    count = 0
                    ToolStripProgressBar1.Value += 1
                    If ToolStripProgressBar1.Value > 99 Then
                        ToolStripProgressBar1.Value = 0
                    End If
                    Refresh()
                End If
                If i > 10000 Then ' allow redo
                    Application.DoEvents()
                End If
                ' check for multiple of same ID detection within 60 OR 45 minutes, dissallow telemetry series etc.
                d1 = sortview(i).Item("date & time")
                id1 = sortview(i).Item("ID")
                ' Rows with an empty ID are skipped on either side, so neither row of that pair is
                ' upgraded.
                If id1 = "" Then
                    Continue For ' verify text data exists for ID's
                End If
                rcode1 = sortview(i).Item("receiver")
                d2 = sortview(i + 1).Item("date & time") ' next rcode rec
                id2 = sortview(i + 1).Item("ID")
                If id2 = "" Then
                    Continue For ' verify text data exists for ID's
                End If
                rcode2 = sortview(i + 1).Item("receiver")
                ' The sort by Receiver, ID and time puts repeats of one ID at one receiver next to
                ' each other, so only adjacent pairs need checking.
                If rcode1 = rcode2 And id1 = id2 Then
                    ' DateDiff counts minute boundaries crossed, so 10:00:59 to 10:01:00 counts as
                    ' 1; the limit is strict, so deltaT equal to ConfMinutes is not upgraded.
                    deltaT = Math.Abs(DateDiff(DateInterval.Minute, d1, d2))
                    If deltaT < ConfMinutes Then
                        ' Only the first row's frequency decides the branch. Bare rcode pairs need
                        ' identical RawCode strings, for example "000000FF" twice, while other
                        ' frequencies only need the same ID, receiver and time window.
                        If sortview(i).Item("Frequency") = "01.0" Or sortview(i).Item("Frequency") = "03.0" Then
                            ' conf 3 = both recs rcode and msgcode are same
                            rcode1 = sortview(i).Item("RawCode")
                            rcode2 = sortview(i + 1).Item("RawCode")
                            If rcode1 = rcode2 Then
                                sortview(i).Item("Confidence") = RCBx2
                                sortview(i + 1).Item("Confidence") = RCBx2
                            End If
                        Else
                            ' for frequency 2 thru 8 multiple ID's 
                            sortview(i).Item("Confidence") = ACT_X2
                            sortview(i + 1).Item("Confidence") = ACT_X2
                        End If
                    End If
                End If
            Next
        End If
        ' The final view is unfiltered and sorted by time only, so every det_table row is shown
        ' and gets its receiver position.
        sortview = New DataView(det_table)
        sortview.Sort = "Date & Time"
        DGVoccur.DataSource = sortview ' debug test bench
        'Next add receiver location from receiver_locations.csv file to table det_table
        ToolStripStatusLabel1.Text = "Matching Receiver Lat/Lon"
        Refresh()
        Dim RxlocView As New DataView(RXloc_table)
        Dim RXx As String
        ' With an empty RXloc_table, max is -1 and the lat/lon pass is skipped; rows then keep the
        ' lat/lon copied from occur_table.
        Dim max As Integer = (RxlocView.Count - 1) ' max table entries to thru
        If max > -1 Then ' check that Rx locs file has been selected
            ' Each row takes the first RXloc_table entry whose RXname matches its Receiver. That
            ' entry's r_det count goes up by one per matched row, and rows with no match keep
            ' their values.
            For i = 0 To sortview.Count - 1 ' check each DT record to pair with Rx name
                RXx = sortview(i).Item("Receiver")
                For j = 0 To max
                    If RXx = RxlocView(j).Item("RXname") Then
                        sortview(i).Item("lat") = RxlocView(j).Item("r_lat")
                        sortview(i).Item("lon") = RxlocView(j).Item("r_lon")
                        RxlocView(j).Item("r_det") += 1
                        Exit For
                    End If
                Next
            Next
        End If

        ' view processed final data table
        DGVoccur.Columns("id").Visible = True
        DGVoccur.Columns("Telemetry").DefaultCellStyle.Format = "n1"
        DGVoccur.Columns("Telemetry").Visible = True
        DGVoccur.Columns("Units").Visible = True
        DGVoccur.Columns("extra_1").Visible = True
        DGVoccur.Columns("extra_2").Visible = True
        DGVoccur.Columns("lat").Visible = True
        DGVoccur.Columns("lon").Visible = True
        DGVoccur.Columns("Confidence").Visible = True
        DGVoccur.Show()
        DGVoccur.Refresh()
        ' Disabling the button keeps a second click from re-running the passes over rows already
        ' graded.
        ButtonConfidence.Enabled = False
        MenuItem2.Enabled = True
        Cursor = Cursors.Default
        ToolStripStatusLabel1.Text = ""
        ToolStripProgressBar1.Value = 0
        Refresh()
    End Sub

    '------------------------------------------
    Private Sub ButtonSaveDetect_Click(sender As Object, e As EventArgs) Handles ButtonSaveDetect.Click
        ' Exports the detection data through ExportCSV.
        ExportCSV()
    End Sub

    Private Sub Menu_RedoItem_Click(sender As Object, e As EventArgs) Handles Menu_Redo.Click
        ' Cancel leaves everything in place; only OK goes on to redo.
        If MsgBox("This will clear all data, proceed?", vbOKCancel, "Start Over?") = vbCancel Then Exit Sub

        redo()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click, AboutMenuItem.Click
        ' A new About window is created and shown without blocking on every click.
        Dim AboutDPC As About = New About()
        AboutDPC.Show()
    End Sub

    Private Sub DGVtags_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGVtags.CellDoubleClick
        ' A row index inside the grid shows that ID's detections. An index equal to RowCount shows
        ' unk_table, and anything else, including -1 from a header double-click, shows all
        ' detections.
        Dim i As Integer = e.RowIndex
        If i > -1 And i < DGVtags.RowCount Then
            Dim idname As String = DGVtags("Name", i).Value
            Dim countdet As Integer = DGVtags("Detections", i).Value
            ' An empty name or a zero Detections count stops before any view is built, so the grid
            ' keeps its current contents.
            If idname = "" Then Exit Sub
            If countdet = 0 Then
                MsgBox("No Records available for this ID")
                Exit Sub
            End If

            Dim filterview As New DataView(det_table)
            filterview.Sort = "Date & Time"
            ' Single quotes are doubled for the RowFilter expression: a name a'b becomes id =
            ' 'a''b'.
            Dim rowfilter As String = "id = '" & idname.Replace("'", "''") & "'"
            filterview.RowFilter = rowfilter
            DGVoccur.DataSource = filterview
            DGVoccur.Columns("id").Visible = True
            DGVoccur.Columns("Telemetry").DefaultCellStyle.Format = "n1"
            DGVoccur.Columns("Telemetry").Visible = True
            DGVoccur.Columns("Units").Visible = True
            DGVoccur.Columns("extra_1").Visible = True
            DGVoccur.Columns("extra_2").Visible = True
            DGVoccur.Columns("lat").Visible = True
            DGVoccur.Columns("lon").Visible = True
            DGVoccur.Columns("Confidence").Visible = True
            DGVoccur.Show()
            DGVoccur.Refresh()

        ElseIf i = DGVtags.RowCount Then
            ' Shows every unknown-frequency row unfiltered, sorted by time, with only the raw
            ' occurrence columns made visible.
            Dim filterview As New DataView(unk_table)
            filterview.Sort = "Date & Time"
            filterview.RowFilter = ""
            DGVoccur.DataSource = filterview
            DGVoccur.Columns("Receiver").Visible = True
            DGVoccur.Columns("Date & Time").Visible = True
            DGVoccur.Columns("Frequency").Visible = True
            DGVoccur.Columns("Interval").Visible = True
            DGVoccur.Show()
            DGVoccur.Refresh()
        Else
            ' Reached for negative indexes, including the -1 sent by a header double-click, and
            ' shows all detections.
            Dim filterview As New DataView(det_table)
            filterview.Sort = "Date & Time"
            DGVoccur.DataSource = filterview
            filterview.RowFilter = ""
            DGVoccur.Columns("id").Visible = True
            DGVoccur.Columns("Telemetry").DefaultCellStyle.Format = "n1"
            DGVoccur.Columns("Telemetry").Visible = True
            DGVoccur.Columns("Units").Visible = True
            DGVoccur.Columns("extra_1").Visible = True
            DGVoccur.Columns("extra_2").Visible = True
            DGVoccur.Columns("lat").Visible = True
            DGVoccur.Columns("lon").Visible = True
            DGVoccur.Columns("Confidence").Visible = True
            DGVoccur.Show()
            DGVoccur.Refresh()
        End If
    End Sub

    ' Mono raises CellDoubleClick for cells alone, so a double-click on the header row comes here.
    Private Sub DGVtags_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles DGVtags.MouseDoubleClick
        ' Only a header hit is forwarded; the -1 row index then leads the cell handler to its
        ' all-detections branch.
        If DGVtags.HitTest(e.X, e.Y).Type = DataGridViewHitTestType.ColumnHeader Then
            DGVtags_CellDoubleClick(sender, New DataGridViewCellEventArgs(-1, -1))
        End If
    End Sub

End Class
