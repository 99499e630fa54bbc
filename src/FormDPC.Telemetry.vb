' Matches detections flagged as possible telemetry to a nearby identified detection on the same
' receiver and frequency, then turns the pulse interval into a telemetry value. f_pi_match sorts a
' frequency and pulse interval into one of four results: a 1-based tag_table row number, SPECIAL,
' LOGERR, or maybeTELEM. ButtonScanTelemetry_Click then revisits det_table rows whose confidence
' equals maybeTELEM and either sets them to ACT_TELEM with a borrowed ID or rejects them with -1.
' Both methods add to TelemCount and to the tag rows' "Detections" counters. The scan resets
' TelemCount to 0 before it starts counting.
Partial Public Class FormDPC
    Inherits System.Windows.Forms.Form


    'some telemetry related variables


    Const SPECIAL As Integer = -20
    ''' <summary>
    ''' A candidate is accepted only when its chosen neighbour is strictly less than this many
    ''' minutes away, so 1440 (24 hours) itself is rejected.
    ''' </summary>
    Const MAX_MINUTES_TELM As Integer = 1440
    ''' <summary>
    ''' Together with MIN_PI this bounds the pulse intervals f_pi_match accepts; values outside
    ''' 275..9999 return LOGERR.
    ''' </summary>
    Const MAX_PI As Integer = 9999
    Const MIN_PI As Integer = 275
    ''' <summary>
    ''' An unmatched pulse interval strictly between TEL_PI_MIN and TEL_PI_MAX (549..851 for whole
    ''' numbers) can be reported as possible telemetry.
    ''' </summary>
    Const TEL_PI_MAX As Integer = 852
    Const TEL_PI_MIN As Integer = 548

    Private Sub ButtonScanTelemetry_Click(sender As Object, e As EventArgs) Handles ButtonScanTelemetry.Click


        Dim i As Integer
        Dim j As Integer
        Dim OK As Integer
        Dim linter As Decimal

        Dim INEXTmin As Integer
        Dim mmin As Long
        Dim xmins As Long
        Dim intervalID_pre As Integer
        Dim frequency_pre As String
        Dim frequency_det As String
        Dim receiv_pre As String
        Dim receiv_det As String
        Dim match_type_pre As String = ""
        Dim match_type As String = ""
        Dim intervalID_post As Integer
        Dim frequency_post As String
        Dim receiv_post As String
        Dim match_type_post As String = ""

        Dim trow As DataRow
        Dim fullScale As Integer
        Dim telemetryVal As Integer
        ' The sort groups rows by receiver and frequency in time order, so stepping i up or down
        ' reaches the detections nearest in time. A step may cross into another group, which is
        ' why receiver and frequency are compared again.
        Dim pi_row As DataView = New DataView(det_table)
        Dim last_i As Integer

        pi_row.Sort = "Receiver, Frequency, Date & Time"
        last_i = pi_row.Count - 1

        ToolStripStatusLabel1.Text = "Matching Telemetry"
        ToolStripProgressBar1.Value = 0

        Me.Refresh()
        TelemCount = 0

        Cursor = Cursors.WaitCursor
        For i = 0 To last_i
            j = j + 1
            ' j counts to 501 before resetting, so the bar advances one step per 501 rows and
            ' wraps back to 0 after 99.
            If j > 500 Then
                j = 0
                ToolStripProgressBar1.Value = ToolStripProgressBar1.Value + 1
                If ToolStripProgressBar1.Value > 99 Then ToolStripProgressBar1.Value = 0
                Me.Refresh()
            End If

            ' Messages are pumped only once past row 10000, keeping long scans responsive.
            If i > 10000 Then
                Application.DoEvents()
            End If

            ' Only rows still marked maybeTELEM are processed, so rows already resolved are left
            ' as they are.
            If pi_row(i)("confidence") <> maybeTELEM Then Continue For
            'loop through PIs looking for telemetry, but not using real telemetry
            d1 = pi_row(i)("date & time")
            frequency_det = pi_row(i)("frequency")
            receiv_det = pi_row(i)("receiver")

            intervalID_pre = -1
            intervalID_post = -1

            ' Offsets run from TELE_SEARCH down to 1, so the last match assigned is the closest
            ' one. intervalID_pre and intervalID_post therefore end up at the nearest qualifying
            ' neighbour on each side.
            For INEXTmin = TELE_SEARCH To 1 Step -1
                'loop here where inextmin goes up to TELE_SEARCH to pick up det close in time to unID det
                If i - INEXTmin >= 0 Then
                    'PRE detection
                    OK = pi_row(i - INEXTmin)("confidence")

                    ' A neighbour counts only if its confidence is positive and its tag type is
                    ' not "c". Rows.Find needs tag_table to have a primary key on the ID.
                    If OK > 0 Then
                        match_type_pre = tag_table.Rows.Find(pi_row(i - INEXTmin)("ID"))("Type")
                        If match_type_pre <> "c" Then
                            d0 = pi_row(i - INEXTmin)("date & time")
                            frequency_pre = pi_row(i - INEXTmin)("frequency")
                            receiv_pre = pi_row(i - INEXTmin)("receiver")
                            If frequency_pre = frequency_det And receiv_pre = receiv_det Then
                                intervalID_pre = i - INEXTmin
                            End If
                        End If
                    End If


                End If
                'POST detection

                If INEXTmin + i < pi_row.Count Then

                    OK = pi_row(i + INEXTmin)("confidence")

                    If OK > 0 Then
                        match_type_post = tag_table.Rows.Find(pi_row(i + INEXTmin)("ID"))("Type")
                        If match_type_post <> "c" Then
                            d2 = pi_row(i + INEXTmin)("date & time")
                            frequency_post = pi_row(i + INEXTmin)("frequency")
                            receiv_post = pi_row(i + INEXTmin)("receiver")
                            OK = pi_row(i + INEXTmin)("confidence")

                            If frequency_post = frequency_det And receiv_post = receiv_det Then
                                intervalID_post = i + INEXTmin
                            End If
                        End If
                    End If

                End If
            Next INEXTmin
            ' No usable neighbour on either side, so the candidate is rejected with confidence -1.
            If intervalID_pre < 0 And intervalID_post < 0 Then pi_row(i)("confidence") = -1 : Continue For


            ' Three cases follow: only a later neighbour, only an earlier one, or both.
            If intervalID_pre < 0 Then
                'PostDet
                mmin = Math.Abs(DateDiff(DateInterval.Minute, d2, d1))
                If mmin < MAX_MINUTES_TELM Then
                    pi_row(i)("confidence") = ACT_TELEM
                    pi_row(i)("ID") = pi_row(intervalID_post)("ID")
                    ' The interval is converted to a percentage and floored by Int. For example,
                    ' interval 849 gives (849-549)/3 = 100, interval 600 gives 51/3 = 17, and
                    ' interval 550 gives 0.
                    telemetryVal = Int((Val(pi_row(i)("interval")) - 549) / 3)
                    pi_row(i)("telemetry") = telemetryVal
                    pi_row(i)("units") = "percent"
                    trow = tag_table.Rows.Find(pi_row(i)("ID"))
                    match_type = trow("Type")
                    ' Type "p" scales the percentage by p_mult and FullScale/100; with value 50,
                    ' p_mult 1 and FullScale 200 the result is 100. Type "t" applies t_mult and
                    ' t_add. Type "c" is rejected. Any other type keeps the raw percentage.
                    If match_type = "p" Then
                        fullScale = Val(trow("FullScale"))
                        linter = telemetryVal * p_mult * fullScale / 100
                        pi_row(i)("telemetry") = linter
                        pi_row(i)("units") = p_units
                        TelemCount = TelemCount + 1
                        trow("Detections") += 1
                    ElseIf match_type = "t" Then
                        linter = telemetryVal * t_mult + t_add
                        pi_row(i)("telemetry") = linter
                        pi_row(i)("units") = t_units
                        TelemCount = TelemCount + 1
                        trow("Detections") += 1

                    ElseIf match_type = "c" Then
                        ' The borrowed ID's tag is type "c", so the candidate is rejected after
                        ' its ID and telemetry fields were already overwritten.
                        pi_row(i)("confidence") = -1

                    Else
                        TelemCount = TelemCount + 1
                        trow("Detections") += 1

                    End If

                Else
                    pi_row(i)("confidence") = -1
                End If

            ElseIf intervalID_post < 0 Then
                ' The same steps as the later-neighbour case, but using the earlier neighbour's
                ' ID.
                xmins = Math.Abs(DateDiff(DateInterval.Minute, d0, d1))
                'PreDet
                If xmins < MAX_MINUTES_TELM Then
                    pi_row(i)("confidence") = ACT_TELEM
                    pi_row(i)("ID") = pi_row(intervalID_pre)("ID")
                    telemetryVal = Int((Val(pi_row(i)("interval")) - 549) / 3)
                    pi_row(i)("telemetry") = telemetryVal
                    pi_row(i)("units") = "percent"

                    trow = tag_table.Rows.Find(pi_row(i)("ID"))
                    match_type = trow("Type")
                    If match_type = "p" Then
                        fullScale = Val(trow("FullScale"))
                        linter = telemetryVal * p_mult * fullScale / 100
                        pi_row(i)("telemetry") = linter
                        pi_row(i)("units") = p_units
                        TelemCount = TelemCount + 1
                        trow("Detections") += 1
                    ElseIf match_type = "t" Then
                        linter = telemetryVal * t_mult + t_add
                        pi_row(i)("telemetry") = linter
                        pi_row(i)("units") = t_units
                        TelemCount = TelemCount + 1
                        trow("Detections") += 1

                    ElseIf match_type = "c" Then
                        pi_row(i)("confidence") = -1

                    Else
                        TelemCount = TelemCount + 1
                        trow("Detections") += 1

                    End If

                Else
                    pi_row(i)("confidence") = -1
                End If
            Else

                xmins = Math.Abs(DateDiff(DateInterval.Minute, d0, d1)) 'pre minutes
                mmin = Math.Abs(DateDiff(DateInterval.Minute, d2, d1))  'post minutes
                ' With neighbours on both sides the closer one supplies the ID. On a tie (xmins =
                ' mmin) the earlier neighbour is used. For example, 30 minutes before and 10 after
                ' picks the later one.
                If xmins > mmin Then
                    ' PostDet
                    If mmin < MAX_MINUTES_TELM Then
                        pi_row(i)("confidence") = ACT_TELEM
                        pi_row(i)("ID") = pi_row(intervalID_post)("ID")
                        telemetryVal = Int((Val(pi_row(i)("interval")) - 549) / 3)
                        pi_row(i)("telemetry") = telemetryVal
                        pi_row(i)("units") = "percent"

                        trow = tag_table.Rows.Find(pi_row(i)("ID"))
                        match_type = trow("Type")
                        If match_type = "p" Then
                            fullScale = Val(trow("FullScale"))
                            linter = telemetryVal * p_mult * fullScale / 100
                            pi_row(i)("telemetry") = linter
                            pi_row(i)("units") = p_units
                            TelemCount = TelemCount + 1
                            trow("Detections") += 1
                        ElseIf match_type = "t" Then
                            linter = telemetryVal * t_mult + t_add
                            pi_row(i)("telemetry") = linter
                            pi_row(i)("units") = t_units
                            TelemCount = TelemCount + 1
                            trow("Detections") += 1

                        ElseIf match_type = "c" Then
                            pi_row(i)("confidence") = -1

                        Else
                            TelemCount = TelemCount + 1
                            trow("Detections") += 1

                        End If

                    Else
                        pi_row(i)("confidence") = -1
                    End If
                ElseIf xmins < MAX_MINUTES_TELM Then
                    'PreDet
                    pi_row(i)("confidence") = ACT_TELEM
                    pi_row(i)("ID") = pi_row(intervalID_pre)("ID")
                    telemetryVal = Int((Val(pi_row(i)("interval")) - 549) / 3)
                    pi_row(i)("telemetry") = telemetryVal
                    pi_row(i)("units") = "percent"

                    trow = tag_table.Rows.Find(pi_row(i)("ID"))
                    match_type = trow("Type")
                    If match_type = "p" Then
                        fullScale = Val(trow("FullScale"))
                        linter = telemetryVal * p_mult * fullScale / 100
                        pi_row(i)("telemetry") = linter
                        pi_row(i)("units") = p_units
                        TelemCount = TelemCount + 1
                        trow("Detections") += 1
                    ElseIf match_type = "t" Then
                        linter = telemetryVal * t_mult + t_add
                        pi_row(i)("telemetry") = linter
                        TelemCount = TelemCount + 1
                        trow("Detections") += 1

                        pi_row(i)("units") = t_units

                    ElseIf match_type = "c" Then
                        pi_row(i)("confidence") = -1

                    Else
                        TelemCount = TelemCount + 1
                        trow("Detections") += 1

                    End If

                Else
                    pi_row(i)("confidence") = -1
                End If
            End If

        Next


        ' The grid is bound to the sorted view, so it shows the rows in receiver, frequency and
        ' time order with the updated confidence, ID and telemetry values.
        DGVoccur.DataSource = pi_row

        DGVoccur.Columns("id").Visible = True

        DGVoccur.Columns("Telemetry").DefaultCellStyle.Format = "n1"


        DGVoccur.Columns("Telemetry").Visible = True
        DGVoccur.Columns("Units").Visible = True


        DGVoccur.Columns("extra_1").Visible = False
        DGVoccur.Columns("extra_2").Visible = False

        DGVoccur.Columns("lat").Visible = False
        DGVoccur.Columns("lon").Visible = False
        DGVoccur.Columns("Confidence").Visible = True

        DGVoccur.Show()
        DGVoccur.Refresh()


        Cursor = Cursors.Default
        ' The scan button is disabled after one run and the confidence step is enabled, which
        ' fixes the order of these two actions.
        ButtonScanTelemetry.Enabled = False
        ButtonConfidence.Enabled = True
        ToolStripStatusLabel1.Text = ""
        ToolStripProgressBar1.Value = 0
        LabelTelem.Text = CStr(TelemCount)
        Me.Refresh()

    End Sub


    ''' <summary>
    ''' Classifies one detection. It returns the 1-based row number of the first tag_table row whose
    ''' frequency matches and whose interval is within tolerance. It increments that row's
    ''' "Detections" when it does.
    ''' </summary>
    Private Function f_pi_match(freq, pi)

        Dim match_type As String = ""
        Dim i As Integer
        Dim tolerance As Integer

        ' Frequency is checked first, so an out-of-range frequency yields SPECIAL even when pi is
        ' also out of range.
        Select Case freq
            Case Is < 30
                Return (SPECIAL)
            Case Is > 180
                Return (SPECIAL)
        End Select


        If pi < MIN_PI Or pi > MAX_PI Then
            Return LOGERR
        End If

        ' Adding 1 and using strict comparisons accepts a whole-number pi within plus or minus
        ' interval_tolerance. For example, interval 1000 with tolerance 2 accepts 998 through
        ' 1002.
        tolerance = interval_tolerance + 1
        ' USE PI TO DETERMINE ID NUMBER
        For i = 0 To tag_table.Rows.Count - 1
            If freq = tag_table.Rows(i)("Freq") Then
                If pi < tag_table.Rows(i)("Interval") + tolerance _
                        And pi > tag_table.Rows(i)("Interval") - tolerance Then
                    tag_table.Rows(i)("Detections") += 1
                    ' Rows are searched in table order, so the first matching row wins, and the +1
                    ' keeps row 0 distinct from a zero return.
                    Return (i + 1)
                ElseIf pi < TEL_PI_MAX And pi > TEL_PI_MIN And hasTelemetry Then


                    match_type = tag_table.Rows(i)("Type")
                    If (match_type = "t") Or (match_type = "p") Or (match_type = "a") Or (match_type = "m") Then
                        TelemCount = TelemCount + 1
                        Return maybeTELEM
                    End If
                End If
            End If
        Next
        ' No row matched by frequency and interval, and no telemetry candidate was found.
        Return LOGERR
    End Function
End Class
