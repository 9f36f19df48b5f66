#Region "Imports"

#End Region

Partial Public Class frmSetup
    Inherits System.Windows.Forms.Form

#Region "Control/Form Declarations"

#End Region

End Class
