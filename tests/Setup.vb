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
    ''' Runs an action that opens a modal window (a message box or a file dialog) and answers it as a
    ''' user would: types the text, if any, into the box that has the focus, then presses the
    ''' window's OK button, or its Cancel button. Gives back the window's title, and its message if it
    ''' shows one.
    ''' </summary>
    Function Answer(ByVal action As Action, Optional ByVal typed As String = Nothing, Optional ByVal cancel As Boolean = False) As String
        Dim title As String = Nothing
        Dim timer As New Timer() With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   Dim dialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) Not TypeOf f Is frmSetup)
                                   If dialog Is Nothing Then Return
                                   timer.Stop()
                                   Dim message As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                   title = dialog.Text & If(message Is Nothing, "", ": " & message.GetValue(dialog))
                                   If typed IsNot Nothing Then dialog.ActiveControl.Text = typed
                                   Dim button As IButtonControl = If(cancel, dialog.CancelButton, dialog.AcceptButton)
                                   If button Is Nothing Then button = CType(dialog.ActiveControl, IButtonControl)
                                   button.PerformClick()
                               End Sub
        timer.Start()
        action()
        timer.Dispose()
        Return title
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
