' Adds a picture box field to the frmPlot1 form, with Option Strict Off allowing late binding.
Option Strict Off
Option Explicit On 
Imports System.Math
Partial Public Class frmPlot1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets methods with Handles pboPlot clauses receive its events.
    ''' </summary>
    Private WithEvents pboPlot As System.Windows.Forms.PictureBox
End Class
