Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports System.Drawing
Imports System
Imports Formulator
Imports System.Diagnostics.Debug
Imports System.Math
Imports SPB.Registry

Partial Public Class frmPlot1
	Inherits System.Windows.Forms.Form

    'Tooltips
    Dim _PlotToolTip As New ToolTip()

    ''' <summary>
    ''' The four bounds sit on separate stacks, so each zoom step has to push all four together and
    ''' going back has to pop all four, or the restored window mixes bounds from different steps.
    ''' </summary>
    Private stkXmin As New clsStack                    'Set up xmin stack
    Private stkXmax As New clsStack                    'Set up xmax stack
    Private stkYmin As New clsStack                    'Set up ymin stack
    Private stkYmax As New clsStack                    'Set up ymax stack

    ''' <summary>
    ''' Shared fields belong to the type rather than to a form, so every open frmPlot1 reads and
    ''' writes the same parsers and textboxes. The declared bound is the top index, so this holds
    ''' seven entries, 0 through 6.
    ''' </summary>
    Public Shared mEquation(6) As EQParser
    ''' <summary>
    ''' Six slots, 0 through 5, one per listed variable.
    ''' </summary>
    Public Shared mtxtVariable(5) As System.Windows.Forms.TextBox                   'X, Y, Z, W, U, and V Textboxes
    ''' <summary>
    ''' Twenty slots, 0 through 19.
    ''' </summary>
    Public Shared mtxtParameter(19) As System.Windows.Forms.TextBox       'Parameter counters may  be on different forms
    ''' <summary>
    ''' Each of these three arrays has nine slots, 0 through 8, and unlike the arrays above they
    ''' belong to a single form.
    ''' </summary>
    Private mtxtInitial(8) As System.Windows.Forms.TextBox
    Private mtxtMin(8) As System.Windows.Forms.TextBox
    Private mtxtMax(8) As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Being Shared, each of these copies exists once for the type and persists across form
    ''' instances.
    ''' </summary>
    Public Shared mtxtUMinCopy As New System.Windows.Forms.TextBox
    Public Shared mtxtUMaxCopy As New System.Windows.Forms.TextBox
    Public Shared mtxtVMinCopy As New System.Windows.Forms.TextBox
    Public Shared mtxtVMaxCopy As New System.Windows.Forms.TextBox
    Public Shared mtxtWMinCopy As New System.Windows.Forms.TextBox
    Public Shared mtxtWMaxCopy As New System.Windows.Forms.TextBox
    Public Shared mtxtXMinCopy As New System.Windows.Forms.TextBox
    Public Shared mtxtXMaxCopy As New System.Windows.Forms.TextBox
    Public Shared mtxtYMinCopy As New System.Windows.Forms.TextBox
    Public Shared mtxtYMaxCopy As New System.Windows.Forms.TextBox
    Public Shared mtxtZMinCopy As New System.Windows.Forms.TextBox
    Public Shared mtxtZMaxCopy As New System.Windows.Forms.TextBox
    Public Shared mtxtTMinCopy As New System.Windows.Forms.TextBox
    Public Shared mtxtTMaxCopy As New System.Windows.Forms.TextBox

    Private mclsPro As New clsPRO             'Programming Button Handler
    Private mstrFont As New Drawing.Font("Ariel", 9, FontStyle.Bold)

#Region " Windows Form Designer generated code "

	Public Sub New()
		' The base Form constructor runs first. The designer call that follows creates and places
		' every control, so no control field may be used before it.
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		' Contained components are released only on an explicit Dispose, because on the finalizer
		' path (False) they may already be collected.
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		' This runs on both paths so the base form still frees its window handle.
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer

#End Region

End Class
