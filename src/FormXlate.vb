' Rewrites selected records of a comma-separated processed file using a translation file, then
' saves the result under a name the user picks. The two file buttons store their paths in fields
' that SaveBtn_Click reads, so both must be chosen before saving. SaveBtn_Click loads the
' translation pairs into an array, copies the processed file line by line to a temporary file, and
' replaces the second field of each matching record. Option Compare Text makes every string
' comparison here ignore case.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.IO
Public Class FormXlate

    ''' <summary>
    ''' Paths chosen by the file buttons; Load sets both to empty so the check in SaveBtn_Click sees
    ''' an empty path until a file is picked.
    ''' </summary>
    Dim XlateFile As String
    Dim ProcFile As String
    Dim savefilename As String = ""

    ''' <summary>
    ''' One translation line: the leading number and the text that replaces the record's second
    ''' field.
    ''' </summary>
    Public Structure XLrecord
        Dim oldPI As Integer
        Dim newName As String
    End Structure

    ''' <summary>
    ''' A cancelled dialog returns early, so any earlier selection is kept.
    ''' </summary>
    Private Sub ProcFileBtn_Click(sender As Object, e As EventArgs) Handles ProcFileBtn.Click
        Dim OpenFile As New OpenFileDialog
        Dim result As DialogResult

        OpenFile.Filter = "Processed files (*.txt)|*.txt|All files (*.*)|*.*"
        OpenFile.DefaultExt = ".txt"
        OpenFile.InitialDirectory = FormDPC.StudyPath

        result = OpenFile.ShowDialog()
        If result <> DialogResult.OK Then Return
        If OpenFile.FileName = "" Then Return
        ProcFile = OpenFile.FileName
        ProcFilenamelbl.Text = Path.GetFileName(ProcFile)

    End Sub

    ''' <summary>
    ''' Same as the processed-file picker; cancelling keeps the previous translation file.
    ''' </summary>
    Private Sub XlateFileBtn_Click(sender As Object, e As EventArgs) Handles XlateFileBtn.Click
        Dim OpenFile As New OpenFileDialog
        Dim result As DialogResult

        OpenFile.Filter = "Translation files (*.xt)|*.xt|All files (*.*)|*.*"
        OpenFile.DefaultExt = ".lst"
        OpenFile.InitialDirectory = FormDPC.StudyPath
        result = OpenFile.ShowDialog()
        If result <> DialogResult.OK Then Return
        If OpenFile.FileName = "" Then Return
        XlateFile = OpenFile.FileName
        XlateFileNamelbl.Text = Path.GetFileName(XlateFile)

    End Sub

    Private Sub SaveBtn_Click(sender As Object, e As EventArgs) Handles SaveBtn.Click
        Dim XLarray As XLrecord()
        Dim startpos As Integer
        Dim endpos As Integer
        Dim NumXlates As Integer
        Dim i As Integer
        Dim newRxid As String = ""
        Dim oldPIstr As String = ""
        Dim yearstr As String = ""
        Dim result As DialogResult
        Dim Idstr As String = ""
        Dim IDnum As String = ""
        Dim largeID As String = ""
        Dim XLrxid As String = ""
        Dim newName As String = ""
        Dim remainder As String = ""
        Dim SaveFile As SaveFileDialog
        Dim instring As String
        Dim XLrxidstr As String = ""
        Dim XlateStreamReader As System.IO.StreamReader
        Dim NewFilestream As System.IO.StreamWriter
        Dim ProcStreamReader As System.IO.StreamReader
        Dim tempname As String
        Dim Rxid As String = ""
        Dim NumXlates2 As Integer = 0

        ' Indexes 0 to 100000 hold 100001 entries; a longer translation file raises an error
        ' inside the Try below and ends in the "Xlate file error" message.
        XLarray = New XLrecord(100000) {}
        'first read in the translation file
        NumXlates = 0
        If XlateFile = "" Or ProcFile = "" Then
            MsgBox("select both Process and Translate files before proceeding")
            Exit Sub
        End If
        Try
            XlateStreamReader = My.Computer.FileSystem.OpenTextFileReader(XlateFile)
        Catch
            MsgBox("XL.File Error")
            Exit Sub
        End Try
        Try
            'for now assume header line with ocurrence, srcrecord info
            instring = XlateStreamReader.ReadLine()
            startpos = 1
            endpos = InStr(startpos, instring, ",")
            ' InStr returns 0 when there is no comma, and also for an empty file whose first
            ' ReadLine gives Nothing; both count as no translations.
            If endpos = Nothing Then
                MsgBox("No Translations")
                XlateStreamReader.Close()
                Exit Sub
            End If
            XLrxid = Mid(instring, startpos, endpos - startpos)
            startpos = endpos + 1
            XLrxidstr = Trim(Mid(instring, startpos, Len(instring) - (startpos - 1)))
            Do
                instring = XlateStreamReader.ReadLine()
                ' Nothing also compares equal to "", so end of file jumps to the loop test and
                ' ends the loop.
                If instring = "" Then GoTo loopend
                startpos = 1
                endpos = InStr(startpos, instring, ",")
                If endpos = Nothing Then GoTo loopend
                ' Val reads the leading digits, so "42,Smith" stores 42 and "Smith"; a non-numeric
                ' key becomes 0. newName is not trimmed.
                oldPIstr = Mid(instring, startpos, endpos - startpos)
                startpos = endpos + 1
                newName = Mid(instring, startpos, Len(instring) - (startpos - 1))
                XLarray(NumXlates).oldPI = Val(oldPIstr)
                XLarray(NumXlates).newName = newName
                NumXlates = NumXlates + 1
