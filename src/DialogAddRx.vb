''' <summary>
''' Checks that a receiver ID was entered, then appends the ID, latitude, longitude, extra text and
''' a zero to FormDPC.RXloc_table and closes with OK; Cancel closes without adding a row.
''' </summary>
Public Class DialogAddRx
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Dim lat As String = ""
        Dim lon As String = ""
        ' An empty ID shows a message and leaves the dialog open with no row added.
        If TB_rxname.Text = "" Then
            MsgBox("No ID provided")
            Exit Sub
        End If
        lat = NUD_lat.Value
        lon = NUD_lon.Value
        FormDPC.RXloc_table.Rows.Add(TB_rxname.Text, lat, lon, TB_extra.Text, 0)
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
