' Declares the controls and state of a Windows Forms form class. No methods appear here, so the
' behaviour must come from other parts of the partial class. Many fields are Public Shared, so one
' value exists for the whole type rather than one per form, and any code can read or change it
' through the class name. The instance fields hold drawing resources such as pens, matrices and
' bitmaps, plus flags. The shared fields hold bounds, text boxes, selected indices, decimals
' settings and final results.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing


Partial Public Class frmPlot1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This field is typed as the base Form, so members specific to frmPlot1 need a cast when
    ''' reached through it, and the one reference is shared by every instance.
    ''' </summary>
    Public Shared mfrm As Form

    ''' <summary>
    ''' Because these fields are WithEvents, any Handles clauses bound to them attach when a control
    ''' is assigned to the field and detach from the previous control when it is replaced.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabCommands As System.Windows.Forms.TabPage
    Friend WithEvents tabParameters As System.Windows.Forms.TabPage
    Friend WithEvents grpParameters As System.Windows.Forms.GroupBox
    Friend WithEvents grpIV As System.Windows.Forms.GroupBox
    Friend WithEvents tabSystem As System.Windows.Forms.TabPage
    Friend WithEvents tabWindow As System.Windows.Forms.TabPage
    Friend WithEvents chkF As System.Windows.Forms.CheckBox
    Friend WithEvents chkZ As System.Windows.Forms.CheckBox
    Friend WithEvents chkY As System.Windows.Forms.CheckBox
    Friend WithEvents chkX As System.Windows.Forms.CheckBox
    Friend WithEvents chkW As System.Windows.Forms.CheckBox
    Friend WithEvents chkV As System.Windows.Forms.CheckBox
    Friend WithEvents chkU As System.Windows.Forms.CheckBox

    Friend WithEvents btnPlotFT As System.Windows.Forms.Button
    Friend WithEvents btnSaveEnvironment As System.Windows.Forms.Button
    Friend WithEvents btnAcceptSystem As System.Windows.Forms.Button
    Friend WithEvents tabAuton As System.Windows.Forms.TabPage
    Friend WithEvents btnAbort As System.Windows.Forms.Button
    Friend WithEvents SmoothProgressBar1 As SPB.SmoothProgressBar

    Friend WithEvents btnRestore As System.Windows.Forms.Button
    Friend WithEvents btnPlot1 As System.Windows.Forms.Button
    Friend WithEvents btnT1toT0Again As System.Windows.Forms.Button
    Friend WithEvents btnBackwards1 As System.Windows.Forms.Button
    Friend WithEvents btnRefresh2 As System.Windows.Forms.Button
    Friend WithEvents btnTransfer As System.Windows.Forms.Button
    Friend WithEvents btnTransfer1 As System.Windows.Forms.Button
    Friend WithEvents pnlTabs As System.Windows.Forms.Panel
    ''' <summary>
    ''' Instance flags start False each time a new form is constructed, unlike the Shared fields,
    ''' which keep their values across instances.
    ''' </summary>
    Private mblnDeclinedWarning As Boolean
    Private mblnOKNow As Boolean
    Private mIsAutonomous As Boolean
    Private mblnCancelCalculating As Boolean
    Private global_show_coordinates As Boolean
    ''' <summary>
    ''' These bounds are Shared, so two open instances of the form read and overwrite the same four
    ''' values.
    ''' </summary>
    Public Shared global_XMax As Double
    Public Shared global_XMin As Double
    Public Shared global_YMax As Double
    Public Shared global_YMin As Double
    Private mPbmp As System.Drawing.Bitmap
    Private mblnRepaint As Boolean
    ''' <summary>
    ''' Matrix, Pen and Bitmap objects hold GDI+ handles and implement IDisposable, so replacing one
    ''' of these fields without disposing the old object keeps its handle alive until finalization.
    ''' </summary>
    Private mWorld1 As System.Drawing.Drawing2D.Matrix
    Private mWorld2 As System.Drawing.Drawing2D.Matrix
    Private SmoothingMode As System.Drawing.Drawing2D.SmoothingMode
    Private mPenAxis As Pen
    Private mPenDot As Pen
    Private mPenEuler As Pen
    Private mPenHeun As Pen
    Private mPenRK4 As Pen
    Private mPenExpression As Pen
    Private mPenSlope As Pen
    Public Shared mtxt_XMin As TextBox
    Public Shared mtxt_XMax As TextBox
    Public Shared mtxt_YMin As TextBox
    Public Shared mtxt_YMax As TextBox
    Private mblnTimeUsed As Boolean
    Public Shared mstrT0 As String
    Public Shared mstrT1 As String
    ''' <summary>
    ''' These arrays are Nothing until something assigns or ReDims them, so indexing them earlier
    ''' throws a NullReferenceException.
    ''' </summary>
    Private mstrVariables() As String
    Private mstrParameters() As String
    Public Shared mintXIndex As Integer
    Public Shared mintYIndex As Integer
    Private mgrid_x As Single
    Private mgrid_y As Single
    Public Shared mtxtUMin As System.Windows.Forms.TextBox
    Public Shared mtxtUMax As System.Windows.Forms.TextBox
    Public Shared mtxtVMin As System.Windows.Forms.TextBox
    Public Shared mtxtVMax As System.Windows.Forms.TextBox
    Public Shared mtxtWMin As System.Windows.Forms.TextBox
    Public Shared mtxtWMax As System.Windows.Forms.TextBox
    Public Shared mtxtXMin As System.Windows.Forms.TextBox
    Public Shared mtxtXMax As System.Windows.Forms.TextBox
    Public Shared mtxtYMin As System.Windows.Forms.TextBox
    Public Shared mtxtYMax As System.Windows.Forms.TextBox
    Public Shared mtxtZMin As System.Windows.Forms.TextBox
    Public Shared mtxtZMax As System.Windows.Forms.TextBox
    Public Shared mtxtTMin As System.Windows.Forms.TextBox
    Public Shared mtxtTMax As System.Windows.Forms.TextBox
    ''' <summary>
    ''' As Shared fields, these copies outlive any single form, so values stored before one instance
    ''' closes can still be read by the next one created.
    ''' </summary>
    Public Shared mPlot1WidthCopy As Integer
    Public Shared mPlot1HeightCopy As Integer
    Public Shared mDependentIndexCopy As Integer
    Public Shared mIndependentIndexCopy As Integer
    Public Shared mTabIndexCopy As Integer
    Public Shared mcboDecimalsCopy As Integer
    Public Shared mcboDirectionFieldXCopy As Integer
    Public Shared mcboDirectionFieldYCopy As Integer
    Public Shared mcboSolutionsHCopy As Integer
    Public Shared mcboSolutionsVCopy As Integer
    ''' <summary>
    ''' This copy is a Private instance field, unlike its Shared neighbours, so its value does not
    ''' carry over to a new instance of the form.
    ''' </summary>
    Private mrbtPlot1BoxCopy As Integer
    Public Shared mblnCoordinatesStateCopy As Boolean
    Public Shared mblnSameLengthCopy As Boolean
    Public Shared mblnVectorCopy As Boolean
    Private mstrXMouseCoordinate As String
    Private mstrYMouseCoordinate As String
    ''' <summary>
    ''' The array stays Nothing until assigned, and mFinalTime starts at 0.
    ''' </summary>
    Public Shared mFinalVariableValues() As Double
    Public Shared mFinalTime As Double
    Private WMin As Boolean
    Private myBitMap As Bitmap  ' bitmap for background
    Private mintMeClientRectangleHeight As Integer
    Private mintMeClientRectangleWidth As Integer
    Private mblnUpdateTWindow As Boolean
    ''' <summary>
    ''' In Visual Basic, the As String clause applies to both names in this declaration.
    ''' </summary>
    Private mstrForward, mstrBackward As String
    Private mblnPlotMultipleSolutions As Boolean
    Public Shared mblnHidePrintToPrinter As Boolean
    Public Shared mcboDecimals As System.Windows.Forms.ComboBox
    Private mintProgress As Integer
    Public Shared mSystem As strSystem
    Public Shared mExpression As EQParser
    ''' <summary>
    ''' As a Shared Integer, this count starts at 0 and is seen by every instance.
    ''' </summary>
    Public Shared global_number_of_steps As Integer
    'Declare a temporary bitmap to hold the BitBlt image
    Dim bmp As Bitmap
    ''' <summary>
    ''' This stays Nothing unless some part of the class creates the container, so code that
    ''' disposes it must check for Nothing first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

End Class
