#Region " Option Statements "
Option Strict Off
Option Explicit On
#End Region

#Region " Imports Statements "
Imports System.Drawing, SPB.Math, SPB.Math.DifferentialEquations, SPB.Math.Expressions, SPB.Math.Plotting
Imports SPB.Windows.Forms, System.Windows.Forms
#End Region

Partial Public Class frmPlot2
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

End Class
