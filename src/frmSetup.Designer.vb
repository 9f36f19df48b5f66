Partial Class frmSetup
	Inherits System.Windows.Forms.Form

    Friend WithEvents fraProgram As System.Windows.Forms.GroupBox
    Friend WithEvents cmdLockProgram As System.Windows.Forms.Button
    Friend WithEvents chkLockProgram As System.Windows.Forms.CheckBox
    Friend WithEvents txtLockProgram As System.Windows.Forms.TextBox
    Friend WithEvents txtOpenProgramArgs As System.Windows.Forms.TextBox
    Friend WithEvents txtOpenProgram As System.Windows.Forms.TextBox
    Friend WithEvents chkOpenProgramArgs As System.Windows.Forms.CheckBox
    Friend WithEvents cmdOpenProgram As System.Windows.Forms.Button
    Friend WithEvents chkOpenProgram As System.Windows.Forms.CheckBox
    Friend WithEvents udPollRate As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkForceLock As System.Windows.Forms.CheckBox
    Friend WithEvents chkPollRate As System.Windows.Forms.CheckBox
    Friend WithEvents cmdLog As System.Windows.Forms.Button
    Friend WithEvents chkLog As System.Windows.Forms.CheckBox
    Friend WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents optModeUser As System.Windows.Forms.RadioButton
    Friend WithEvents optModeProgram As System.Windows.Forms.RadioButton
    Friend WithEvents optModeUnlock As System.Windows.Forms.RadioButton
    Friend WithEvents cmbLockRegion As System.Windows.Forms.ComboBox
    Friend WithEvents fraStandard As System.Windows.Forms.GroupBox
    Friend WithEvents chkLockRegion As System.Windows.Forms.CheckBox
    Friend WithEvents fraMode As System.Windows.Forms.GroupBox
    Friend WithEvents lblDefPollRate As System.Windows.Forms.Label
    Friend WithEvents cmbDefLockRegion As System.Windows.Forms.ComboBox
    Friend WithEvents lblDefLockRegion As System.Windows.Forms.Label
    Friend WithEvents cmdTestShortcut As System.Windows.Forms.Button
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents chkCycleLockModeHotkey As System.Windows.Forms.CheckBox
    Friend WithEvents chkSelfTest As System.Windows.Forms.CheckBox
    Friend WithEvents chkHotkeysOff As System.Windows.Forms.CheckBox
    Friend WithEvents chkCloseAfterLock As System.Windows.Forms.CheckBox
    Friend WithEvents tabAbout As System.Windows.Forms.TabPage

End Class