loopend:
            Loop Until instring Is Nothing
            XlateStreamReader.Close()
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            MsgBox("Xlate file error")
            XlateStreamReader.Close()
            Exit Sub
        End Try

        'Now open the processed file to do xlates and create the new xlate file
        'need to screen records using rxid for applicability  
        If NumXlates = 0 Then
            MsgBox("No translation entries")
            Exit Sub
        End If
        Try
            ProcStreamReader = My.Computer.FileSystem.OpenTextFileReader(ProcFile)
        Catch
            MsgBox("Proc.File Error")
            Exit Sub
        End Try
        ' Output goes to a temp file first, and it is copied to the chosen name only after at
        ' least one translation and a confirmed save. It is deleted on every way out.
        tempname = Path.GetTempFileName
        NewFilestream = New System.IO.StreamWriter(tempname)
        Try
            Do
                instring = ProcStreamReader.ReadLine()
                ' Blank lines are skipped and are not written to the output.
                If instring = "" Then GoTo lbl06 'blank line
                startpos = 1
                ' A field that this record lacks stays empty, not the previous record's value.
                Idstr = ""
                IDnum = ""
                yearstr = ""
                largeID = ""
                Rxid = ""
                remainder = ""
                ' Fields are taken in order (id, count, year, code, key, number), each only if a
                ' comma follows it; startpos moves past each comma. For "A,3,1990,X,12,42,extra"
                ' this gives Idstr "A", IDnum "3", yearstr "1990", largeID "X", Rxid "12", newRxid
                ' "42" and remainder "extra".
                endpos = InStr(startpos, instring, ",")
                If endpos <> Nothing Then
                    Idstr = Mid(instring, startpos, endpos - startpos)
                    startpos = endpos + 1
                End If
                'add incidence record
                endpos = InStr(startpos, instring, ",")
                If endpos <> Nothing Then
                    IDnum = Mid(instring, startpos, endpos - startpos)
                    startpos = endpos + 1
                End If
                'add year record
                endpos = InStr(startpos, instring, ",")
                If endpos <> Nothing Then
                    yearstr = Mid(instring, startpos, endpos - startpos)
                    startpos = endpos + 1
                End If
                'add code record
                endpos = InStr(startpos, instring, ",")
                If endpos <> Nothing Then
                    largeID = Mid(instring, startpos, endpos - startpos)
                    startpos = endpos + 1
                End If
                endpos = InStr(startpos, instring, ",")
                If endpos <> Nothing Then
                    Rxid = Mid(instring, startpos, endpos - startpos)
                    startpos = endpos + 1
                End If
                ' newRxid is assigned on both branches, so it needs no reset above; without a
                ' sixth comma it takes the rest of the line.
                endpos = InStr(startpos, instring, ",")
                If endpos <> Nothing Then
                    newRxid = Trim(Mid(instring, startpos, endpos - startpos))
                    startpos = endpos + 1
                    remainder = Mid(instring, startpos, Len(instring) - (startpos - 1))
                Else
                    newRxid = Trim(Mid(instring, startpos, Len(instring) - (startpos - 1)))
                End If

                i = i 'dummy statement
                ' Records whose key differs from the header's first field are copied unchanged.
                If Rxid <> XLrxid Then
                    'for these there are no xlations to do
                    NewFilestream.WriteLine(instring)
                Else
                    For i = 0 To NumXlates - 1
                        ' The comparison is numeric, so "042" matches 42. If several entries share
                        ' a number, the first one read wins because of Exit For.
                        If Val(newRxid) = XLarray(i).oldPI And IDnum = XLrxidstr Then
                            ' With header "12, 3" and entry "42,Smith", the example record becomes
                            ' "A,Smith,1990,X,12,42,extra". Only the second field changes, and
                            ' newRxid is written trimmed.
                            instring = Idstr + "," + XLarray(i).newName + "," + yearstr + "," + largeID + "," + Rxid + "," + newRxid
                            If remainder <> "" Then instring = instring + "," + remainder
                            NumXlates2 = NumXlates2 + 1
                            NumXlateslbl.Text = NumXlates2
                            ListBox1.Items.Add(yearstr & " :: " & XLarray(i).oldPI & "," & XLarray(i).newName)
                            Exit For
                        End If
                    Next i
                    ' Matching-key records with no matching entry are written as they were read.
                    NewFilestream.WriteLine(instring)
                End If
