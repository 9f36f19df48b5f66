' Declares the setup window's controls and the state its handlers share, and starts the program by
' running that window. The Boolean flags named for program, argument, log and shortcut checks all
' start False except IsLogValid, which starts True. Two thread-pool timers are built stopped and
' call ResetModeLabel and QuerySelfTest only after something calls Change on them. The field
' initializers run in the constructor before InitializeComponent, so these objects exist before
' any control is created.
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Security.AccessControl
Imports System.Threading
Imports Microsoft.Win32
Imports System.ComponentModel

Partial Public Class frmSetup
    Inherits System.Windows.Forms.Form

    Friend WithEvents optModeUserStrict As System.Windows.Forms.RadioButton
    Friend WithEvents lblPVersion As System.Windows.Forms.Label
    Friend WithEvents lblSVersion As System.Windows.Forms.Label
    Friend WithEvents linkWebsite As System.Windows.Forms.LinkLabel
    Friend WithEvents linkUpdates As System.Windows.Forms.LinkLabel
    Friend WithEvents linkContact As System.Windows.Forms.LinkLabel
    Friend WithEvents lblLVersion As System.Windows.Forms.Label
    Friend WithEvents logo As System.Windows.Forms.PictureBox
    Friend WithEvents linkReadme As System.Windows.Forms.LinkLabel
    Friend WithEvents txtCycleLockModeHotkey As HotkeyTextBox
    Friend WithEvents Tabstrip As System.Windows.Forms.TabControl
    Friend WithEvents tabShortcut As System.Windows.Forms.TabPage
    Friend WithEvents tabDefaults As System.Windows.Forms.TabPage
    Friend WithEvents txtShortcut As System.Windows.Forms.TextBox
    Friend WithEvents cmdShortcut As System.Windows.Forms.Button
    Friend WithEvents OFProgram As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SFLog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents chkDefForceLock As System.Windows.Forms.CheckBox
    Friend WithEvents chkDefCloseAfterLock As System.Windows.Forms.CheckBox
    Friend WithEvents udDefPollRate As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmdDefLog As System.Windows.Forms.Button
    Friend WithEvents chkDefLog As System.Windows.Forms.CheckBox
    Friend WithEvents txtDefLog As System.Windows.Forms.TextBox
    Friend WithEvents SFShortcut As System.Windows.Forms.SaveFileDialog
    Friend WithEvents txtHelp As System.Windows.Forms.TextBox
    Friend WithEvents tabHotkeys As System.Windows.Forms.TabPage
    Friend WithEvents chkHotkeysEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents chkToggleLockHotkey As System.Windows.Forms.CheckBox
    Friend WithEvents chkCloseLockProgramHotkey As System.Windows.Forms.CheckBox
    Friend WithEvents txtCloseLockProgramHotkey As HotkeyTextBox
    Friend WithEvents txtToggleLockHotkey As HotkeyTextBox

    ''' <summary>
    ''' Holds the components registered by the designer code; Dispose releases them only when this
    ''' is not Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Finds the HelpStrings resources embedded in this assembly by base name; a missing resource
    ''' fails at the first lookup, not here.
    ''' </summary>
    Dim ResMan As New Resources.ResourceManager("MultimonCursorLock.HelpStrings", System.Reflection.Assembly.GetExecutingAssembly)

    Dim IsOpenProgramValid As Boolean = False
    Dim IsLockProgramValid As Boolean = False
    Dim IsOpenProgramArgsValid As Boolean = False
    Dim IsLogValid As Boolean = True
    Dim IsShortcutLenExceeded As Boolean = False

    Dim TimerFunc As New TimerCallback(AddressOf ResetModeLabel)
    ''' <summary>
    ''' A due time and period of Timeout.Infinite create the timer disabled; its callback runs on a
    ''' thread-pool thread, so any control access from it has to be marshaled to the UI thread.
    ''' </summary>
    Dim ModeResetTimer As New System.Threading.Timer(TimerFunc, New Object(), System.Threading.Timeout.Infinite, System.Threading.Timeout.Infinite)

    Dim SelfTestTimerFunc As New TimerCallback(AddressOf QuerySelfTest)
    ''' <summary>
    ''' Built stopped like ModeResetTimer; the New Object() passed as state is handed to
    ''' QuerySelfTest on each tick.
    ''' </summary>
    Dim SelfTestTimer As New System.Threading.Timer(SelfTestTimerFunc, New Object(), System.Threading.Timeout.Infinite, System.Threading.Timeout.Infinite)

    Dim SelfTestLockProc As Process

    ''' <summary>
    ''' Built by plain concatenation with a backslash, so it expects CursorLock.exe in the same
    ''' startup folder as this program.
    ''' </summary>
    Dim LockingAppPath As String = Application.StartupPath + "\CursorLock.exe"

    ''' <summary>
    ''' WinForms needs a single-threaded apartment for its common dialogs and clipboard;
    ''' Application.Run blocks until this form closes, which ends the program.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New frmSetup())
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' disposing is False when called from a finalizer, where managed objects must not be touched,
    ''' so only the base cleanup runs then.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
