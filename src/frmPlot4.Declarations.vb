' Declares the fields, constructor and disposal for the frmPlot4 form. The shared text boxes,
' equation parsers and variable and parameter arrays belong to the class, so all frmPlot4
' instances share them. The zoom stacks, the per-form text box arrays and the font belong to each
' instance.
#Region " Imports "
#End Region

Partial Public Class frmPlot4
    Inherits System.Windows.Forms.Form
#Region " Global Variable Declarations "

    ''' <summary>
    ''' These are created once, when the class initializes, not once per form, and this code places
    ''' none of them on a form.
    ''' </summary>
    Public Shared mtxtUMinCopy As New TextBox
    Public Shared mtxtUMaxCopy As New TextBox
    Public Shared mtxtVMinCopy As New TextBox
    Public Shared mtxtVMaxCopy As New TextBox
    Public Shared mtxtWMinCopy As New TextBox
    Public Shared mtxtWMaxCopy As New TextBox
    Public Shared mtxtXMinCopy As New TextBox
    Public Shared mtxtXMaxCopy As New TextBox
    Public Shared mtxtYMinCopy As New TextBox
    Public Shared mtxtYMaxCopy As New TextBox
    Public Shared mtxtZMinCopy As New TextBox
    Public Shared mtxtZMaxCopy As New TextBox
    Public Shared mtxtTMinCopy As New TextBox
    Public Shared mtxtTMaxCopy As New TextBox

    ''' <summary>
    ''' VB array bounds are upper indices, so this holds 7 parsers, indices 0 to 6.
    ''' </summary>
    Public Shared mEquation(6) As EQParser            ' System equations dU/dt,dV/dt,...
    ''' <summary>
    ''' 6 boxes, indices 0 to 5, one for each of U through Z.
    ''' </summary>
    Public Shared mtxtVariable(5) As TextBox              ' U,V,W,X,Y,Z
    ''' <summary>
    ''' 20 boxes, indices 0 to 19.
    ''' </summary>
    Public Shared mtxtParameter(19) As TextBox            ' A,B,C,...
#End Region
#Region " Tabbed Control "

#End Region

    Public Sub New()

        ' The base form must be constructed before InitializeComponent creates and attaches the
        ' designer controls.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on explicit disposal, while the base call below
        ' runs in either case.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Zoom Variables "
    'Variables for Zoom Function
    '#######################################################################
    Dim _PlotToolTip As New ToolTip
    ''' <summary>
    ''' Each form instance has its own copies, one per axis bound, in an unsuffixed set and sets
    ''' suffixed 1 to 4.
    ''' </summary>
    Dim stkXmin As New clsStack
    Dim stkXmax As New clsStack
    Dim stkYmin As New clsStack
    Dim stkYmax As New clsStack
    Dim stkPlot As New clsStack
    Dim stkXmin1 As New clsStack
    Dim stkXmax1 As New clsStack
    Dim stkYmin1 As New clsStack
    Dim stkYmax1 As New clsStack
    Dim stkXmin2 As New clsStack
    Dim stkXmax2 As New clsStack
    Dim stkYmin2 As New clsStack
    Dim stkYmax2 As New clsStack
    Dim stkXmin3 As New clsStack
    Dim stkXmax3 As New clsStack
    Dim stkYmin3 As New clsStack
    Dim stkYmax3 As New clsStack
    Dim stkXmin4 As New clsStack
    Dim stkXmax4 As New clsStack
    Dim stkYmin4 As New clsStack
    Dim stkYmax4 As New clsStack
    ''' <summary>
    ''' Each of these three arrays holds 9 boxes, indices 0 to 8.
    ''' </summary>
    Dim mtxtInitial(8) As TextBox   'Initial conditions (X(0),Y(0),Z(0))
    Dim mtxtMin(8) As TextBox
    Dim mtxtMax(8) As TextBox
    Dim mstrFont As New Font("Ariel", 9, FontStyle.Bold)     'Font for drawing
    '#######################################################################
#End Region

End Class
