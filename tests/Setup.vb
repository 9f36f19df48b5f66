Imports System.Reflection

''' <summary>
''' What the tests share: the settings file beside the exe, and a shown setup form. A form is never
''' closed, since closing it ends the whole process.
''' </summary>
Module Setup
    Function StartupFile(ByVal name As String) As String
        Return Path.Combine(Application.StartupPath, name)
    End Function

    ''' <summary>Writes cursorlock.ini with these lines, or removes it when none are given.</summary>
    Sub WriteIni(ByVal ParamArray lines() As String)
        File.Delete(StartupFile(Options.FName))
        If lines.Length > 0 Then File.WriteAllLines(StartupFile(Options.FName), lines)
    End Sub

    Function ShowForm() As frmSetup
        Dim frm As New frmSetup()
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>Lets the form handle its events for this long.</summary>
    Sub Pump(ByVal milliseconds As Integer)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While watch.ElapsedMilliseconds < milliseconds
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>
    ''' Runs an action that opens modal windows (message boxes and file dialogs) and answers each in
    ''' turn as a user would: types its answer, if not empty, into the box that has the focus and
    ''' presses the window's OK button, or its Cancel button for a Nothing answer. Gives back, for
    ''' each window, its title and the message it showed or the text its box held before typing. A
    ''' window beyond the answers given is closed with its OK button.
    ''' </summary>
    Function Answer(ByVal action As Action, ByVal ParamArray answers() As String) As String()
        Dim shown As New List(Of String)
        Dim answered As New List(Of Form)
        Dim timer As New Timer() With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   Dim dialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) Not TypeOf f Is frmSetup And Not answered.Contains(f))
                                   If dialog Is Nothing Then Return
                                   answered.Add(dialog)
                                   Dim message As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                   shown.Add(dialog.Text & ": " & If(message Is Nothing, dialog.ActiveControl.Text, message.GetValue(dialog)))
                                   Dim typed As String = If(shown.Count > answers.Length, "", answers(shown.Count - 1))
                                   If Len(typed) > 0 Then dialog.ActiveControl.Text = typed
                                   CType(If(typed Is Nothing, dialog.CancelButton, If(dialog.AcceptButton, dialog.ActiveControl)), IButtonControl).PerformClick()
                               End Sub
        timer.Start()
        action()
        timer.Dispose()
        Return shown.ToArray()
    End Function

    ''' <summary>Clicks a check box, option or button, as the mouse does.</summary>
    Sub Click(ByVal target As Control)
        Raise(target, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>Raises a protected event method, as Windows Forms does for a user.</summary>
    Sub Raise(ByVal target As Control, ByVal method As String, ByVal e As EventArgs)
        Dim t As Type = GetType(Form)
        If Not TypeOf target Is Form Then t = GetType(Control)
        t.GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {e})
    End Sub
End Module
