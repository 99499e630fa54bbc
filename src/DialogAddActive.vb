Public Class DialogAddActive
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Dim lat As String = ""
        Dim lon As String = ""
        Dim freq As String = ""
        Dim interval As UInteger = 0
        Dim tagrow As DataRow
        ' Only an exactly empty ID is refused; whitespace-only IDs pass.
        If TB_tagid.Text = "" Then
            MsgBox("No ID provided")
            Exit Sub
        End If
        lat = NUD_lat.Value
        lon = NUD_lon.Value
        ' A listed tag lends its frequency and interval and counts the detection.
        tagrow = FormDPC.tag_table.Rows.Find(TB_tagid.Text)
        If tagrow IsNot Nothing Then
            freq = tagrow("Freq")
            interval = tagrow("Interval")
            tagrow("Detections") += 1
        End If
        ' Values fill columns by position, matching det_table's order; Confidence 2 marks one
        ' identified detection, as Scan gives it.
        FormDPC.det_table.Rows.Add(TB_tagid.Text, TB_rxname.Text, DTP_datetime.Value, freq, interval, 0, "", TB_extra.Text, "", lat, lon, 2, "")
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
