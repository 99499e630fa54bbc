''' <summary>
''' Dialog that lists FormDPC.unk_table in a grid sorted by its "Date &amp; Time" column; OK closes
''' it with an OK result.
''' </summary>
Public Class DialogViewUnk


    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


    Private Sub DialogViewUnk_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load


        ' Sorting through a DataView orders the grid's rows without reordering the table itself.
        Dim unk_view As New DataView(FormDPC.unk_table)

        unk_view.Sort = "Date & Time"

        DGV_unk.DataSource = unk_view
        ' The quoted slashes stay literal whatever the culture, giving for example 03/07/2024
        ' 14:05:09 with a 24-hour clock.
        DGV_unk.Columns("Date & Time").DefaultCellStyle.Format = "MM'/'dd'/'yyyy HH:mm:ss"

        DGV_unk.Show()
        DGV_unk.Refresh()

    End Sub
End Class
