''' <summary>
''' Advanced-options window whose Done button closes it. Changing any of the numeric up-down
''' controls runs no code in this class.
''' </summary>
Public Class FormAdvOptions



    Private Sub DoneButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DoneButton.Click


        ' Closes without setting DialogResult, and nothing here validates or copies the up-down
        ' values before the window goes away.
        Me.Close()

    End Sub

    Private Sub MinTelemPIUpDown_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinTelemPIUpDown.ValueChanged

    End Sub

    Private Sub MaxTelemPIUpDown_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaxTelemPIUpDown.ValueChanged

    End Sub

    Private Sub MinutesSinceIDUpDown_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinutesSinceIDUpDown.ValueChanged

    End Sub

    Private Sub PI_div_2UpDown_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PI_div_2UpDown.ValueChanged

    End Sub
End Class
