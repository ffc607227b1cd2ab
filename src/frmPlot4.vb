' Declares the state of a form that manages four plots; this part holds only fields and control
' references, which the rest of the partial class reads and writes. Each of the four plots gets
' its own parallel set of window bounds, bitmap, transform matrix, axis labels, variable indexes,
' step count and final time, so a change that affects one plot usually needs the matching field
' for the other three. Fields marked Shared hold one value for the type rather than one per form,
' so every instance and any outside code see the same window bounds, text boxes and system. Until
' assigned, Booleans start False, numbers start at zero and object references start as Nothing.
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports SPB

Partial Public Class frmPlot4
    Inherits System.Windows.Forms.Form

    'Create the bitmap to copy the screen to
    Dim bmp As Bitmap

    ''' <summary>
    ''' One Form reference stored on the type itself, so any code can reach it as frmPlot4.mfrm
    ''' without holding an instance; it is Nothing until some code assigns it, and each new
    ''' assignment replaces the form that every reader sees.
    ''' </summary>
    Public Shared mfrm As System.Windows.Forms.Form

    ''' <summary>
    ''' The comment block after these six flags describes them in the same order they are declared,
    ''' from the warning flag down to the autonomous flag; all six start as False, so each state
    ''' they record is off until code turns it on.
    ''' </summary>
    Private mblnDeclinedWarning As Boolean
    Private mblnStopPlotting As Boolean
    Private mblnFocusStepSize As Boolean
    Private mblnFocusT1 As Boolean
    Private mblnOKNow As Boolean
    Private mIsAutonomous As Boolean
    'Whether to decline the warning that x and y increments are
    ' different in the inputting ranges tab
    'Whether to stop plotting after a time period

    'Whether the step size has focus on the system tab

    'Whether the final time has focus

    'Whether the value input in time on the windows tab is valid so far

    'Whether the system is autonomous
    Private mblnCancelCalculating As Boolean
    'Whether to cancel calculating the solutions
    ' of the current problem and plot only the initial
    'value of the current problem

    Private global_show_coordinates As Boolean 'Whether to show the coordinates of the mouse

    ''' <summary>
    ''' Being Public Shared, plot 1's window bounds can be changed from any code, not only this
    ''' form, and every open instance reads the same four numbers. All start at 0.0, so XMax1 -
    ''' XMin1 and YMax1 - YMin1 are both 0 until real bounds are stored.
    ''' </summary>
    Public Shared global_XMax1 As Double
    Public Shared global_XMin1 As Double
    Public Shared global_YMax1 As Double 'Global variables for the window in plot 1
    Public Shared global_YMin1 As Double

    ''' <summary>
    ''' Plot 2 keeps its own bounds, separate from plot 1, so setting plot 1's window leaves these
    ''' untouched; the same zero start applies.
    ''' </summary>
    Public Shared global_XMax2 As Double
    Public Shared global_XMin2 As Double
    Public Shared global_YMax2 As Double 'Global variables for the window in plot 2
    Public Shared global_YMin2 As Double

    ''' <summary>
    ''' Plot 3's bounds follow the same pattern, so any change to how one plot's window fields are
    ''' used has to be repeated for the sibling groups.
    ''' </summary>
    Public Shared global_XMax3 As Double
    Public Shared global_XMin3 As Double
    Public Shared global_YMax3 As Double 'Global variables for the window in plot 3
    Public Shared global_YMin3 As Double

    ''' <summary>
    ''' Plot 4 is the last of four parallel sets; the bounds are separate named fields rather than
    ''' an array, so code that handles every plot has to name each set explicitly.
    ''' </summary>
    Public Shared global_XMax4 As Double
    Public Shared global_XMin4 As Double
    Public Shared global_YMax4 As Double 'Global variables for the window in plot 4
    Public Shared global_YMin4 As Double

    ' Variables for PBOX 1
    Private mPbmp1 As System.Drawing.Bitmap
    ' Variables for PBOX 2
    Private mPbmp2 As System.Drawing.Bitmap
    ' Variables for PBOX 3
    Private mPbmp3 As System.Drawing.Bitmap
    ' Variables for PBOX 4
    Private mPbmp4 As System.Drawing.Bitmap

    ''' <summary>
    ''' Axis label text for each plot, one string for the lower edge and one for the left edge. As
    ''' String fields they start as Nothing, so calling an instance method such as Length on one
    ''' before assignment raises NullReferenceException, while VB operators such as = treat Nothing
    ''' like an empty string.
    ''' </summary>
    Private mstrPlot1LowerLabel As String
    Private mstrPlot1LeftLabel As String
    Private mstrPlot2LowerLabel As String
    Private mstrPlot2LeftLabel As String
    Private mstrPlot3LowerLabel As String
    Private mstrPlot3LeftLabel As String
    Private mstrPlot4LowerLabel As String
    Private mstrPlot4LeftLabel As String

    ''' <summary>
    ''' A single repaint flag serves the whole form, unlike most per-plot state here, which is kept
    ''' in four copies.
    ''' </summary>
    Private mblnRepaint As Boolean

    ''' <summary>
    ''' One Matrix per plot, each Nothing until created; a Matrix wraps a GDI+ object and implements
    ''' IDisposable.
    ''' </summary>
    Private mWorld1 As System.Drawing.Drawing2D.Matrix
    Private mWorld2 As System.Drawing.Drawing2D.Matrix
    Private mWorld3 As System.Drawing.Drawing2D.Matrix
    Private mWorld4 As System.Drawing.Drawing2D.Matrix

    ''' <summary>
    ''' Holds one smoothing setting for the form; until assigned it carries the enum member whose
    ''' value is 0.
    ''' </summary>
    Private SmoothingMode As System.Drawing.Drawing2D.SmoothingMode

    ''' <summary>
    ''' Seven pens, each Nothing until created; Pen implements IDisposable and holds a GDI+ handle
    ''' for as long as it lives.
    ''' </summary>
    Private mPenAxis As System.Drawing.Pen
    Private mPenDot As System.Drawing.Pen
    Private mPenEuler As System.Drawing.Pen
    Private mPenHeun As System.Drawing.Pen
    Private mPenRK4 As System.Drawing.Pen
    Private mPenExpression As System.Drawing.Pen
    Private mPenSlope As System.Drawing.Pen

    ' Common TextBox references to the constrainted textboxes
    Public Shared mtxt_XMin1 As TextBox
    ''' <summary>
    ''' Shared references to text boxes: the controls belong to one form instance, so if another
    ''' instance assigns these fields, every reader switches to that form's boxes. The X and Y
    ''' min/max boxes come in four groups, one per plot, matching the four Shared window-bound
    ''' groups above.
    ''' </summary>
    Public Shared mtxt_XMax1 As TextBox
    Public Shared mtxt_YMin1 As TextBox
    Public Shared mtxt_YMax1 As TextBox

    Public Shared mtxt_XMin2 As TextBox
    ''' <summary>
    ''' Plot 2's boxes; like plot 1's, all four are Nothing until assigned.
    ''' </summary>
    Public Shared mtxt_XMax2 As TextBox
    Public Shared mtxt_YMin2 As TextBox
    Public Shared mtxt_YMax2 As TextBox

    Public Shared mtxt_XMin3 As TextBox
    ''' <summary>
    ''' Plot 3's boxes, following the same Shared pattern.
    ''' </summary>
    Public Shared mtxt_XMax3 As TextBox
    Public Shared mtxt_YMin3 As TextBox
    Public Shared mtxt_YMax3 As TextBox

    Public Shared mtxt_XMin4 As TextBox
    ''' <summary>
    ''' Plot 4's boxes close the four groups of sixteen per-plot text box references.
    ''' </summary>
    Public Shared mtxt_XMax4 As TextBox
    Public Shared mtxt_YMin4 As TextBox
    Public Shared mtxt_YMax4 As TextBox

    'Variables to save the window a user has already visited


    Private mblnTimeUsed1 As Boolean

    ''' <summary>
    ''' Start and final time are kept as text and Shared across instances; both are Nothing until
    ''' set, and any number they stand for has to be parsed by the code that reads them.
    ''' </summary>
    Public Shared mstrT0 As String
    Public Shared mstrT1 As String

    ''' <summary>
    ''' Arrays declared without bounds, so each is Nothing until assigned or sized with ReDim;
    ''' reading Length or an element before that throws NullReferenceException.
    ''' </summary>
    Private mstrVariables() As String
    Private mstrParameters() As String

    ' Global values of the current indexes that show the variables
    '   depending on their cbo selector on the Windows tab in the
    '   cbo_variables_X/Y/X2/Y2 panels.

    Public Shared mintXIndex1 As Integer
    ''' <summary>
    ''' Index pairs for the four plots all start at 0, which as an index into a zero-based list
    ''' selects the first entry, so an unassigned pair picks the first item for both X and Y.
    ''' </summary>
    Public Shared mintYIndex1 As Integer

    Public Shared mintXIndex2 As Integer
    Public Shared mintYIndex2 As Integer

    Public Shared mintXIndex3 As Integer
    Public Shared mintYIndex3 As Integer

    Public Shared mintXIndex4 As Integer
    Public Shared mintYIndex4 As Integer

    'For changing the colors of the textboxes in the handle error code

    Private mgrid_x As Single
    ''' <summary>
    ''' Grid spacing is stored as Single, which carries about seven significant digits, fewer than
    ''' the Double fields used for window bounds.
    ''' </summary>
    Private mgrid_y As Single

    'Variables to store all the colum minimums and maximums for the system
    Public Shared mtxtUMin As TextBox
    ''' <summary>
    ''' Seven Min/Max text box pairs, one each for U, V, W, X, Y, Z and T, fourteen references in
    ''' all; like the per-plot boxes above they are Shared, so they point at one form's controls at
    ''' a time.
    ''' </summary>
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


    'Varibles to save drawing information
    Public Shared mPlot1WidthCopy As Integer
    ''' <summary>
    ''' Saved Integer copies of sizes and selections, Shared so they outlive any one form instance;
    ''' each is 0 until a copy is stored, which as a combo box index would select the first item.
    ''' </summary>
    Public Shared mPlot1HeightCopy As Integer
    Public Shared mTabIndexCopy As Integer
    Public Shared mcboDecimalsCopy As Integer
    Public Shared mcboDirectionFieldXCopy As Integer
    Public Shared mcboDirectionFieldYCopy As Integer
    Public Shared mcboSolutionsHCopy As Integer
    Public Shared mcboSolutionsVCopy As Integer
    ''' <summary>
    ''' Unlike the Shared copies above, these per-plot index copies are Private and belong to each
    ''' form instance, so they go away with the form.
    ''' </summary>
    Private mDependentIndexCopy1 As Integer
    Private mIndependentIndexCopy1 As Integer
    Private mDependentIndexCopy2 As Integer
    Private mIndependentIndexCopy2 As Integer
    Private mDependentIndexCopy3 As Integer
    Private mIndependentIndexCopy3 As Integer
    Private mDependentIndexCopy4 As Integer
    Private mIndependentIndexCopy4 As Integer
    ''' <summary>
    ''' One flag per plot, all False at start, so no plot counts as entered until code sets its
    ''' flag.
    ''' </summary>
    Private mblnInPlot1 As Boolean
    Private mblnInPlot2 As Boolean
    Private mblnInPlot3 As Boolean
    Private mblnInPlot4 As Boolean
    ''' <summary>
    ''' A single per-instance Integer copy, starting at 0.
    ''' </summary>
    Private mrbtPlot1BoxCopy As Integer

    ''' <summary>
    ''' Shared Boolean copies that stay False until a value is stored, and are seen by every form
    ''' instance.
    ''' </summary>
    Public Shared mblnCoordinatesStateCopy As Boolean
    Public Shared mblnSameLengthCopy As Boolean
    Public Shared mblnVectorCopy As Boolean
    Public Shared mblnUpCopy As Boolean

    ''' <summary>
    ''' Mouse coordinate text per plot, one X and one Y string each, all Nothing until assigned.
    ''' </summary>
    Private mstrXMouseCoordinate1 As String
    Private mstrYMouseCoordinate1 As String
    Private mstrXMouseCoordinate2 As String
    Private mstrYMouseCoordinate2 As String
    Private mstrXMouseCoordinate3 As String
    Private mstrYMouseCoordinate3 As String
    Private mstrXMouseCoordinate4 As String
    Private mstrYMouseCoordinate4 As String

    ' Values showing the final time up or down for
    '   Plot Initial Solutions,
    '   Continue Plot,
    '   Plot Direction Field and
    '   Plot both ways
    Public Shared mFinalVariableValues() As Double
    ''' <summary>
    ''' Per-plot final times are Double and Shared and start at 0.0; the array declared just above
    ''' has no bounds, so it stays Nothing until assigned.
    ''' </summary>
    Public Shared mFinalTime1 As Double
    Public Shared mFinalTime2 As Double
    Public Shared mFinalTime3 As Double
    Public Shared mFinalTime4 As Double

    'Whether the last time the frmPlot window was ordered from was the WMin
    ' tool tip
    Private WMin As Boolean

    'Bitmap to save the screen to
    Private myBitMap As System.Drawing.Bitmap

    'Store the height of the current plot-window
    Private mintMeClientRectangleHeight As Integer

    'Store the width of the current plot-window
    Private mintMeClientRectangleWidth As Integer

    'Whether to update the T window automatically
    ' according to the state of the check box
    ' beside the window arguments
    Private mblnUpdateTWindow As Boolean

    'The text shown on the display tab for plotting forward
    Private mstrForward As String

    'The text shown on the display tab for plotting backward
    Private mstrBackward As String

    'Set to true if we want multiple solutions plotted in a single plot
    Private mblnPlotMultipleSolutions As Boolean
    'Are we printing to a printer? If so, then we hide the "print to printer"
    ' button because we are now on the printer dialog window.
    Public Shared mblnHidePrintToPrinter As Boolean

    'Text showing the progress in plotting a solution
    Private mintProgress As Integer

    'The font to use to show functions of more than 1 character

    ' Variables that hold the current system

    Public Shared mSystem As strSystem
    ''' <summary>
    ''' The current system and parser are Shared, so there is one of each for the type, and every
    ''' form instance works on the same pair.
    ''' </summary>
    Public Shared mExpression As EQParser

    ''' <summary>
    ''' Step counts are Integer, so each tops out at 2,147,483,647 and starts at 0; arithmetic that
    ''' passes that limit raises OverflowException under VB's default integer overflow checking.
    ''' </summary>
    Public Shared global_number_of_steps1 As Integer ' Number of steps for the system in plot 1
    Public Shared global_number_of_steps2 As Integer ' Number of steps for the system in plot 2
    Public Shared global_number_of_steps3 As Integer ' Number of steps for the system in plot 3
    Public Shared global_number_of_steps4 As Integer ' Number of steps for the system in plot 4

    ''' <summary>
    ''' Plot height and width in whole units, kept per instance and both 0 until assigned.
    ''' </summary>
    Private mintPlotHeight As Integer
    Private mintPlotWidth As Integer

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Container used in the standard Windows Forms pattern to hold components that are disposed
    ''' along with the form; it is Nothing until created.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods in this partial class attach to these controls through Handles
    ''' clauses; when one of these fields is assigned a new control, VB detaches those handlers from
    ''' the old control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtY As System.Windows.Forms.TextBox
    Friend WithEvents txtYDot As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtXDot As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtX As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtWDot As System.Windows.Forms.TextBox
    Friend WithEvents txtZ As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtW As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtZDot As System.Windows.Forms.TextBox
    Friend WithEvents txtVDot As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents txtT0 As System.Windows.Forms.TextBox
    Friend WithEvents txtV As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtU As System.Windows.Forms.TextBox
    Friend WithEvents txtT1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtUDot As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFt As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtB As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtC As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtA As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents grpIV As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A single ToolTip component can hold tip text for many controls on the same form.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tabSystem As System.Windows.Forms.TabPage
    Friend WithEvents tabWindow As System.Windows.Forms.TabPage
    Friend WithEvents chkF As System.Windows.Forms.CheckBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents chkZ As System.Windows.Forms.CheckBox
    Friend WithEvents chkY As System.Windows.Forms.CheckBox
    Friend WithEvents chkX As System.Windows.Forms.CheckBox
    Friend WithEvents chkW As System.Windows.Forms.CheckBox
    Friend WithEvents chkV As System.Windows.Forms.CheckBox
    Friend WithEvents txtD As System.Windows.Forms.TextBox
    Friend WithEvents chkU As System.Windows.Forms.CheckBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents grpMethod As System.Windows.Forms.GroupBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    ''' <summary>
    ''' If these radio buttons share a parent container, Windows Forms keeps only one of them
    ''' checked at a time, so checking one clears the others.
    ''' </summary>
    Friend WithEvents rbtARK4 As System.Windows.Forms.RadioButton
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents rbtRK4 As System.Windows.Forms.RadioButton
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents rbtHeun As System.Windows.Forms.RadioButton
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents rbtEuler As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' ContextMenu and the MenuItem fields below are the older Windows Forms menu classes; an item
    ''' shows in a menu only after it is added to that menu's MenuItems collection.
    ''' </summary>
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents txtUMax As System.Windows.Forms.TextBox
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents cboDecimals As System.Windows.Forms.ComboBox
    Friend WithEvents txtXMax As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtXMin As System.Windows.Forms.TextBox
    Friend WithEvents txtWMax As System.Windows.Forms.TextBox
    Friend WithEvents btnT1toT0 As System.Windows.Forms.Button
    ''' <summary>
    ''' ShowDialog on a SaveFileDialog returns DialogResult.OK only when the user confirms a file
    ''' name, and FileName is meaningful only in that case.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents mnuSelectAndPlotBothWays As System.Windows.Forms.MenuItem
    Friend WithEvents btnRefresh2 As System.Windows.Forms.Button
    Friend WithEvents btnBackwards1 As System.Windows.Forms.Button
    Friend WithEvents btnT1toT0Again As System.Windows.Forms.Button
    Friend WithEvents btnPlot1 As System.Windows.Forms.Button
    Friend WithEvents cboPlotForwardAndBackward As System.Windows.Forms.CheckBox
    Friend WithEvents btnRefresh1 As System.Windows.Forms.Button
    Friend WithEvents lblNumberHorizontal As System.Windows.Forms.Label
    Friend WithEvents btnShowODEs As System.Windows.Forms.Button
    Friend WithEvents lblNumberVertical As System.Windows.Forms.Label
    Friend WithEvents lblTimeDirection As System.Windows.Forms.Label
    Friend WithEvents cboShowInit As System.Windows.Forms.CheckBox
    Friend WithEvents mnuCenterScreen As System.Windows.Forms.MenuItem
    Friend WithEvents cboVector As System.Windows.Forms.CheckBox
    Friend WithEvents txtWMin As System.Windows.Forms.TextBox
    Friend WithEvents btnRestore As System.Windows.Forms.Button
    Friend WithEvents cboSameLength As System.Windows.Forms.CheckBox
    Friend WithEvents txtS As System.Windows.Forms.TextBox
    Friend WithEvents txtVMax As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txtVMin As System.Windows.Forms.TextBox
    Friend WithEvents txtZMax As System.Windows.Forms.TextBox
    Friend WithEvents btnMultipleSolutionsH As System.Windows.Forms.Button
    Friend WithEvents txtZMin As System.Windows.Forms.TextBox
    Friend WithEvents txtYMax As System.Windows.Forms.TextBox
    Friend WithEvents txtYmin As System.Windows.Forms.TextBox
    Friend WithEvents txtUMin As System.Windows.Forms.TextBox
    Friend WithEvents txtTMax As System.Windows.Forms.TextBox
    Friend WithEvents txtTMin As System.Windows.Forms.TextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnAcceptWindow As System.Windows.Forms.Button
    Friend WithEvents btnAcceptParameters As System.Windows.Forms.Button
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents btnMultipleSolutions As System.Windows.Forms.Button
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents chkCoordinates As System.Windows.Forms.CheckBox
    Friend WithEvents cboZoom As System.Windows.Forms.ComboBox
    Friend WithEvents btnDirectionField As System.Windows.Forms.Button
    Friend WithEvents mnuShowODEs As System.Windows.Forms.MenuItem
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cboSolutionsH As System.Windows.Forms.ComboBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents btnPlot As System.Windows.Forms.Button
    Friend WithEvents txtF As System.Windows.Forms.TextBox
    Friend WithEvents btnBackwards As System.Windows.Forms.Button
    Friend WithEvents btnReinitialize As System.Windows.Forms.Button
    Friend WithEvents btnPlotInitial As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cboSolutionsV As System.Windows.Forms.ComboBox
    Friend WithEvents txtG As System.Windows.Forms.TextBox
    Friend WithEvents lblY As System.Windows.Forms.Label
    Friend WithEvents lblX As System.Windows.Forms.Label
    ''' <summary>
    ''' A TabControl shows one TabPage at a time, and its SelectedIndex is zero-based, with -1
    ''' meaning no tab is selected.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabCommands As System.Windows.Forms.TabPage
    Friend WithEvents tabParameters As System.Windows.Forms.TabPage
    Friend WithEvents grpParameters As System.Windows.Forms.GroupBox
    Friend WithEvents txtR As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents txtQ As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents txtJ As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtI As System.Windows.Forms.TextBox
    Friend WithEvents cboDirectionFieldY As System.Windows.Forms.ComboBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents txtH As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txtP As System.Windows.Forms.TextBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cboDirectionFieldX As System.Windows.Forms.ComboBox
    Friend WithEvents mnuGoToAutonomousTab As System.Windows.Forms.MenuItem
    Friend WithEvents tabAuton As System.Windows.Forms.TabPage
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents mnuSlope As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.MenuItem
    Friend WithEvents txtO As System.Windows.Forms.TextBox
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtN As System.Windows.Forms.TextBox
    Friend WithEvents mnuSaveEnvironment As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGoToWindowTab As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGoToSystemTab As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGoToParametersTab As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGoToCommandTab As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReinitialize As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBackwards As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPlotInitial As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuContinuePlot As System.Windows.Forms.MenuItem
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents mnuPlotFt As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRefresh As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPlotRK4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPlotHeun As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPlotEuler As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuShowCoordinates As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMultipleSolutionsH As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMultipleSolutions As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSelectAndPlot As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDirectionField As System.Windows.Forms.MenuItem
    Friend WithEvents txtM As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents mnuNewInitialPoint As System.Windows.Forms.MenuItem
    Friend WithEvents txtL As System.Windows.Forms.TextBox

#End Region

    ''' <summary>
    ''' These control fields sit outside the region but use the same Friend WithEvents pattern, so
    ''' Handles clauses work on them the same way.
    ''' </summary>
    Friend WithEvents btnAcceptSystem As System.Windows.Forms.Button
    Friend WithEvents btnSaveEnvironment As System.Windows.Forms.Button
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents btnPlotFT As System.Windows.Forms.Button
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents txtK As System.Windows.Forms.TextBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
End Class
