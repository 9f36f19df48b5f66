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

    ''' <summary>Raises a protected event method, as Windows Forms does for a user.</summary>
    Sub Raise(ByVal target As Control, ByVal method As String, ByVal e As EventArgs)
        Dim t As Type = GetType(Form)
        If Not TypeOf target Is Form Then t = GetType(Control)
        t.GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {e})
    End Sub
End Module
