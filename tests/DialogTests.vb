''' <summary>
''' Tests drive FormDPC's menus and dialogs through the Harness reflection helpers, as a user would,
''' and check the tables the form fills. Each test builds a fresh default main form with NewMainForm
''' or WithTags, and Dispose tears it down again after every test. The private helpers AddActive,
''' FilterString and Restart each call one private handler inside CloseModals. CloseModals fills in
''' and closes every modal window the handler opens, so a test never blocks on a dialog. AddActive
''' returns the list of those windows so that a test can count them.
''' </summary>
Public Class DialogTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Setting the default forms to Nothing and running finalizers means the next test's
        ' NewMainForm gets a new FormDPC with empty tables.
        CloseMainForm()
    End Sub

    ' More -> Add Active Det, with the dialog filled in by answer.
    Private Shared Function AddActive(main As FormDPC, tagid As String) As List(Of String)
        Return CloseModals(Sub() Click(main, "MenuItem2_Click_1"),
            Sub(dialog)
                ' Any other modal window passes through unanswered and is simply closed by
                ' CloseModals.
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
        ' WithTags adds each tag with a Detections count of 0, so one added detection must leave
        ' it at exactly 1.
        Assert.Equal(1, main.tag_table.Rows(0)("Detections"))
    End Sub

    <Fact>
    Public Sub AddActiveDetRefusesAnEmptyTagID()
        Dim main As FormDPC = NewMainForm()

        Dim shown = AddActive(main, "")

        ' The dialog itself plus one more modal window are seen when the empty ID is refused.
        Assert.Equal(2, shown.Count)
        Assert.Equal(0, main.det_table.Rows.Count)
    End Sub

    ' Options -> Filter String, its box filled with text and closed with the button named answer.
    Private Shared Sub FilterString(graphic As FormGraphic, text As String, answer As String)
        CloseModals(Sub() Click(graphic, "FilterStringToolStripMenuItem_Click"),
            Sub(box)
                box.Controls.OfType(Of TextBox).First().Text = text
                box.Controls.OfType(Of Button).First(Function(b) b.Text = answer).PerformClick()
            End Sub)
    End Sub

    <Fact>
    Public Sub GraphicDrawsTheDetectionsAndACancelledFilterKeepsTheOneInUse()
        Dim main As FormDPC = WithTags({"T1", "75", "700", "c", ""})
        main.occur_table.Rows.Add(Occurrence("RX1", "12/01/2026 10:00:00", "75.0", 700))
        main.occur_table.Rows.Add(Occurrence("RX1", "12/02/2026 10:00:00", "75.0", 700))
        Click(main, "ButtonScan_Click")

        Using graphic As New FormGraphic
            graphic.Show()
            Assert.NotNull(Member(graphic, "PictureBox1").Image)

            FilterString(graphic, "Confidence > '4'", "OK")
            ' A Cancel is pressed with an empty box, so a Cancel that still applied its text would
            ' clear the filter.
            FilterString(graphic, "", "Cancel")
            Assert.Equal("Confidence > '4'", Member(graphic, "cvFilter"))
        End Using
    End Sub

    ' The context menu's Restart (Erases all tables), its confirmation answered with the button
    ' named answer.
    Private Shared Sub Restart(main As FormDPC, answer As String)
        CloseModals(Sub() Click(main, "Menu_RedoItem_Click"),
            Sub(box) box.Controls.OfType(Of Button).First(Function(b) b.Text = answer).PerformClick())
    End Sub

    <Fact>
    Public Sub RestartClearsEveryTableUnknownsIncludedOnlyAfterOK()
        Dim main As FormDPC = WithTags({"T1", "75", "700", "c", ""})
        main.occur_table.Rows.Add(Occurrence("RX1", "12/01/2026 10:00:00", "75.0", 700))
        main.occur_table.Rows.Add(Occurrence("RX1", "12/01/2026 10:10:00", "90.0", 700))
        Click(main, "ButtonScan_Click")

        Restart(main, "Cancel")
        ' Scanning the two occurrences gave one detection of T1 at 75.0 and one unknown at 90.0, a
        ' frequency with no tag.
        Assert.Equal({1, 2, 1, 1}, {main.tag_table.Rows.Count, main.occur_table.Rows.Count, main.det_table.Rows.Count, main.unk_table.Rows.Count})

        Restart(main, "OK")
        Assert.Equal({0, 0, 0, 0}, {main.tag_table.Rows.Count, main.occur_table.Rows.Count, main.det_table.Rows.Count, main.unk_table.Rows.Count})
        ' After a confirmed restart the three load menu items must be usable again to reload data.
        Assert.All({Member(main, "Load_Raw_Files"), Member(main, "Load_Tag_List"), Member(main, "MI_LoadOccur")}, Sub(item) Assert.True(item.Enabled))
    End Sub
End Class
