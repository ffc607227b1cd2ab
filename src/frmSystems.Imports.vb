Imports SPB, System.Text.RegularExpressions

Partial Public Class frmSystems
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

End Class
