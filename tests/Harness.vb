Imports System.Reflection

' Drives the program's own default forms as its menus and buttons do: the handlers stay private
' and are called by reflection.
Module Harness
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic

    ' My.Forms of the program: the default instances that its forms read one another through.
    Private Function DefaultForms() As Object
        Return GetType(FormDPC).Assembly.GetType("ObroLin.My.MyProject").GetProperty("Forms", Flags).GetValue(Nothing)
    End Function

    ' A new default FormDPC (and FormAdvOptions), shown so that its Load event builds the tables.
    Function NewMainForm() As FormDPC
        CloseMainForm()
        Dim forms As Object = DefaultForms()
        Dim main As FormDPC = forms.GetType().GetProperty("FormDPC").GetValue(forms)
        main.Show()
        Return main
    End Function

    ' Disposes the default FormDPC, as the program does at its end, and finalizes what is left
    ' while the display is still there.
    Sub CloseMainForm()
        Dim forms As Object = DefaultForms()
        For Each name In {"FormDPC", "FormAdvOptions"}
            forms.GetType().GetProperty(name).SetValue(forms, Nothing)
        Next
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    ' A new main form with a tag list as LoadTagList_Click leaves it: rows name, freq, interval,
    ' type, fullscale.
    Function WithTags(ParamArray tags()() As String) As FormDPC
        Dim main As FormDPC = NewMainForm()
        For Each tag In tags
            main.tag_table.Rows.Add(tag(0), tag(1), tag(2), tag(3), tag(4), 0)
        Next
        SetField(main, "hasTelemetry", True)
        SetField(main, "taglistfileloaded", True)
        Return main
    End Function

    ' A private field, or a control of a form.
    Function Member(target As Object, name As String) As Object
        Dim field As FieldInfo = target.GetType().GetField(name, Flags)
        If field IsNot Nothing Then Return field.GetValue(target)
        Return target.GetType().GetProperty(name, Flags).GetValue(target)
    End Function

    Sub SetField(target As Object, name As String, value As Object)
        target.GetType().GetField(name, Flags).SetValue(target, value)
    End Sub

    Function Run(target As Object, name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, Flags).Invoke(target, args)
    End Function

    ' Calls an event handler as a click on its menu item or button does.
    Sub Click(target As Object, handler As String)
        Run(target, handler, target, EventArgs.Empty)
    End Sub

    ' Runs action; each window that it opens modally is handed to answer, then closed. Returns
    ' the windows' types and titles. The answer runs outside the timer's tick, so that a message
    ' box that it opens is closed too. The windows are disposed here, since Mono's finalizer of an
    ' undisposed form fails once the display is gone.
    Function CloseModals(action As Action, Optional answer As Action(Of Form) = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim handled As New HashSet(Of Form)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If f.Modal AndAlso f.Visible AndAlso handled.Add(f) Then
                        seen.Add(f.GetType().Name & ": " & f.Text)
                        f.BeginInvoke(Sub()
                                          If answer IsNot Nothing Then answer(f)
                                          f.Close()
                                      End Sub)
                    End If
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
            For Each f In handled
                f.Dispose()
            Next
        End Try
        Return seen
    End Function

    ' Types path into a file dialog's File name box and presses its Open or Save button.
    Sub Choose(dialog As Form, path As String)
        dialog.Controls.OfType(Of ComboBox).First(Function(box) box.DropDownStyle = ComboBoxStyle.DropDown).Text = path
        dialog.Controls.OfType(Of Button).First(Function(b) b.Text = "Open" Or b.Text = "Save").PerformClick()
    End Sub

    Function Occurrence(rx As String, time As String, freq As String, interval As Integer) As Object()
        Return {" ", rx, CDate(time), freq, interval, 0, "", "", "", "", ""}
    End Function
End Module
