Imports System.IO

Public Class RawDataTests
    Implements IDisposable

    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub New()
        Directory.CreateDirectory(folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseMainForm()
        Directory.Delete(folder, True)
    End Sub

    Private Function RawFile(name As String, ParamArray lines() As String) As String
        Dim file As String = Path.Combine(folder, name)
        IO.File.WriteAllLines(file, lines)
        Return file
    End Function

    <Fact>
    Public Sub RawDataFileFillsTheOccurrencesThatScanIdentifies()
        Dim main As FormDPC = WithTags({"T1", "75", "700", "c", ""})
        Dim file As String = RawFile("RX1.txt", "12/01/2026 10:00:00,75.0,700", "", "12/01/2026 10:01:00,75.0,701,a,b")

        Run(main, "Load_RX_File", file)

        Assert.Equal("2", Member(main, "LabelDetections").Text)
        Assert.Equal("RX1", Member(main, "currentRX"))
        Assert.True(Member(main, "ButtonScan").Enabled)
        Dim last As DataRow = main.occur_table.Rows(1)
        Assert.Equal({" ", "RX1", "75.0", "a", "b", ""}, {last("id"), last("Receiver"), last("Frequency"), last("extra_1"), last("extra_2"), last("lat")})
        Assert.Equal(#12/1/2026 10:01:00 AM#, last("Date & Time"))

        Click(main, "ButtonScan_Click")

        Assert.Equal({"T1", "T1"}, main.det_table.Rows.Cast(Of DataRow).Select(Function(r) r("id")))
    End Sub

    <Fact>
    Public Sub RawDataLineThatCannotBeReadEndsItsFileAndKeepsTheRowsBefore()
        Dim main As FormDPC = NewMainForm()
        Dim file As String = RawFile("RX2.hst", "12/01/2026 10:00:00,75.0,700", "12/41/2026 10:01:00,75.0,700", "12/01/2026 10:02:00,75.0,700")

        Dim shown = CloseModals(Sub() Run(main, "Load_RX_File", file))

        Assert.Equal(1, shown.Count)
        Assert.Equal(1, main.occur_table.Rows.Count)
        Assert.Equal("1", Member(main, "LabelDetections").Text)
    End Sub
End Class
