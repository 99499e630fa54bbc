<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Parallel runs are turned off for the whole assembly, so these form-driven tests run one at a
''' time.
''' </summary>
Public Class ScanTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseMainForm()
    End Sub

    <Fact>
    Public Sub ScanIdentifiesWithinTheIntervalToleranceAndSendsTheRestToUnknown()
        Dim main As FormDPC = WithTags({"T1", "75", "700", "c", ""})
        ' At 702 the interval is within T1's tolerance of 700 and is identified; at 703 it is
        ' outside, so it goes to the unknown table.
        main.occur_table.Rows.Add(Occurrence("RX1", "12/01/2026 10:00:00", "75.0", 702))
        main.occur_table.Rows.Add(Occurrence("RX1", "12/01/2026 10:01:00", "75.0", 703))

        Click(main, "ButtonScan_Click")

        Assert.Equal(1, main.det_table.Rows.Count)
        Assert.Equal("T1", main.det_table.Rows(0)("id"))
        ' A single identified occurrence gets confidence 2.
        Assert.Equal(2, main.det_table.Rows(0)("Confidence"))
        Assert.Equal(1, main.unk_table.Rows.Count)
        Assert.Equal(703UI, main.unk_table.Rows(0)("Interval"))
        Assert.Equal("1", Member(main, "LabelTags").Text)
        Assert.Equal(1, main.tag_table.Rows(0)("Detections"))
    End Sub

    <Fact>
    Public Sub ScanTurnsScanningAndLoadingOffBeforeItsLoopWhateverItFinds()
        Dim main As FormDPC = WithTags({"T1", "75", "700", "c", ""})
        ' Nothing is tagged at 90.0, so all 10002 rows, from 0 through 10001, end up unknown.
        For interval As Integer = 0 To 10001
            main.occur_table.Rows.Add(Occurrence("RX1", "12/01/2026 10:00:00", "90.0", interval))
        Next
        Dim scan As Button = Member(main, "ButtonScan")
        scan.Enabled = True
        ' A second click, waiting until the loop lets messages in past row 10000.
        main.BeginInvoke(Sub() scan.PerformClick())

        Click(main, "ButtonScan_Click")

        ' Exactly 10002 unknown rows means the queued click added no second pass; all four
        ' controls stay disabled after the scan.
        Assert.Equal(10002, main.unk_table.Rows.Count)
        Assert.All({scan, Member(main, "Load_Raw_Files"), Member(main, "Load_Tag_List"), Member(main, "MI_LoadOccur")}, Sub(item) Assert.False(item.Enabled))
    End Sub

    <Theory>
    <InlineData("Menu_psi_Click", "Menu_degC_Click", 200.0, "PSI", 30.0, "degC")>
    <InlineData("Menu_feet_Click", "Menu_degF_Click", 461.4, "feet", 86.0, "degF")>
    Public Sub ScanForTelemetryConvertsByTheTelemetryOptions(pressure As String, temperature As String,
            pValue As Double, pUnits As String, tValue As Double, tUnits As String)
        ' The two theory cases give the same readings in different units: 30 degC is 86 degF, and
        ' 200 psi times about 2.307 is 461.4 feet.
        Dim main As FormDPC = WithTags({"P1", "75", "700", "p", "200"}, {"H1", "80", "700", "t", ""})
        Click(main, pressure)
        Click(main, temperature)
        main.occur_table.Rows.Add(Occurrence("RX1", "12/01/2026 10:00:00", "75.0", 700))
        ' Interval 850 does not match P1 at 700, so the first scan leaves it unknown; the
        ' telemetry scan then assigns it to P1 with confidence 1, and likewise 640 to H1.
        main.occur_table.Rows.Add(Occurrence("RX1", "12/01/2026 10:01:00", "75.0", 850))
        main.occur_table.Rows.Add(Occurrence("RX1", "12/01/2026 10:00:00", "80.0", 700))
        main.occur_table.Rows.Add(Occurrence("RX1", "12/01/2026 10:02:00", "80.0", 640))

        Click(main, "ButtonScan_Click")
        Click(main, "ButtonScanTelemetry_Click")

        Dim p As DataRow = main.det_table.Select("Interval = 850")(0)
        Dim t As DataRow = main.det_table.Select("Interval = 640")(0)
        Assert.Equal({"P1", pValue, pUnits, 1}, {p("id"), CDbl(p("Telemetry")), p("Units"), p("Confidence")})
        Assert.Equal({"H1", tValue, tUnits, 1}, {t("id"), CDbl(t("Telemetry")), t("Units"), t("Confidence")})
        ' The label counts the two telemetry detections.
        Assert.Equal("2", Member(main, "LabelTelem").Text)
    End Sub

    <Fact>
    Public Sub ConfidenceScanRaisesRepeatsWithinTheConfidentMinutesAndAddsReceiverPlaces()
        Dim main As FormDPC = WithTags({"T1", "75", "700", "c", ""}, {"T2", "76", "700", "c", ""})
        ' Columns are receiver, lat, lon, an empty field and r_det, which starts at 0.
        main.RXloc_table.Rows.Add("RX1", "45.1", "-122.5", "", 0)
        main.occur_table.Rows.Add(Occurrence("RX1", "12/01/2026 10:00:00", "75.0", 700))
        ' T1 at 10:00 and 10:30 are 30 minutes apart and both rise to 5; T1 at 13:00 is 150
        ' minutes after the nearest one and stays at 2, as does T2's single detection.
        main.occur_table.Rows.Add(Occurrence("RX1", "12/01/2026 10:30:00", "75.0", 700))
        main.occur_table.Rows.Add(Occurrence("RX1", "12/01/2026 13:00:00", "75.0", 700))
        main.occur_table.Rows.Add(Occurrence("RX1", "12/01/2026 10:10:00", "76.0", 700))

        Click(main, "ButtonScan_Click")
        Click(main, "ButtonConfidence_Click")

        Dim confidence = main.det_table.Rows.Cast(Of DataRow).Select(Function(r) r("id") & "@" & Format(r("Date & Time"), "HH:mm") & "=" & r("Confidence"))
        Assert.Equal({"T1@10:00=5", "T1@10:30=5", "T1@13:00=2", "T2@10:10=2"}, confidence)
        Assert.All(main.det_table.Rows.Cast(Of DataRow), Sub(r) Assert.Equal({"45.1", "-122.5"}, {r("lat"), r("lon")}))
        ' All four detections were made at RX1, so r_det becomes 4.
        Assert.Equal(4, main.RXloc_table.Rows(0)("r_det"))
        Assert.True(Member(main, "MenuItem2").Enabled)
    End Sub

    <Fact>
    Public Sub DoubleClickOnATagShowsItsDetectionsAndOnTheHeaderAll()
        Dim main As FormDPC = WithTags({"T1", "75", "700", "c", ""}, {"T2", "76", "700", "c", ""})
        main.occur_table.Rows.Add(Occurrence("RX1", "12/01/2026 10:00:00", "75.0", 700))
        main.occur_table.Rows.Add(Occurrence("RX1", "12/01/2026 10:10:00", "76.0", 700))
        Click(main, "ButtonScan_Click")
        Dim tags As DataGridView = Member(main, "DGVtags")
        Dim shown As DataGridView = Member(main, "DGVoccur")

        ' Column 0 of row 1 is the second tag, T2, so the grid is filtered to T2's detection only.
        Run(main, "DGVtags_CellDoubleClick", tags, New DataGridViewCellEventArgs(0, 1))
        Assert.Equal({"T2"}, CType(shown.DataSource, DataView).Cast(Of DataRowView).Select(Function(r) r("id")))

        Dim header As Rectangle = tags.GetCellDisplayRectangle(0, -1, True)
        ' A point 5 pixels inside the header cell of column 0 counts as a header double click,
        ' which clears the filter and shows both detections.
        Run(main, "DGVtags_MouseDoubleClick", tags, New MouseEventArgs(MouseButtons.Left, 2, header.X + 5, header.Y + 5, 0))
        Assert.Equal(2, CType(shown.DataSource, DataView).Count)
    End Sub

    <Fact>
    Public Sub ConfidenceScanDropsTelemetryOutsideTheAdvancedOptionsWindow()
        Dim main As FormDPC = WithTags({"T1", "75", "700", "p", "200"})
        Dim opened = CloseModals(Sub() Click(main, "Menu_AdvOptions_Click"),
                                 Sub(f) Member(f, "MinTelemPIUpDown").Value = 600)
        Assert.Equal({"FormAdvOptions: Advanced Options"}, opened)
        Dim minute As Integer = 0
        ' Each interval is one minute after the previous one: the two 700s are T1 detections that
        ' raise each other to 5, while the 560 to 590 intervals fall below the 600 minimum and end
        ' with confidence 0.
        For Each interval In {700, 560, 570, 580, 590, 700}
            main.occur_table.Rows.Add(Occurrence("RX1", "12/01/2026 10:0" & minute & ":00", "75.0", interval))
            minute += 1
        Next

        Click(main, "ButtonScan_Click")
        Click(main, "ButtonScanTelemetry_Click")
        Click(main, "ButtonConfidence_Click")

        Dim confidence = main.det_table.Rows.Cast(Of DataRow).Select(Function(r) r("Interval") & "=" & r("Confidence"))
        Assert.Equal({"700=5", "560=0", "570=0", "580=0", "590=0", "700=5"}, confidence)
    End Sub
End Class
