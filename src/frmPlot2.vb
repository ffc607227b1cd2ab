' Declares the state of a Windows Forms form that keeps two plot areas side by side: each area has
' its own X and Y bounds, bitmap, world transform matrix, axis label strings, step count and saved
' indexes, distinguished by the suffixes 1 and 2. Many members are Shared, so they hold one value
' for the whole type rather than one per open form, and they stay alive after a form instance
' closes. The WithEvents fields hold the menus, tabs, buttons, combo boxes, check boxes and text
' boxes, so event handlers can attach to them through Handles clauses. The System.Drawing.Imaging
' import lets imaging types be named without their namespace.
Imports System.Drawing.Imaging
Partial Public Class frmPlot2
    Inherits System.Windows.Forms.Form

    Dim mblnDeclinedWarning As Boolean
    Dim mblnStopPlotting As Boolean
    Dim mblnOKNow As Boolean
    Dim mIsAutonomous As Boolean
    Dim mblnCancelCalculating As Boolean ' used to signal when you press abort
    Dim global_show_coordinates As Boolean

    ''' <summary>
    ''' Shared and typed only as the base Form, so any code can read or replace it, but members
    ''' specific to this form need a cast.
    ''' </summary>
    Public Shared mfrm As Form

    ''' <summary>
    ''' Plot 1 and plot 2 each get their own X and Y range. A Double starts at 0, so until assigned
    ''' each Min equals its Max, and the span between them is zero. Nothing in these declarations
    ''' keeps Min below Max.
    ''' </summary>
    Public Shared global_XMax1 As Double
    Public Shared global_XMin1 As Double
    Public Shared global_YMax1 As Double
    Public Shared global_YMin1 As Double
    Public Shared global_XMax2 As Double
    Public Shared global_XMin2 As Double
    Public Shared global_YMax2 As Double
    Public Shared global_YMin2 As Double
    ''' <summary>
    ''' One off-screen bitmap per plot area. Each stays Nothing until assigned, and Bitmap is
    ''' IDisposable, so replacing one without disposing the old image leaves it to the finalizer.
    ''' </summary>
    Dim mPbmp1 As Bitmap
    Dim mPbmp2 As Bitmap
    Dim mstrPlot1LowerLabel As String
    Dim mstrPlot1LeftLabel As String
    Dim mstrPlot2LowerLabel As String
    Dim mstrPlot2LeftLabel As String
    Dim mblnRepaint As Boolean
    ''' <summary>
    ''' One transform per plot area, kept apart so each plot can map its own range independently.
    ''' Matrix is IDisposable and starts as Nothing.
    ''' </summary>
    Dim mWorld1 As System.Drawing.Drawing2D.Matrix
    Dim mWorld2 As System.Drawing.Drawing2D.Matrix
    ''' <summary>
    ''' The field has the same name as its enum type, so inside this class an unqualified
    ''' SmoothingMode names the field. The type therefore has to be written fully qualified, as it
    ''' is here.
    ''' </summary>
    Dim SmoothingMode As System.Drawing.Drawing2D.SmoothingMode

    ''' <summary>
    ''' One pen per drawing role, each starting as Nothing. Pen is IDisposable, so a pen that is
    ''' replaced should be disposed first.
    ''' </summary>
    Dim mPenAxis As Pen
    Dim mPenDot As Pen
    Dim mPenEuler As Pen
    Dim mPenHeun As Pen
    Dim mPenRK4 As Pen
    Dim mPenExpression As Pen
    Dim mPenSlope As Pen
    ''' <summary>
    ''' These TextBox references are Shared, so there is one slot for the whole type. If more than
    ''' one instance of the form assigns them, the last assignment wins, and code in other instances
    ''' then reads that instance's boxes.
    ''' </summary>
    Public Shared mtxt_XMin1 As TextBox
    Public Shared mtxt_XMax1 As TextBox
    Public Shared mtxt_YMin1 As TextBox
    Public Shared mtxt_YMax1 As TextBox
    Public Shared mtxt_XMin2 As TextBox
    Public Shared mtxt_XMax2 As TextBox
    Public Shared mtxt_YMin2 As TextBox
    Public Shared mtxt_YMax2 As TextBox
    Dim mblnTimeUsed1 As Boolean
    ''' <summary>
    ''' Shared strings, so their values outlive a closed form and can be read without an instance.
    ''' </summary>
    Public Shared mstrT0 As String
    Public Shared mstrT1 As String
    ''' <summary>
    ''' Both arrays are Nothing until allocated, so indexing or asking Length before then throws.
    ''' </summary>
    Dim mstrVariables() As String
    Dim mstrParameters() As String
    ''' <summary>
    ''' Index pairs for plot 1 and plot 2. They start at 0, which is also a valid first index into
    ''' any zero-based array, so an index that was never set cannot be spotted by a range check
    ''' alone.
    ''' </summary>
    Public Shared mintXIndex1 As Integer
    Public Shared mintYIndex1 As Integer
    Public Shared mintXIndex2 As Integer
    Public Shared mintYIndex2 As Integer
    ''' <summary>
    ''' Single rather than Double, so values copied from the Double bounds above lose precision.
    ''' </summary>
    Dim mgrid_x As Single
    Dim mgrid_y As Single
    ''' <summary>
    ''' More Shared TextBox slots, with the same last-assignment-wins rule as the plot range boxes.
    ''' </summary>
    Public Shared mtxtUMin As TextBox
    Public Shared mtxtUMax As TextBox
    Public Shared mtxtVMin As TextBox
    Public Shared mtxtVMax As TextBox
    Public Shared mtxtWMin As TextBox
    Public Shared mtxtWMax As TextBox


    Public Shared mtxtXMin As TextBox
    Public Shared mtxtXMax As TextBox
    Public Shared mtxtYMin As TextBox
    Public Shared mtxtYMax As TextBox
    Public Shared mtxtZMin As TextBox
    Public Shared mtxtZMax As TextBox
    Public Shared mtxtTMin As TextBox
    Public Shared mtxtTMax As TextBox


    ''' <summary>
    ''' Shared copies of sizes, selected indexes and a tab index. Because they are Shared, they
    ''' survive the form being closed and can be read back when a new instance opens.
    ''' </summary>
    Public Shared mPlot1WidthCopy As Integer
    Public Shared mPlot1HeightCopy As Integer
    Public Shared mTabIndexCopy As Integer
    Public Shared mcboDecimalsCopy As Integer
    Public Shared mcboDirectionFieldXCopy As Integer
    Public Shared mcboDirectionFieldYCopy As Integer
    Public Shared mcboSolutionsHCopy As Integer
    Public Shared mcboSolutionsVCopy As Integer
    ''' <summary>
    ''' Unlike the Shared copies above, these instance copies are lost when the form instance is
    ''' disposed.
    ''' </summary>
    Dim mDependentIndexCopy1 As Integer
    Dim mIndependentIndexCopy1 As Integer
    Dim mDependentIndexCopy2 As Integer
    Dim mIndependentIndexCopy2 As Integer
    Dim mblnInPlot1 As Boolean
    Dim mblnInPlot2 As Boolean
    Dim mrbtPlot1BoxCopy As Integer
    ''' <summary>
    ''' Shared Boolean copies that start as False until some code stores a state into them.
    ''' </summary>
    Public Shared mblnCoordinatesStateCopy As Boolean
    Public Shared mblnSameLengthCopy As Boolean
    Public Shared mblnVectorCopy As Boolean
    ''' <summary>
    ''' Mouse coordinate text for each plot area. Each string starts as Nothing rather than an empty
    ''' string.
    ''' </summary>
    Dim mstrXMouseCoordinate1 As String
    Dim mstrYMouseCoordinate1 As String
    Dim mstrXMouseCoordinate2 As String
    Dim mstrYMouseCoordinate2 As String

    ''' <summary>
    ''' Shared array that is Nothing until assigned, and one final time per plot area.
    ''' </summary>
    Public Shared mFinalVariableValues() As Double
    Public Shared mFinalTime1 As Double
    Public Shared mFinalTime2 As Double
    ''' <summary>
    ''' Named like a bound but declared Boolean, and it starts as False.
    ''' </summary>
    Dim WMin As Boolean
    Dim myBitMap As Bitmap

    ''' <summary>
    ''' Cached client-area height and width, both 0 until they are stored.
    ''' </summary>
    Dim mintMeClientRectangleHeight As Integer
    Dim mintMeClientRectangleWidth As Integer
    Dim mblnUpdateTWindow As Boolean
    Dim mstrForward As String          ' string to display forward infinity
    Dim mstrBackward As String         ' string to display backwards infinity
    Dim mblnPlotMultipleSolutions As Boolean
    Public Shared mblnHidePrintToPrinter As Boolean
    Dim mintProgress As Integer

    ''' <summary>
    ''' The type is nested inside frmPlot2, and the single Shared value is common to every instance.
    ''' </summary>
    Public Shared mSystem As frmPlot2.strSystem
    ''' <summary>
    ''' One parser instance shared by the whole type, Nothing until assigned.
    ''' </summary>
    Public Shared mExpression As EQParser
    ''' <summary>
    ''' Step counts kept separately for plot 1 and plot 2, both 0 until set.
    ''' </summary>
    Public Shared global_number_of_steps1 As Integer
    Public Shared global_number_of_steps2 As Integer
    Dim mintPlotHeight As Integer
    Dim mintPlotWidth As Integer


    ''' <summary>
    ''' An IContainer lets the components added to it be disposed together through a single call.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Dim bmp As Bitmap

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses receive these controls' events. Assigning a new
    ''' object to such a field moves those handlers from the old object to the new one.
    ''' </summary>
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSelectAndPlot As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMultipleSolutions As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMultipleSolutionsH As System.Windows.Forms.MenuItem
    Friend WithEvents mnuShowCoordinates As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDirectionField As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewInitialPoint As System.Windows.Forms.MenuItem
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents txtS As System.Windows.Forms.TextBox
    Friend WithEvents mnuPlotEuler As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPlotHeun As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPlotRK4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRefresh As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPlotFt As System.Windows.Forms.MenuItem
    Friend WithEvents mnuContinuePlot As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPlotInitial As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBackwards As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReinitialize As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGoToCommandTab As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGoToParametersTab As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGoToSystemTab As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGoToWindowTab As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSaveEnvironment As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSlope As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' tabAuton is one of five TabPage fields in this list, alongside tabCommands, tabParameters,
    ''' tabSystem and tabWindow.
    ''' </summary>
    Friend WithEvents tabAuton As System.Windows.Forms.TabPage
    Friend WithEvents mnuGoToAutonomousTab As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Unlike the check boxes below that carry the same cbo prefix, these are real ComboBox
    ''' controls.
    ''' </summary>
    Friend WithEvents cboDirectionFieldX As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents cboDirectionFieldY As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents cboSolutionsV As System.Windows.Forms.ComboBox
    Friend WithEvents cboSolutionsH As System.Windows.Forms.ComboBox
    Friend WithEvents mnuShowODEs As System.Windows.Forms.MenuItem
    Friend WithEvents btnDirectionField As System.Windows.Forms.Button
    Friend WithEvents btnMultipleSolutions As System.Windows.Forms.Button
    Friend WithEvents btnMultipleSolutionsH As System.Windows.Forms.Button
    ''' <summary>
    ''' Despite the cbo prefix this is a CheckBox, so its state is read through Checked, not
    ''' SelectedIndex. The same holds for cboVector, cboShowInit and cboPlotForwardAndBackward.
    ''' </summary>
    Friend WithEvents cboSameLength As System.Windows.Forms.CheckBox
    Friend WithEvents btnRestore As System.Windows.Forms.Button
    Friend WithEvents cboVector As System.Windows.Forms.CheckBox
    Friend WithEvents mnuCenterScreen As System.Windows.Forms.MenuItem
    Friend WithEvents cboShowInit As System.Windows.Forms.CheckBox
    Friend WithEvents lblTimeDirection As System.Windows.Forms.Label
    Friend WithEvents lblNumberVertical As System.Windows.Forms.Label
    Friend WithEvents lblNumberHorizontal As System.Windows.Forms.Label
    Friend WithEvents btnRefresh1 As System.Windows.Forms.Button
    Friend WithEvents cboPlotForwardAndBackward As System.Windows.Forms.CheckBox
    Friend WithEvents btnPlot1 As System.Windows.Forms.Button
    Friend WithEvents btnT1toT0Again As System.Windows.Forms.Button
    Friend WithEvents btnBackwards1 As System.Windows.Forms.Button
    Friend WithEvents btnRefresh2 As System.Windows.Forms.Button
    ''' <summary>
    ''' ContextMenu and MenuItem are the older Windows Forms menu classes, not the ToolStrip-based
    ''' ones.
    ''' </summary>
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtU As System.Windows.Forms.TextBox
    Friend WithEvents txtV As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtW As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtWDot As System.Windows.Forms.TextBox
    Friend WithEvents txtX As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtXDot As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtY As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtYDot As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtZ As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtZDot As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtT0 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtT1 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtFt As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    ''' <summary>
    ''' The container for the five TabPage fields declared in this list.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    ''' <summary>
    ''' One CheckBox per letter, from chkU through chkZ, among the tab controls.
    ''' </summary>
    Friend WithEvents chkU As System.Windows.Forms.CheckBox
    Friend WithEvents tabCommands As System.Windows.Forms.TabPage
    Friend WithEvents tabParameters As System.Windows.Forms.TabPage
    Friend WithEvents grpParameters As System.Windows.Forms.GroupBox
    Friend WithEvents txtR As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents txtQ As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents txtJ As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtI As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtH As System.Windows.Forms.TextBox
    Friend WithEvents chkV As System.Windows.Forms.CheckBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txtP As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtO As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtN As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtM As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtL As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtK As System.Windows.Forms.TextBox
    Friend WithEvents chkW As System.Windows.Forms.CheckBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtG As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtF As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtD As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtC As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtB As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtA As System.Windows.Forms.TextBox
    Friend WithEvents chkX As System.Windows.Forms.CheckBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents grpIV As System.Windows.Forms.GroupBox
    Friend WithEvents tabSystem As System.Windows.Forms.TabPage
    Friend WithEvents tabWindow As System.Windows.Forms.TabPage
    Friend WithEvents chkF As System.Windows.Forms.CheckBox
    Friend WithEvents chkZ As System.Windows.Forms.CheckBox
    Friend WithEvents chkY As System.Windows.Forms.CheckBox
End Class
