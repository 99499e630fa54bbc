' Draws a timeline of detection events, one row per tag, into a bitmap that is shown in
' PictureBox1 and kept for JPEG export. Load reads FormDPC.det_table through a view sorted by time
' and filtered, fits the date pickers to the data and draws once. Later redraws happen on picture
' clicks and use the sd, ed and cvFilter fields that the pickers and filter menu have set.
' Draw_Tag_Events sets the layout fields, then calls helpers for the day lines, header text, names
' and row separators. Those helpers place themselves from the layout fields and from
' tagnamespacecntr, so that counter must be reset before each drawing.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Imaging


Public Class FormGraphic

    ''' <summary>
    ''' Holds the last finished drawing, which Save As JPEG writes; until the first successful draw
    ''' it is this blank bitmap.
    ''' </summary>
    Dim outbitmap As New Bitmap(768, 176, PixelFormat.Format32bppArgb)
    ''' <summary>
    ''' Width in pixels of the time axis, which runs from first_bar_x to first_bar_x + picturewidth.
    ''' </summary>
    Dim picturewidth As Short
    Dim upp_left_x As Short
    Dim upp_left_y As Short
    Dim first_bar_x As Short
    Dim first_bar_y As Short

    ''' <summary>
    ''' Designer height of the picture box, the base that the height grows from as the tag count
    ''' rises.
    ''' </summary>
    Dim orig_picturebox_height As Integer

    ''' <summary>
    ''' Last QBColor index handed out; it is kept across redraws, so colors continue the cycle
    ''' instead of restarting.
    ''' </summary>
    Dim clr As Integer

    Dim cv As DataView
    ''' <summary>
    ''' Row filter for the detections view, in DataView RowFilter syntax; the filter menu replaces
    ''' it.
    ''' </summary>
    Dim cvFilter As String = "Confidence > '1'"

    ''' <summary>
    ''' Start and end of the shown span, taken from the pickers only when the end is not before the
    ''' start.
    ''' </summary>
    Dim sd As Date
    Dim ed As Date

    ''' <summary>
    ''' Vertical offset below upp_left_y of the next tag name; Draw_Text advances it by one 14-pixel
    ''' row and Draw_Horiz_Lines draws at it.
    ''' </summary>
    Dim tagnamespacecntr As Integer = 0


    Private Sub FormGraphic_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        ' The pickers start at the later of this date and the first event, and end at the earlier
        ' of five years from today and the last event.
        Dim st As DateTime = #1/1/2005#
        Dim en As DateTime = DateAdd(DateInterval.Year, 5, Today)

        orig_picturebox_height = PictureBox1.Height

        picturewidth = 800

        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)


        cv = New DataView(FormDPC.det_table)
        cv.Sort = "Date & Time"

        'set default filter
        cv.RowFilter = cvFilter

        ' A span needs at least two events; with fewer, the pickers keep their defaults and
        ' nothing is drawn.
        If cv.Count < 2 Then
            MsgBox("Less than minimum required data points")
            Exit Sub
        End If

        DT_start.Value = st

        ' cv is sorted by time, so row 0 is the earliest event and the last row is the latest.
        If cv(0)("Date & Time") > st Then
            DT_start.Value = cv(0)("Date & Time")
        End If

        DT_end.Value = en
        If cv(cv.Count - 1)("Date & Time") < en Then
            DT_end.Value = cv(cv.Count - 1)("Date & Time")
        End If

        ' Setting the pickers may raise their ValueChanged handlers, so sd and ed are set here
        ' from the final picker values.
        sd = DT_start.Value
        ed = DT_end.Value
        Draw_Tag_Events()

    End Sub

    ''' <summary>
    ''' Rebuilds both views and paints a new bitmap with a dot for each filtered event inside
    ''' sd..ed. The dot goes on the row of the tag whose Name equals the event ID, at x =
    ''' first_bar_x + minutes since sd × ticksize. Any exception shows its message and leaves the
    ''' previous image and outbitmap in place.
    ''' </summary>
    Sub Draw_Tag_Events()
        Dim r As Integer
        Dim d As Date
        Dim minutes_in As Long = 1
        Dim tot_tags As Integer = 0
        Dim tot_events As Integer = 0

        Try
            Dim tm As DataView
            Dim mysolidbrush As SolidBrush
            Dim myfont As Font
            Dim myformat As StringFormat
            Dim formGraphics As Graphics

            Dim bm As Bitmap

            Dim ticksize As Decimal
            Dim total_minutes As Decimal

            Dim blackbr As New SolidBrush(Color.Black)

            '************************** move to a data view
            cv = New DataView(FormDPC.det_table)
            cv.Sort = "Date & Time"

            'set default filter
            Try
                cv.RowFilter = cvFilter
            Catch
                ' An invalid filter string throws here; putting the default back keeps later
                ' redraws from failing on the same string.
                MsgBox("Filter error, will process default value")
                cvFilter = "Confidence > '1'"
                cv.RowFilter = cvFilter
            End Try

            tot_events = cv.Count
            '***************************

            tm = New DataView(FormDPC.tag_table)
            ' Only tags with detections get a row, and sorting by Detections sets the order of the
            ' rows.
            tm.Sort = "Detections"
            tm.RowFilter = "Detections > '0'"
            tot_tags = tm.Count

            If tot_tags > 6 Then
                ' Each row is 14 pixels tall; for example, 20 tags add 14 × 8 = 112 pixels to the
                ' designer height.
                PictureBox1.Height = orig_picturebox_height + 14 * (tot_tags - 12)

            End If
            ' counter variable to track vertical location of the next line of text to write to the graphic
            tagnamespacecntr = 0
            PictureBox1.Visible = True

            ' At 200 dpi a point size converts to pixels at 200/72, so the 4.5-point names are
            ' about 12.5 pixels tall and fit the 14-pixel rows.
            bm = New Bitmap(900, PictureBox1.Height, PixelFormat.Format32bppArgb)
            bm.SetResolution(200.0F, 200.0F)

            formGraphics = Graphics.FromImage(bm)
            formGraphics.TextRenderingHint = TextRenderingHint.AntiAlias
            formGraphics.Clear(Color.White)

            d = sd
            myfont = New Font("Arial", 4.5)
            mysolidbrush = New SolidBrush(Color.Black)
            myformat = New StringFormat()

            ' Names sit in the left 60 pixels and the time axis starts at x = 60. The bars start 4
            ' pixels above the ruler at y = 40, so they cross it.
            upp_left_x = 0
            upp_left_y = 40
            first_bar_x = upp_left_x + 60
            first_bar_y = upp_left_y - 4

            'draw ruler line
            formGraphics.FillRectangle(blackbr, New Rectangle(upp_left_x, upp_left_y, (first_bar_x - upp_left_x) + picturewidth, 1))

            ' The span is counted in minutes so that events within one day spread apart. For
            ' example, a 10-day span is 14400 minutes, ticksize = 800 / 14400 ≈ 0.056 pixels per
            ' minute, and one day is 80 pixels.
            total_minutes = DateDiff(DateInterval.Minute, sd, ed)

            ' A zero span would make the ticksize division divide by zero.
            If total_minutes = 0 Then
                MsgBox("0 minutes beginning to end")
                Exit Sub
            End If

            ticksize = picturewidth / total_minutes

            ' Passing tot_tags + 1 makes the bars 5 + 14 × tot_tags pixels tall from first_bar_y,
            ' reaching past the last row.
            Draw_Vert_Lines(ticksize, tot_tags + 1, formGraphics)

            draw_dates(formGraphics)

            Me.Refresh()

            ' For row k the legend dot sits at x = 44, and all its dots span y = 14k + 28 to 14k +
            ' 38. The name is written at y = 14k + 26 and the separator at y = 14k + 40; for row 1
            ' that gives the name at 40, dots from 42 to 52 and the line at 54.
            For tagCntr = 1 To tot_tags
                Dim myColorbrush As SolidBrush = New SolidBrush(SetQBColor(tagCntr))
                formGraphics.FillEllipse(myColorbrush, New Rectangle(first_bar_x - 16, 14 * tagCntr + (upp_left_y - 12), 10, 10))
                ' Every event is scanned once per tag, so the work grows as tags times events.
                For r = 1 To tot_events
                    Try
                        d = cv.Item(r - 1)("Date & Time")

                        ' The view is not filtered by date, so events outside sd..ed are skipped
                        ' here.
                        If DateTime.Compare(d, ed) > 0 Or DateTime.Compare(d, sd) < 0 Then
                            Continue For
                        End If
                    Catch ex As Exception
                    End Try

                    minutes_in = DateDiff(DateInterval.Minute, sd, d)

                    If tm(tagCntr - 1)("Name") = cv.Item(r - 1)("ID") Then
                        ' The -5 centers the 10-pixel dot on the event's x position.
                        formGraphics.FillEllipse(myColorbrush, New Rectangle(CShort(first_bar_x + minutes_in * ticksize - 5), 14 * tagCntr + (upp_left_y - 12), 10, 10))
                    End If
                Next

                myColorbrush.Dispose()

                ' After the loop, r is tot_events + 1. Both helpers take r and tagCntr but place
                ' themselves only by tagnamespacecntr.
                Draw_Text(tagCntr, r, tm(tagCntr - 1)("Name"), formGraphics)
                Draw_Horiz_Lines(r, tagCntr, formGraphics)

            Next tagCntr

            formGraphics.Dispose()
            myfont.Dispose()
            mysolidbrush.Dispose()
            myformat.Dispose()
            blackbr.Dispose()

            PictureBox1.Image = bm
            ' Save As JPEG writes outbitmap, so it holds the last successful drawing. The one it
            ' held before is no longer shown.
            outbitmap.Dispose()
            outbitmap = bm
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Draws black limit bars at both ends of the axis and a gray line at each midnight after sd.
    ''' The first midnight is built from sd's date at 00:00:01 in invariant M/d/yyyy form plus one
    ''' day, and later lines step 1440 × ticksize pixels. For example, with sd at 18:00 and a
    ''' 72-hour span, ticksize ≈ 0.185, and the lines fall near x = 127, 394 and 660.
    ''' </summary>
    Private Sub Draw_Vert_Lines(ticksize As Decimal, nt As Integer, ByRef formGraphics As Graphics)
        Dim i As Integer
        Dim st As DateTime
        Dim min_in_plusone As Decimal
        Dim total_days As Decimal

        'look total minutes from sd till ed, create date sd+1
        total_days = DateDiff(DateInterval.Day, sd, ed)
        Dim d As Date
        Dim str As String
        str = sd.Month.ToString + "/" + sd.Day.ToString + "/" + sd.Year.ToString + " 00:00:01"
        d = DateTime.Parse(str, System.Globalization.CultureInfo.InvariantCulture)
        d = d.AddDays(1)
        st = d
        min_in_plusone = DateDiff(DateInterval.Minute, sd, st)

        ' If the pixel value does not fit an Integer, the exception is swallowed and i stays 0.
        Try
            i = min_in_plusone * ticksize + first_bar_x
        Catch

        End Try
      
        Dim n As Short

        Dim blackbr As New SolidBrush(Color.Black)
        Dim daybrush As New SolidBrush(Color.DarkGray)

        ' draw dark vert rys at both ends of the horiz line
        'draw left limit
        formGraphics.FillRectangle(blackbr, New Rectangle(first_bar_x, first_bar_y, 2, 5 + 14 * (nt - 1)))
        'draw right limit
        formGraphics.FillRectangle(blackbr, New Rectangle(first_bar_x + picturewidth, first_bar_y, 2, 5 + 14 * (nt - 1)))
        'draw light first beginning
        formGraphics.FillRectangle(daybrush, New Rectangle(i, first_bar_y, 1, 5 + 14 * (nt - 1)))
        ' The first midnight is already drawn, so total_days - 1 more lines follow.
        For n = 1 To total_days - 1
            formGraphics.FillRectangle(daybrush, New Rectangle(CInt(i + n * (1440 * ticksize)), first_bar_y, 1, 5 + 14 * (nt - 1)))
        Next n
        blackbr.Dispose()
        daybrush.Dispose()

    End Sub
    ''' <summary>
    ''' Draws the row separator across the names and the axis at the current tagnamespacecntr, so it
    ''' must run after Draw_Text has advanced the counter.
    ''' </summary>
    Private Sub Draw_Horiz_Lines(ByVal i As Integer, ByVal j As Integer, ByRef formGraphics As Graphics)
        Dim horizbrush As New SolidBrush(Color.Black)


        formGraphics.FillRectangle(horizbrush, New Rectangle(upp_left_x, upp_left_y + tagnamespacecntr, (first_bar_x - upp_left_x) + picturewidth, 1))
        horizbrush.Dispose()

    End Sub

    ''' <summary>
    ''' Writes the header at y = 1: the start date above the axis start, the filter near the middle
    ''' and the end date near the right bar.
    ''' </summary>
    Private Sub draw_dates(ByRef formGraphics As Graphics)
        Dim myfont As Font = New Font("Arial", 4)
        Dim blackbr As New SolidBrush(Color.Black)
        Dim myformat As StringFormat = New StringFormat()

        formGraphics.DrawString(sd.ToShortDateString, myfont, blackbr, first_bar_x - 30, first_bar_y - 35, myformat)

        formGraphics.DrawString("Filter: " & cvFilter, myfont, blackbr, first_bar_x + picturewidth / 2 - 50, first_bar_y - 35, myformat)

        formGraphics.DrawString(ed.ToShortDateString, myfont, blackbr, first_bar_x + picturewidth - 30, first_bar_y - 35, myformat)
        myfont.Dispose()
        blackbr.Dispose()
        myformat.Dispose()

    End Sub

    ''' <summary>
    ''' Writes a tag name at the top of the current row and moves the row offset down by 14; i and j
    ''' do not affect where it goes.
    ''' </summary>
    Private Sub Draw_Text(ByVal i As Integer, ByVal j As Integer, ByVal s As String, ByRef formGraphics As Graphics)
        Dim myfont As Font = New Font("Arial", 4.5)
        Dim blackbr As New SolidBrush(Color.Black)

        Dim y As Single = upp_left_y + tagnamespacecntr
        tagnamespacecntr = tagnamespacecntr + 14
        Dim myformat As StringFormat = New StringFormat()

        formGraphics.DrawString(s, myfont, blackbr, upp_left_x, y, myformat)
        myfont.Dispose()
        blackbr.Dispose()
        myformat.Dispose()

    End Sub

    ''' <summary>
    ''' Returns the next color in a 15-step cycle: QBColor indexes 1 to 14, then 0 (black) in place
    ''' of 15; the argument is not used. Adding &amp;HFF000000 gives full alpha to the RGB value
    ''' that QBColor returns.
    ''' </summary>
    Function SetQBColor(ByVal i As Object) As System.Drawing.Color
        clr = clr + 1
        If clr = 16 Then clr = 0

        'QBColor 15 is white, which is tough to read. Setting equal to 0 black.
        If clr = 15 Then clr = 0
        Return System.Drawing.Color.FromArgb((QBColor(clr) + &HFF000000))
    End Function

    Private Sub FormGraphicClosing(ByVal sender As Object, ByVal e As _
          System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
    End Sub

    ''' <summary>
    ''' Clicking the picture is what redraws the chart with the current dates and filter.
    ''' </summary>
    Private Sub PictureBox1_Click(sender As System.Object, e As System.EventArgs) Handles PictureBox1.Click

        Draw_Tag_Events()

    End Sub

    ''' <summary>
    ''' Writes outbitmap, the last drawing that completed, as a JPEG; any dialog result other than
    ''' OK leaves without saving.
    ''' </summary>
    Private Sub MenuSaveJPEG_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuSaveJPEG.Click

        Dim savefd As New SaveFileDialog()
        Dim strFilename As String
        Dim res As DialogResult


        savefd.Filter = "JPEG Files (*.jpg)|*.jpg"
        savefd.DefaultExt = ".jpg"
        savefd.InitialDirectory = FormDPC.StudyPath

        res = savefd.ShowDialog()

        If res <> DialogResult.OK Then
            Exit Sub
        Else
            If res = DialogResult.None Then
                Exit Sub
            End If
        End If

        strFilename = savefd.FileName

        If strFilename = "" Then Exit Sub
        outbitmap.Save(strFilename, System.Drawing.Imaging.ImageFormat.Jpeg)
    End Sub

    ''' <summary>
    ''' A start later than the end is refused and sd keeps its value; a new value shows at the next
    ''' redraw.
    ''' </summary>
    Private Sub DTstart_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DT_start.ValueChanged
        If DateTime.Compare(DT_end.Value, DT_start.Value) < 0 Then
            MsgBox("End occurs before start")
            Exit Sub
        End If

        sd = DT_start.Value
    End Sub

    ''' <summary>
    ''' An end before the start is refused and ed keeps its previous value.
    ''' </summary>
    Private Sub DT_end_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DT_end.ValueChanged
        If DateTime.Compare(DT_end.Value, DT_start.Value) < 0 Then
            MsgBox("Start occurs after end")
            Exit Sub
        End If

        ed = DT_end.Value
    End Sub
   
    Private Sub FilterStringToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles FilterStringToolStripMenuItem.Click
        ' The new filter takes effect on the next redraw. A filter that fails to apply falls back
        ' to the default there. Cancel gives "", which keeps the filter in use.
        Dim newFilter As String = InputBox("Enter Filter String:", "Filter String", cvFilter)
        If newFilter <> "" Then cvFilter = newFilter
    End Sub

    
End Class
