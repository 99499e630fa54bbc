Public Class DialogTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseMainForm()
    End Sub

    ' More -> Add Active Det, with the dialog filled in by answer.
    Private Shared Function AddActive(main As FormDPC, tagid As String) As List(Of String)
        Return CloseModals(Sub() Click(main, "MenuItem2_Click_1"),
            Sub(dialog)
                If TypeOf dialog IsNot DialogAddActive Then Return
                Member(dialog, "TB_tagid").Text = tagid
                Member(dialog, "TB_rxname").Text = "RX9"
                Member(dialog, "DTP_datetime").Value = #12/2/2026 8:15:00 AM#
                Member(dialog, "TB_extra").Text = "boat"
                Click(dialog, "OK_Button_Click")
            End Sub)
    End Function

    <Fact>
    Public Sub AddActiveDetAddsAnIdentifiedDetectionOfTheListedTag()
        Dim main As FormDPC = WithTags({"T1", "75", "700", "c", ""})

        AddActive(main, "T1")

        Dim row As DataRow = main.det_table.Rows(0)
        Assert.Equal({"T1", "RX9", #12/2/2026 8:15:00 AM#, "75", 700UI, 0D, "", "boat", "", 2, ""},
                     {row("id"), row("Receiver"), row("Date & Time"), row("Frequency"), row("Interval"), row("Telemetry"),
                      row("Units"), row("extra_1"), row("extra_2"), row("Confidence"), row("RawCode")})
        Assert.Equal(1, main.tag_table.Rows(0)("Detections"))
    End Sub

    <Fact>
    Public Sub AddActiveDetRefusesAnEmptyTagID()
        Dim main As FormDPC = NewMainForm()

        Dim shown = AddActive(main, "")

        Assert.Equal(2, shown.Count)
        Assert.Equal(0, main.det_table.Rows.Count)
    End Sub
End Class
