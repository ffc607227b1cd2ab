' Declares the plotting form's state: range text boxes and equation parsers shared by the whole
' class, plus per-instance zoom-history stacks and input text box arrays. The constructor builds
' the designer layout, and Dispose releases held components before the base form.
#Region "Imports Statements"

Imports System
Imports System.Data.Odbc
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Windows.Forms
Imports SPB

#End Region

Partial Public Class frmPlot2
	Inherits Form
#Region "Class Declarations"

    'Public Declarations.
    Public Shared mtxtUMinCopy As TextBox = New TextBox
    Public Shared mtxtUMaxCopy As TextBox = New TextBox
    Public Shared mtxtVMinCopy As TextBox = New TextBox
    Public Shared mtxtVMaxCopy As TextBox = New TextBox
    Public Shared mtxtWMinCopy As TextBox = New TextBox
    Public Shared mtxtWMaxCopy As TextBox = New TextBox
    Public Shared mtxtXMinCopy As TextBox = New TextBox
    Public Shared mtxtXMaxCopy As TextBox = New TextBox
    Public Shared mtxtYMinCopy As TextBox = New TextBox
    Public Shared mtxtYMaxCopy As TextBox = New TextBox
    Public Shared mtxtZMinCopy As TextBox = New TextBox
    Public Shared mtxtZMaxCopy As TextBox = New TextBox
    Public Shared mtxtTMinCopy As TextBox = New TextBox
    Public Shared mtxtTMaxCopy As TextBox = New TextBox
    ''' <summary>
    ''' A Visual Basic array bound is its last index, so this array has seven slots (0 to 6), the
    ''' variable array six and the parameter array twenty; each slot stays Nothing until assigned.
    ''' </summary>
    Public Shared mEquation(6) As EQParser
    Public Shared mtxtVariable(5) As TextBox
    Public Shared mtxtParameter(19) As TextBox
#End Region


#Region "Component Declarations"
#End Region

    Dim _PlotToolTip As ToolTip = New ToolTip

    '
    ' State holders for zoom in/back operations
    '
    Dim stkXmin As clsStack = New clsStack
    Dim stkXmax As clsStack = New clsStack
    Dim stkYmin As clsStack = New clsStack
    Dim stkYmax As clsStack = New clsStack
    Dim stkPlot As clsStack = New clsStack
    '
    ' State holders for the single tab zoom in/back operations
    '
    Dim stkXmin1 As clsStack = New clsStack
    Dim stkXmax1 As clsStack = New clsStack
    Dim stkYmin1 As clsStack = New clsStack
    Dim stkYmax1 As clsStack = New clsStack
    '
    ' State holders for the double tab zoom in/back operations
    '
    Dim stkXmin2 As clsStack = New clsStack
    Dim stkXmax2 As clsStack = New clsStack
    Dim stkYmin2 As clsStack = New clsStack
    Dim stkYmax2 As clsStack = New clsStack

    ''' <summary>
    ''' Bound 8 gives nine slots each (0 to 8), all Nothing until filled; unlike the shared arrays
    ''' above, each form instance has its own.
    ''' </summary>
    Public mtxtInitial(8) As TextBox
    Public mtxtMin(8) As TextBox
    Public mtxtMax(8) As TextBox

    '
    ' Font Modifier
    '
    Dim mstrFont As Font = New Font("Ariel", 9, FontStyle.Bold)

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only on an explicit Dispose, not during finalization, when
        ' they may already be collected.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both cases so the form's own window resources are still freed.
        MyBase.Dispose(disposing)
    End Sub
End Class
