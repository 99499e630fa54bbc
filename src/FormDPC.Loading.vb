' Loads a tag list and one or more raw receiver data files into the form's data tables. The scan
' button is enabled only once both kinds of file have loaded. The tag list handler reads every
' line first, then routes each comma-split line by its first field into tag_table, LMCfreqs_table
' or RXloc_table, and binds tag_table to the grid. The raw-file handler stores the chosen names in
' fn and passes each one to Load_RX_File, which appends one occur_table row per line. Each path
' checks the other path's flag (taglistfileloaded or surfileloaded), so the two loads can happen
' in either order.
Imports System.IO

Partial Public Class FormDPC
    Inherits System.Windows.Forms.Form

    Private Sub LoadTagList_Click(sender As Object, e As EventArgs) Handles Load_Tag_List.Click
        Dim data As String = ""
        Dim OFD As OpenFileDialog
        Dim tagline() As String
        Dim DialogResult As DialogResult
        Dim tmpTagID, tmpPrefix, tmpTagFreq, firstChar As String
        Dim tmpLoc As String
        Dim tagNum As Integer
        Dim codeList As New List(Of String)

        OFD = New OpenFileDialog
        OFD.Filter = "Taglist files (*.LST)|*.LST|Taglist files (*.lst)|*.lst |All files (*.*)|*.*"
        OFD.DefaultExt = ".lst"
        OFD.InitialDirectory = StudyPath
        OFD.Title = "TagList File"
        DialogResult = OFD.ShowDialog()

        'take no action if user clicks Cancel
        If DialogResult <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        OpenFileName2 = OFD.FileName

        If OpenFileName2 = "" Then
            Return
        End If

        firstChar = ""
        tmpTagID = ""
        tmpPrefix = ""
        tmpTagFreq = ""
        tmpLoc = ""
        tagNum = 0
        file_error = False

        Try
            ' All lines are read before any parsing, so a read failure closes the file and returns
            ' before any table has changed.
            sr = My.Computer.FileSystem.OpenTextFileReader(OpenFileName2)

            While Not sr.EndOfStream
                data = sr.ReadLine()
                codeList.Add(data)
            End While

            sr.Close()

        Catch
            ' sr is Nothing here when no file was opened before.
            If sr IsNot Nothing Then sr.Close()
            MsgBox(("error reading file"))
            Exit Sub
        End Try

        Try
            ' One Try wraps the whole loop, so the first bad line stops parsing, but rows added
            ' before it remain. For example, "z,R1" splits into two fields, so reading tagline(2)
            ' throws.
            For Each data In codeList
                tagline = Split(data, ",")
                firstChar = tagline(0)

                Select Case firstChar

                    ' The tmp values are not reset between lines, so a short line reuses fields
                    ' from an earlier one. After "p,B,34,150.1,L1", the line "p,A,12" adds a row
                    ' with frequency 150.1 and location L1. A one-field line such as "p" still
                    ' sets hasTelemetry, but it adds no row.
                    Case "p", "t", "m", "a", "s"
                        hasTelemetry = True

                        If tagline.Length > 1 Then
                            tmpPrefix = tagline(1)
                        End If

                        If tagline.Length > 2 Then
                            tmpTagID = tagline(2)
                        End If

                        If tagline.Length > 3 Then
                            tmpTagFreq = tagline(3)
                        End If

                        If tagline.Length > 4 Then
                            tmpLoc = tagline(4)
                        End If

                        If tagline.Length = 1 Then
                            Continue For
                        End If

                        ' Columns are filled in this order: frequency, prefix, tag ID, the type
                        ' letter from the first field, location, then a zero count.
                        tag_table.Rows.Add(tmpTagFreq, tmpPrefix, tmpTagID, firstChar, tmpLoc, 0)
                        tagNum += 1

                    Case "x"
                        tagNum = tagNum

                        ' Val returns 0 for text that is not numeric, so such a value still passes
                        ' the check. "x,20,…" is skipped, while "x,3,a,b" adds the row (a, b).
                        If Val(tagline(1)) < 16 Then
                            LMCfreqs_table.Rows.Add(tagline(2), tagline(3))
                        End If

                    Case "z"

                        If tagline.Length > 4 Then
                            RXloc_table.Rows.Add(tagline(1), tagline(2), tagline(3), tagline(4), 0)
                        Else
                            RXloc_table.Rows.Add(tagline(1), tagline(2), tagline(3), "", 0)
                        End If

                    ' A blank line splits into a single empty field and ends up here, where the
                    ' one-field check skips it. Other letters are stored as the tag type, but they
                    ' do not set hasTelemetry.
                    Case Else
                        If tagline.Length > 1 Then
                            tmpPrefix = tagline(1)
                        End If

                        If tagline.Length > 2 Then
                            tmpTagID = tagline(2)
                        End If
                        If tagline.Length > 3 Then
                            tmpTagFreq = tagline(3)
                        End If
                        If tagline.Length > 4 Then
                            tmpLoc = tagline(4)
                        End If

                        If tagline.Length = 1 Then
                            Continue For
                        End If

                        tag_table.Rows.Add(tmpTagFreq, tmpPrefix, tmpTagID, firstChar, tmpLoc, 0)
                        tagNum += 1

                End Select

            Next data
        Catch
            MsgBox("Data errors: " + data)
            file_error = True
        End Try

        ' Even after a parse error, this count includes the rows added before the failing line.
        number_of_tags = tagNum

        ' After an error the grid is not rebound and taglistfileloaded stays unchanged, so the
        ' scan button is not enabled by this load.
        If Not file_error Then

            taglistfileloaded = True
            If surfileloaded Then

                ButtonScan.Enabled = True

            End If

            DGVtags.DataSource = tag_table
            DGVtags.Columns("Detections").Visible = False
            DGVtags.Columns("FullScale").Visible = False
            DGVtags.Show()
            DGVtags.Refresh()

        End If

    End Sub

    'Sub prompts user for single, or mult file loading and 
    'sets the file index to process all of the files
    'Load_RX_File is called to process each file
    Public Sub Load_Raw_Data_Files_Click(sender As Object, e As EventArgs) Handles Load_Raw_Files.Click
        Dim fnn As String
        Dim OFD As OpenFileDialog
        Dim DialogResult As DialogResult
        Dim i As Integer

        OFD = New OpenFileDialog


        LabelFilePrefix.Text = "Processing File: "

        OFD.Multiselect = True
        OFD.Filter = "Text Files (*.txt)|*.txt|HS Files (*.hst)|*.hst"
        OFD.DefaultExt = ".txt"
        OFD.InitialDirectory = StudyPath
        OFD.Title = "Select RAW Data File(s)"
        DialogResult = OFD.ShowDialog()

        If DialogResult <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        i = 0


        last_file_index = 0

        ' The limit is checked after each name is stored. Selecting 100 or more files stores 100
        ' names, then exits before any file is loaded.
        For Each fnn In OFD.FileNames
            fn(i) = fnn
            i = i + 1

            If i > 99 Then
                MsgBox("Maximum File limit (99) exceeded")
                Exit Sub
            End If

        Next fnn

        If fn(0) = "" Then
            Return
        End If

        ' Files are processed from the last selected to the first. With three files the order is
        ' fn(2), fn(1), fn(0).
        current_file_index = i

        While (current_file_index) > 0

            ' This lets the labels cleared below repaint before each file starts loading.
            Application.DoEvents()

            surfileloaded = False
            LabelDetections.Text = ""
            LabelTags.Text = ""
            LabelSelected.Text = ""
            LabelTelem.Text = ""
            LabelFileName.Text = Path.GetFileName(fn(current_file_index - 1))
            Me.Refresh()

            Me.Cursor = Cursors.WaitCursor
            Load_RX_File(fn(current_file_index - 1))

            Me.Cursor = Cursors.Default
            current_file_index = current_file_index - 1

        End While

    End Sub

    'Reads one receiver's raw data file, one detection a line:
    'date & time,frequency,interval[,extra_1[,extra_2]]
    'The receiver is the file's name without its extension
    Private Sub Load_RX_File(ByVal filename As String)
        Dim data As String = ""
        Dim rxline() As String

        current_SUR_file = filename
        ' The receiver name is the file name without its folder or extension, so
        ' "D:\study\RX07.txt" gives "RX07".
        currentRX = Path.GetFileNameWithoutExtension(filename)

        ' A line that can't be read ends this file; the rows read before it stay.
        Try
            ' Blank and whitespace-only lines are skipped. A bad date, or an interval that is not
            ' a non-negative whole number such as "-3", makes CDate or CUInt throw.
            For Each data In File.ReadAllLines(filename)
                If data.Trim() = "" Then Continue For
                rxline = Split(data, ",")
                ' Fields 4 and 5 are optional and default to empty text, while the fixed columns
                ' are filled with a blank, 0 or "".
                occur_table.Rows.Add(" ", currentRX, CDate(rxline(0)), rxline(1), CUInt(rxline(2)), 0, "",
                                     If(rxline.Length > 3, rxline(3), ""), If(rxline.Length > 4, rxline(4), ""), "", "")
                DetCount += 1
            Next data
        Catch
            MsgBox("Data errors: " + data)
        End Try

        ' This flag is set even after a data error, so a partly read file still counts as loaded.
        surfileloaded = True
        If taglistfileloaded Then
            ButtonScan.Enabled = True
        End If
        ' DetCount is not reset in this sub, so across several files the label shows a running
        ' total.
        LabelDetections.Text = DetCount
        ShowOccurTable()

    End Sub

End Class
