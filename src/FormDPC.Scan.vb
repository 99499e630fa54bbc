Partial Public Class FormDPC
    Inherits Form

    Private Sub ButtonScan_Click(sender As Object, e As EventArgs) Handles ButtonScan.Click
        Dim X As Integer
        Dim param1 As String
        Dim param2 As String
        Dim param3 As Date
        Dim param4 As String
        Dim param5 As String
        Dim extra_1 As String
        Dim extra_2 As String
        Dim F_range As Integer
        Dim interval As Integer = 0
        Dim Plot_lat As String
        Dim Plot_lon As String
        Dim total_UNK_flag As Boolean = False
        Dim SrcFlag As Integer
        Dim loop_count As Integer = 0
        Dim PIdeczero As String = ""
        Dim f_split() As String

        F_range = 0
        total_UNK_flag = False

        ToolStripStatusLabel1.Text = "Matching IDs"
        ToolStripProgressBar1.Value = 0
        Refresh()
        Cursor = Cursors.WaitCursor
        ' IdCount and the tables are not cleared at the start of this method, so a second scan, or
        ' one let in by the DoEvents below, would append to det_table and unk_table and add to the
        ' count. Disabling scanning and loading here, whatever this scan finds, prevents that.
        ButtonScan.Enabled = False
        Load_Raw_Files.Enabled = False
        Load_Tag_List.Enabled = False
        MI_LoadOccur.Enabled = False
        Menu_AdvOptions.Enabled = False
        ' Each occur_table row ends up in at most one place: a det_table row (identified or
        ' telemetry candidate), a unk_table row, or neither.
        For X = 0 To occur_table.Rows.Count - 1
            loop_count += 1
            ' The bar moves one step per 500 rows and wraps at 100. For 60,000 rows that is 120
            ' steps, one full wrap, so it shows activity rather than overall progress.
            If loop_count > 500 Then
                loop_count = 0
                ToolStripProgressBar1.Value += 1
                If ToolStripProgressBar1.Value > 99 Then
                    ToolStripProgressBar1.Value = 0
                End If
                Refresh()
            End If

            ' evaluate top 1000 sets of Occur. (?  does this have to be down the list)
            If X > 10000 Then '!!! IS THIS the right number?? 10-- because we know the default detl is set like that
                ' Before row 10000 no messages are pumped. Until then the form only repaints
                ' through the Refresh every 500 rows.
                Application.DoEvents()
            End If

            ' Only the text after the first "." is kept, and the Select below compares it whole.
            ' So "150" and "150.0" both give "0", "150.1" gives "1", and "150.10" gives "10",
            ' which reaches Case Else.
            f_split = Split(occur_table.Rows(X)("Frequency"), ".")
            If f_split.Length > 1 Then ' we have a decimal so look at it, if FALSE then it's an integer and decimal is set to ZERO
                PIdeczero = f_split(1)
            Else
                PIdeczero = "0"
            End If
            SrcFlag = 0
            ' Val reads the leading digits and the result is stored as an Integer. For example,
            ' "150" gives 150.
            F_range = Val(f_split(0)) ' integer part of frequency
            '  we do not look at any frequency with  oord(fbcZERo) = 9 or less (<10)
            '  we check for different PI values (in terms of frequency & interval for all
            '  EXCEPT FR = 4 (Paging )where we expect some frequency variation
            '  we check the PI sector of down range frequencies and if a match occurs return a value >0
            '  see comments in FUNCTION   f_pi_match() - but the return value should be
            '   BLANK = no match
            '   NON-BLANK = match )- and if = OCCUR - we have re-evaluated the original
            '                                    row to have one greater reception count
            '
            '  On match with  an existing Range ID - jsut add it in
            '  ELSE this is an unknown frequency - so add it to the unknown track
            Select Case PIdeczero
                Case "0"
                    ' Integer parts of 9 or less skip the interval halving and the PI match and go
                    ' to Proc_rcode_records instead.
                    If F_range > 9 Then
                        interval = occur_table.Rows(X)("Interval")

                        ' Zero or less turns the halving off. Otherwise an interval above PI_div_2
                        ' is halved and written back into occur_table, so the stored row and the
                        ' param5 below both hold the halved value. With PI_div_2 = 1500, 2400
                        ' becomes 1200. The Integer assignment rounds half to even, so 2401 also
                        ' becomes 1200.
                        If PI_div_2 > 0 Then
                            If interval > PI_div_2 Then
                                interval = interval / 2
                                occur_table.Rows(X)("Interval") = interval
                            End If

                        End If

                        ' A positive result is a 1-based tag_table row index, hence SrcFlag - 1
                        ' below. maybeTELEM (-10) marks a telemetry candidate, and any other value
                        ' sends the row to unk_table.
                        SrcFlag = (f_pi_match(F_range, interval))
                        ' SrcFlag = 0 as seen in    Function F_pi_match
                        '  whereas the telem value is returned as -10
                        '  and a Det ID # is returned as integer >0
                        '  A possible source match is ASSUMED (and incremented in occurence if true)
                        If SrcFlag > 0 Then
                            ' SRC = Tag Frequency & related into Detection

                            param1 = tag_table.Rows(SrcFlag - 1)("Name")
                            param2 = occur_table.Rows(X)("Receiver")
                            param3 = occur_table.Rows(X)("Date & Time")
                            param4 = occur_table.Rows(X)("Frequency")
                            param5 = occur_table.Rows(X)("Interval")
                            extra_1 = occur_table.Rows(X)("extra_1")
                            extra_2 = occur_table.Rows(X)("extra_2")
                            Plot_lat = occur_table.Rows(X)("lat")
                            Plot_lon = occur_table.Rows(X)("lon")
                            ' The values are positional and must follow det_table's column order.
                            ' The twelfth value is 2 for an identified tag and SrcFlag (-10) for a
                            ' telemetry candidate.
                            det_table.Rows.Add(param1, param2, param3, param4, param5, 0, "", extra_1, extra_2, Plot_lat, Plot_lon, ACT_X1, "")
                            ' Only identified detections set this flag. Telemetry candidates alone
                            ' do not enable saving or display.
                            total_UNK_flag = True
                            IdCount += 1
                        Else
                            If SrcFlag = maybeTELEM Then
                                '  Add row to SRC = Tag Frequency & related into Detection
                                '  not done in the FUnction itself because REF variable updating
                                '  or not available  (so we cannot source this with -fixed- src.
                                '   but  candidate for telemetery
                                'SrcFlag -10- is candidate for telemetery
                                'wide open SOLO frequency (nothing narrower which matches)
                                param1 = " "
                                param2 = occur_table.Rows(X)("Receiver")
                                param3 = occur_table.Rows(X)("Date & Time")
                                param4 = occur_table.Rows(X)("Frequency")
                                param5 = occur_table.Rows(X)("Interval")
                                extra_1 = occur_table.Rows(X)("extra_1")
                                extra_2 = occur_table.Rows(X)("extra_2")
                                Plot_lat = occur_table.Rows(X)("lat")
                                Plot_lon = occur_table.Rows(X)("lon")
                                ' This adds a telemetry candidate but does not change TelemCount
                                ' or IdCount.
                                det_table.Rows.Add(param1, param2, param3, param4, param5, 0, "", extra_1, extra_2, Plot_lat, Plot_lon, SrcFlag, "")
                                '  do NOT do a FLAG for total UNKs at this time (not image, cordless etc)
                            Else
                                ' if the flag is still NEGATIVE then we have a bonafide UNK DET
                                ' so add the row to UNK Det Table )NO SOURCE FREQUENCY )
                                'SrcFlag -1- is extend FREQ or DataTable -1- failsafe error (PI match works wrong)
                                ' some sort of logic error - send to UNK
                                param2 = occur_table.Rows(X)("Receiver")
                                ' unk_table takes only four values: receiver, time, frequency and
                                ' interval.
                                param3 = occur_table.Rows(X)("Date & Time")
                                param4 = occur_table.Rows(X)("Frequency")
                                param5 = occur_table.Rows(X)("Interval")
                                unk_table.Rows.Add(param2, param3, param4, param5)

                            End If
                        End If

                    Else
                        ' no PI test of sectors  (low frequencies get short span of time anyway)
                        SrcFlag = Proc_rcode_records(F_range, X, PIdeczero)

                        ' This branch adds no det_table row. It only counts the match and sets the
                        ' flag.
                        If SrcFlag > 0 Then

                            IdCount = IdCount + 1
                            total_UNK_flag = True

                        Else
                            param2 = occur_table.Rows(X)("Receiver")
                            param3 = occur_table.Rows(X)("Date & Time")
                            param4 = occur_table.Rows(X)("Frequency")
                            param5 = occur_table.Rows(X)("Interval")
                            unk_table.Rows.Add(param2, param3, param4, param5)

                        End If
                    End If

                ' Here the row index X is passed instead of the interval, and the result follows
                ' the same positive, -10 and other convention as above.
                Case "1"
                    ' Is there a smaller range miniSUR at the same core frequency
                    '  The -X- is source of the line in the original Occur file
                    ' return value +Integer = Det iD from miniSUR
                    ' return -1 = no source id - send to UNK
                    SrcFlag = Proc_miniSUR_records(F_range, X)
                    '  Now we just compare detected Frequency to STonChart minSUR and if MATCH
                    '  make it a SRC and created a Tag def
                    '  Ignore the INTERVAL from actual source - and just make Table based on
                    ' OCCUR line from frequency and time
                    If SrcFlag > 0 Then
                        ' SRC = Tag Frequency & related into Detection
                        param1 = tag_table.Rows(SrcFlag - 1)("Name")
                        param2 = occur_table.Rows(X)("Receiver")
                        param3 = occur_table.Rows(X)("Date & Time")
                        param4 = occur_table.Rows(X)("Frequency")
                        param5 = occur_table.Rows(X)("Interval")
                        extra_1 = occur_table.Rows(X)("extra_1")
                        extra_2 = occur_table.Rows(X)("extra_2")
                        Plot_lat = occur_table.Rows(X)("lat")
                        Plot_lon = occur_table.Rows(X)("lon")
                        det_table.Rows.Add(param1, param2, param3, param4, param5, 0, "", extra_1, extra_2, Plot_lat, Plot_lon, ACT_X1, "")
                        IdCount += 1
                        total_UNK_flag = True
                    Else
                        If SrcFlag = maybeTELEM Then
                            '  Add row to SRC = Tag Frequency & related into Detection
                            '  not done in the FUnction itself because REF variable updating
                            '  or not available  (so we cannot source this with -fixed- src.

                            param1 = " "
                            param2 = occur_table.Rows(X)("Receiver")
                            param3 = occur_table.Rows(X)("Date & Time")
                            param4 = occur_table.Rows(X)("Frequency")
                            param5 = occur_table.Rows(X)("Interval")
                            extra_1 = occur_table.Rows(X)("extra_1")
                            extra_2 = occur_table.Rows(X)("extra_2")
                            Plot_lat = occur_table.Rows(X)("lat")
                            Plot_lon = occur_table.Rows(X)("lon")
                            det_table.Rows.Add(param1, param2, param3, param4, param5, 0, "", extra_1, extra_2, Plot_lat, Plot_lon, SrcFlag, "")
                            '  UNKs are NOT a total flag of what can be found in this minisur combo
                            '  you may be looking for UNK extentions of other devices and
                            '  if these specific occur times do not match then leave it unseen
                            '  twice the int becomes the teleme flag in this case.
                        Else
                            '  if the flag is still NEGATIVE then we have a bonafide UNK DET
                            ' so add the row to UNK Det Table
                            'SrcFlag -1- is extend FREQ
                            param2 = occur_table.Rows(X)("Receiver")
                            param3 = occur_table.Rows(X)("Date & Time")
                            param4 = occur_table.Rows(X)("Frequency")
                            param5 = occur_table.Rows(X)("Interval")
                            unk_table.Rows.Add(param2, param3, param4, param5)
                        End If
                    End If
                ' Only a result of exactly 0 adds a row here. Any other value adds nothing and
                ' changes neither IdCount nor total_UNK_flag.
                Case "2", "4", "6", "8"

                    '  notice that we use the overall frequency setting for an open FB
                    ' just a check for collision >>not going to extend FREQ becuase the
                    ' surveys may not be able to make this call
                    '
                    ' SrcFlag will either return 0 = no source, or +x th tag number

                    SrcFlag = Proc_rcode_records(F_range, X, PIdeczero)
                    '/ SrcFlag expect a BLANK alway since there will never be a source frequency
                    'only open band telemetry open/limited
                    'This next If brace is here for SrcFlag = 0 only - the function does all the work

                    If SrcFlag = 0 Then


                        param2 = occur_table.Rows(X)("Receiver")
                        param3 = occur_table.Rows(X)("Date & Time")
                        param4 = occur_table.Rows(X)("Frequency")
                        param5 = occur_table.Rows(X)("Interval")
                        unk_table.Rows.Add(param2, param3, param4, param5)

                    End If

                ' Rows with any other decimal text go to neither table.
                Case Else

                    '  SrcFlag indicates a logic error
                    SrcFlag = LOGERR

            End Select

        Next


        ' since no long 'break -1 between sourcing
        '  the last UNEXTENDED wide A-band Detection will never be saved here since it did not mvoe out - so we do one more test
        ToolStripStatusLabel1.Text = ""
        ToolStripProgressBar1.Value = 0
        Refresh()
        'make sure this is the -COMBINED detect logic.
        '8-11-2013 adding separate SINGLE detect button for exactly one set of occurence file.

        'strt with looking for telemteyr
        ' if there are Telemteyr then so below will come clear

        '8-16-2013  SPLIT detections early in work flow
        If TelemCount > 0 Then
            ButtonScanTelemetry.Enabled = True
        End If
        ' Everything below runs only when at least one identified detection was found. Otherwise
        ' the grids and the other buttons keep their previous state.
        If total_UNK_flag = True Then
            If TelemCount = 0 Then



                ' Confidence is enabled only when no telemetry is counted.
                ButtonConfidence.Enabled = True ' confidence is all about unknown - strictly
                '             when not UnK - then don't worry about it
            End If


            ButtonSaveDetect.Enabled = True
            MenuItemExportSURfile.Enabled = True
            MenuAppend.Enabled = True
            Menu_Graphic.Enabled = True
            MenuItemDisplayGraphic.Enabled = True


            ' Each Columns("name") lookup returns Nothing if det_table lacks that column, and
            ' setting Visible then throws.
            DGVoccur.DataSource = det_table

            '  make sure the lat, lon,Confidence extra-1 etc are not shoown
            DGVoccur.Columns("id").Visible = True

            DGVoccur.Columns("Telemetry").Visible = False

            DGVoccur.Columns("Units").Visible = False
            DGVoccur.Columns("extra_1").Visible = False

            DGVoccur.Columns("extra_2").Visible = False
            DGVoccur.Columns("lat").Visible = False
            DGVoccur.Columns("lon").Visible = False

            '  Notice that Confidence & MENU file items are AFTER UNK code is
            '  run 2 months later.  This is where the main visual validation of UNKs
            '  plays out (LONG b4 any REAL TELEM separation and tag matching.

            DGVoccur.Columns("Confidence").Visible = True
            DGVoccur.Show()
            DGVoccur.Refresh()
            ' The "Detections" and "FullScale" columns must exist in tag_table for the lines
            ' below.
            DGVtags.DataSource = tag_table
            '  below is from tagdel -7 setting in teh main form for the ! small col
            DGVtags.Columns("Detections").Visible = True
            DGVtags.Columns("FullScale").Visible = False ' since this column from JUST IMPORT was already = false
            DGVtags.Show()
            DGVtags.Refresh()
        End If
        Cursor = Cursors.Default

        ' end of unknown scan - whether we find new detections (write to table)
        ' or not (keep in unk_table - only)

        LabelTags.Text = IdCount
        Refresh()

    End Sub

End Class
