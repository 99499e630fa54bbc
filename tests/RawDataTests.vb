Imports System.IO

Public Class RawDataTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh random folder under the temp path: the constructor creates it, and Dispose removes
    ''' it along with every file the tests wrote into it.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub New()
        Directory.CreateDirectory(folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The main form is closed before the folder is deleted.
        CloseMainForm()
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>
    ''' Each argument after the name becomes one text line in the file, and an empty string becomes
    ''' a blank line; the returned full path is what the loaders are given.
    ''' </summary>
    Private Function RawFile(name As String, ParamArray lines() As String) As String
        Dim file As String = Path.Combine(folder, name)
        IO.File.WriteAllLines(file, lines)
        Return file
    End Function

    <Fact>
    Public Sub RawDataFileFillsTheOccurrencesThatScanIdentifies()
        Dim main As FormDPC = WithTags({"T1", "75", "700", "c", ""})
        ' The receiver name RX1 comes from the file name without its extension, as currentRX
        ' shows; the blank middle line adds no occurrence, so the count is two, and the last
        ' line's fields after the interval become extra_1 and extra_2.
        Dim file As String = RawFile("RX1.txt", "12/01/2026 10:00:00,75.0,700", "", "12/01/2026 10:01:00,75.0,701,a,b")

        Run(main, "Load_RX_File", file)

        Assert.Equal("2", Member(main, "LabelDetections").Text)
        Assert.Equal("RX1", Member(main, "currentRX"))
        Assert.True(Member(main, "ButtonScan").Enabled)
        Dim last As DataRow = main.occur_table.Rows(1)
        ' Before a scan the id is a single space, and lat stays empty because no receiver places
        ' were loaded.
        Assert.Equal({" ", "RX1", "75.0", "a", "b", ""}, {last("id"), last("Receiver"), last("Frequency"), last("extra_1"), last("extra_2"), last("lat")})
        Assert.Equal(#12/1/2026 10:01:00 AM#, last("Date & Time"))

        Click(main, "ButtonScan_Click")

        ' Interval 701 still identifies as T1 at 700, so both occurrences become detections.
        Assert.Equal({"T1", "T1"}, main.det_table.Rows.Cast(Of DataRow).Select(Function(r) r("id")))
    End Sub

    <Fact>
    Public Sub RawDataLineThatCannotBeReadEndsItsFileAndKeepsTheRowsBefore()
        Dim main As FormDPC = NewMainForm()
        ' Month 41 cannot be read, so loading stops at the second line: the third, valid line is
        ' never added.
        Dim file As String = RawFile("RX2.hst", "12/01/2026 10:00:00,75.0,700", "12/41/2026 10:01:00,75.0,700", "12/01/2026 10:02:00,75.0,700")

        Dim shown = CloseModals(Sub() Run(main, "Load_RX_File", file))

        Assert.Equal(1, shown.Count)
        Assert.Equal(1, main.occur_table.Rows.Count)
        Assert.Equal("1", Member(main, "LabelDetections").Text)
    End Sub

    <Fact>
    Public Sub TagListLoadsThroughItsDialogAndAFileThatCannotBeReadIsReported()
        Dim main As FormDPC = NewMainForm()
        ' The first field picks the record kind: a c line is a tag laid out as Type, Freq,
        ' Interval, Name; the x line goes to LMCfreqs_table and the z line to RXloc_table, one row
        ' each.
        Dim list As String = RawFile("tags.lst", "c,75,700,T1", "x,1,75,150.0", "z,RX1,45.1,-122.5")

        CloseModals(Sub() Click(main, "LoadTagList_Click"), Sub(dialog) Choose(dialog, list))

        Dim tag As DataRow = main.tag_table.Rows(0)
        Assert.Equal({"T1", "75", "700", "c"}, {tag("Name"), tag("Freq"), tag("Interval"), tag("Type")})
        Assert.Equal({1, 1}, {Member(main, "LMCfreqs_table").Rows.Count, main.RXloc_table.Rows.Count})

        ' A file that is gone once chosen can't be read, as a locked one, by either loader.
        For Each loader In {"LoadTagList_Click", "MI_LoadOccur_Click"}
            Dim gone As String = RawFile("gone.txt", "c,76,700,T2")
            Dim shown = CloseModals(Sub() Click(main, loader),
                Sub(dialog)
                    ' Only the file dialog has a ComboBox, so the error report that follows is
                    ' left to CloseModals unanswered.
                    If Not dialog.Controls.OfType(Of ComboBox).Any() Then Return
                    Choose(dialog, gone)
                    File.Delete(gone)
                End Sub)

            ' Two windows appear: the file dialog and the report that the chosen file could not be
            ' read.
            Assert.Equal(2, shown.Count)
        Next
        ' Neither failed load changed the tables: the one tag from the first load remains, and
        ' there are still no occurrences.
        Assert.Equal({1, 0}, {main.tag_table.Rows.Count, main.occur_table.Rows.Count})
    End Sub

    <Fact>
    Public Sub TranslationRenamesTheMatchingRecordsAndKeepsEachRecordsOwnFields()
        NewMainForm()
        Dim processed As String = RawFile("proc.txt", "a,RX1,2026,C1,R,7,extra", "a,RX1,2026,C1,R,5", "b,RX1,2026,C1,Q,5")
        ' The first line selects records whose fifth field is R and whose second is RX1; each
        ' following line maps a sixth-field value to the new name for the second field.
        Dim translation As String = RawFile("names.xt", "R,RX1", "5,NewA", "7,NewB")
        Dim output As String = Path.Combine(folder, "out.txt")

        Using xlate As New FormXlate
            xlate.Show()
            CloseModals(Sub() Click(xlate, "ProcFileBtn_Click"), Sub(dialog) Choose(dialog, processed))
            CloseModals(Sub() Click(xlate, "XlateFileBtn_Click"), Sub(dialog) Choose(dialog, translation))
            CloseModals(Sub() Click(xlate, "SaveBtn_Click"),
                Sub(dialog)
                    If dialog.Controls.OfType(Of ComboBox).Any() Then Choose(dialog, output)
                End Sub)
            Assert.Equal("2", Member(xlate, "NumXlateslbl").Text)
        End Using

        ' Record b has Q in its fifth field, so it keeps RX1; the extra trailing field survives
        ' the rename.
        Assert.Equal({"a,NewB,2026,C1,R,7,extra", "a,NewA,2026,C1,R,5", "b,RX1,2026,C1,Q,5"}, File.ReadAllLines(output))
    End Sub
End Class