lbl06:
            Loop Until instring Is Nothing
            ProcStreamReader.Close()
            NewFilestream.Close()

        Catch
            MsgBox("File Error (2)")
            ProcStreamReader.Close()
            NewFilestream.Close()
            IO.File.Delete(tempname)
            Exit Sub
        End Try
        ' Redraws the form so the final count and list show before any message box.
        Me.Refresh()
        ' If nothing was changed, the save dialog is skipped and the temporary file is discarded.
        If NumXlates2 = 0 Then
            MsgBox("No translations performed")
            IO.File.Delete(tempname)
            Exit Sub
        End If


        SaveFile = New SaveFileDialog
        SaveFile.Filter = "Processed Files (*.txt)|*.txt"
        SaveFile.DefaultExt = ".txt"
        SaveFile.FileName = ""
        SaveFile.InitialDirectory = FormDPC.StudyPath
        result = SaveFile.ShowDialog()
        savefilename = SaveFile.FileName
        ' A cancelled dialog or a blank name discards the temporary file and leaves any existing
        ' target file as it was.
        If result <> DialogResult.OK Or savefilename = "" Then
            IO.File.Delete(tempname)
            Return
        End If
        If IO.File.Exists(tempname) Then
            ' Overwrites an existing file of the chosen name.
            IO.File.Copy(tempname, savefilename, True)
            IO.File.Delete(tempname)
        End If

        MsgBox("Process Complete")
    End Sub

    Private Sub FormXlate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        XlateFile = ""
        ProcFile = ""
        ' Both paths are empty here, so the labels show blank text and the counter starts at 0.
        XlateFileNamelbl.Text = Path.GetFileName(XlateFile)
        ProcFilenamelbl.Text = Path.GetFileName(ProcFile)
        NumXlateslbl.Text = 0
    End Sub

    Private Sub ExitBtn_Click(sender As Object, e As EventArgs) Handles ExitBtn.Click
        ' Choosing Cancel keeps the form open. Choosing OK closes it and discards the current
        ' selections.
        If MsgBox("Stop Translations?", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
            Exit Sub
        End If
        Me.Close()
    End Sub

    Private Sub FormXlateClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

    End Sub
End Class
