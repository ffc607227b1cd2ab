Option Strict Off
Option Explicit On 
Imports System.text
Imports SPB
Partial Public Class frmPlot4
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region

End Class
