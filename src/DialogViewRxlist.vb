''' <summary>
''' Binds a grid to FormDPC.RXloc_table on load, so it lists the same rows DialogAddRx appends; OK
''' only closes the dialog.
''' </summary>
Public Class DialogViewRxlist
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub DialogViewRxlist_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DGV_rxlist.DataSource = FormDPC.RXloc_table
        DGV_rxlist.Show()
        DGV_rxlist.Refresh()
    End Sub
End Class
