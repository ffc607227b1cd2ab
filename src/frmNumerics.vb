#Region " Imports "

Imports System.Math ' to include advanced math functions beyond VB.NET core
Imports Microsoft.Win32
Imports System.Windows.Forms.Control
Imports System.Resources
Imports System.ComponentModel
Imports SPB

#End Region

Partial Public Class frmNumerics
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The control fields are Nothing until InitializeComponent creates them. Any code that reads a
    ''' control, or copies one into a Shared field, must run after this call.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ' Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is Nothing when the designer added no components. When disposing is False,
        ' the call comes from the finalizer, and other managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call must run on every path, so that the window handle and the child controls
        ' are released.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets event procedures declared with Handles attach to these controls
    ''' automatically. Friend lets other forms in the same assembly reach the controls directly.
    ''' </summary>
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents grpMethod As System.Windows.Forms.GroupBox
    Friend WithEvents rbtARK4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtRK4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtHeun As System.Windows.Forms.RadioButton
    Friend WithEvents rbtEuler As System.Windows.Forms.RadioButton
    Friend WithEvents grpView As System.Windows.Forms.GroupBox
    Friend WithEvents rbtComparison As System.Windows.Forms.RadioButton
    Friend WithEvents rbtResult As System.Windows.Forms.RadioButton
    Friend WithEvents rbtTableOfValues As System.Windows.Forms.RadioButton
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents lblResult As System.Windows.Forms.Label
    Friend WithEvents lblComparison As System.Windows.Forms.Label
    Friend WithEvents cboCompare As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboDecimals As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnFocus As System.Windows.Forms.Button
    Friend WithEvents btnShowODEs As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnCloseTables As System.Windows.Forms.Button
    Friend WithEvents txtS As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents lvwResult As System.Windows.Forms.ListView
    Friend WithEvents lvwComparison As System.Windows.Forms.ListView
    Friend WithEvents btnAbort As System.Windows.Forms.Button
    ''' <summary>
    ''' This control type comes from the SPB assembly, so that assembly has to be referenced and
    ''' deployed for the form to load.
    ''' </summary>
    Friend WithEvents SmoothProgressBar1 As SPB.SmoothProgressBar
    Friend WithEvents lblFinished As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents cboFrequency As System.Windows.Forms.ComboBox
    Friend WithEvents cboFontSize As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' This field is a CheckBox, so its state is read from Checked rather than from a selected
    ''' item.
    ''' </summary>
    Friend WithEvents cboBold As System.Windows.Forms.CheckBox

    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region


#Region " Form Controls "

    ' *************************************************************************************************
    ' *                                                                                               *
    ' *  MODULE NAME:                                                            DATE:    10/10/2002  *
    ' *                                                                                               *
    ' *    frmNumerics                                                           TIME:    22:21       *
    ' *                                                                                               *
    ' *  DESCRIPTION:                                                            ENTRY:               *
    ' *                                                                                               *
    ' *    1) Form containing the menu and the environment within numerical methods calculations are  *
    ' *        run.                                                                                   *
    ' *    2) Loads in forms for individual methods.                                                  *
    ' *                                                                                               *
    ' *  ALLOWABLE RANGE OF INPUT VALUES:                                        EXIT:                *
    ' *                                                                                               *
    ' *    1) Not available for display or listing.                                                   *
    ' *                                                                                               *
    ' *  VARIABLES:                                                                                   *
    ' *                                                                                               *
    ' *    Global variables listed in the Declarations section of the module.                         *
    ' *                                                                                               *
    ' *  LIMITATIONS:                                                                                 *
    ' *                                                                                               *
    ' *    1) Not available for display or listing.                                                   *
    ' *                                                                                               *
    ' *************************************************************************************************
#End Region

#Region " DECLARATIONS: "
    ' ----------------------------------------------- Form Declarations -------------------------------------------------------
#Region "TABLE OF CONTENTS "
    ' ------------------------------------------- GLOBAL VARIABLES: -------------------------------------------
    ' 1) Declare the Forms In That The Project Utilizes:                                          F1-F4
    ' 2) Declare Variables Visible To All Forms In The Project:                                   mfrm
    ' 3) Declare Arrays To Contain Comparison Values:                                              mcompare_global_end_values
    ' 4) Declare Array To Contain Comparison Times:                                                mcompare_global_comparison_times
    ' 5) Declare Double To Contain The Final Expression Value:                                     mcompare_global_final_expression_value
    ' 5) Declare Variable To Activate Keypress Functions By Class The Methods Forms:               mblnfrmRK4Exists, mblnfrmHeunExists, mblnfrmNewtonExists
    ' 6) Declare Arrays To Contain Function Values And Times In The Table Window:                  mtable_global_times
    '                                                                                              mtable_global_expression_value
    ' 7) Declare Arrays To Contain Function Final Results:                                         mresult_global_end_values 
    ' 8) Declare Array To Contain Result Times:                                                    mresult_global_comparison_times 
    ' 9) Declare Double To Contain The Result Final Expression Value:                              mresult_global_final_expression_value
    '10) Declare Integers For Number Of Entries:                                                  mresult_global_number_of_steps 
    '                                                                                              mcompare_global_number_of_steps 
    '                                                                                              mtable_global_number_of_steps
    ' ----------------------------------------- LOCAL VARIABLES: ------------------------------------------
    '       Declare Integers For Current Step                                                       mcompare_global_intWhichStep
    '                                                                                               mresult_global_intWhichStep
    ' 9) Declare Array Table For Elements To The Table List View: mtable_global_values, 
    ' ------------------------------------- CLASS CONSTANTS: -------------------------------------------
    '1) Declare Final Table Documentation Values:                                                    TOTAL_NO_SPACES
    '2) Declare The Maximum Number Of Data Points Allowed In Any Given Table:                        MAXIMUM_NO_OF_STEPS
#End Region
#Region " GLOBALS: "
    ' ------------------------------------------- GLOBAL VARIABLES: -------------------------------------------
    ' 1) Declare the Forms In That The Project Utilizes:
    Friend Shared WithEvents F1 As frmNewton
    ''' <summary>
    ''' Shared WithEvents fields hold one form for the whole process, not one per frmNumerics. When
    ''' a new form is assigned, the handlers on the old form are detached and attached to the new
    ''' one.
    ''' </summary>
    Friend Shared WithEvents F2 As frmHeun
    Friend Shared WithEvents F3 As frmRK4
    Friend Shared WithEvents F4 As frmARK4

    ''' <summary>
    ''' These flags are Shared and default to False. Every instance of the form sees the same
    ''' values.
    ''' </summary>
    Public Shared mblnfrmRK4Exists As Boolean
    Public Shared mblnfrmHeunExists As Boolean
    Public Shared mblnfrmNewtonExists As Boolean

    ''' <summary>
    ''' This is a single shared Form reference. It is Nothing until assigned, and any code holding
    ''' it sees whatever form was stored last.
    ''' </summary>
    Public Shared mfrm As Form

    ' 3) Declare Variables To Contain The Compare Arrays:
    Public Shared mcompare_global_end_values(,) As Double
    ''' <summary>
    ''' These shared arrays are declared without bounds, so they are Nothing until they are sized
    ''' with ReDim. Reading Length or an element before that throws an exception.
    ''' </summary>
    Public Shared mcompare_global_comparison_times() As Double
    Public Shared mcompare_global_final_expression_value As Double
    ' 4) Declare Variables To Contain The Table Arrays:
    Public Shared mtable_global_times() As Double
    Public Shared mtable_global_expression_value() As Double
    ' 4) Declare Variables To Contain The Result Arrays:
    Public Shared mresult_global_end_values(,) As Double
    Public Shared mresult_global_comparison_times() As Double
    Public Shared mresult_global_final_expression_value As Double
    ' 5) Declare Integers For Number Of Entries:
    Public Shared mresult_global_number_of_steps As Integer
    ''' <summary>
    ''' These step counts start at 0. Nothing here ties them to the upper bounds of the matching
    ''' arrays, so check both before indexing.
    ''' </summary>
    Public Shared mcompare_global_number_of_steps As Integer
    Public Shared mtable_global_number_of_steps As Integer
    ' ------------------------------------------- LOCAL VARIABLES: ------------------------------------------
    ' 1) Declare Integers For Current Step:
    Private mcompare_global_intWhichStep As Integer
    ''' <summary>
    ''' These are instance fields, unlike the Shared arrays above. Each frmNumerics keeps its own
    ''' current step, which starts at 0.
    ''' </summary>
    Private mresult_global_intWhichStep As Integer
    ' 3) Declare Array Table For Elements To The Table List View:
    Public Shared mtable_global_values(,) As Double
    ' ------------------------------------------- CLASS CONSTANTS: ---------------------------------------------
    ' 1) Declare Final Table Documentation Values
    Public Const TOTAL_NO_SPACES As Integer = 14
    ''' <summary>
    ''' A Public Const is copied into every assembly that reads it at compile time. If this limit
    ''' changes, those assemblies must be rebuilt, or they keep using 5000.
    ''' </summary>
    Public Const MAXIMUM_NO_OF_STEPS As Integer = 5000
    ' 2) Declare Frequency Selected For Results And Compare And Table Values
    Public Shared mcboFontSize As ComboBox
    ''' <summary>
    ''' These Shared control references are Nothing until some code assigns them. Every instance
    ''' shares them, so the last assignment wins.
    ''' </summary>
    Public Shared mcboDecimals As ComboBox
    ' 3) Declare Time Step Tolerance
    Public Shared mdblTolerance As Double = 0.00000000001

    Public Shared mcboFrequency As ComboBox ' Declare the global variable for the frequency combo box

    Public Shared mintTableWindowHeight As Integer = 340


    ' Global cursor object
    Public Shared mCursor As System.Windows.Forms.Cursor


    Public Shared mtxtS As TextBox
    ''' <summary>
    ''' This is an instance field that starts at 0.0, so each form tracks its own last error value.
    ''' </summary>
    Private mdblLastErrorValue As Double ' Last error value in the table

    ''' <summary>
    ''' This flag is Shared, so every frmNumerics instance and every other form reads and writes the
    ''' same value. It starts as False, and it stays True after being set until some code clears it
    ''' again.
    ''' </summary>
    Public Shared mblnCancelCalculating As Boolean


    Public Shared mcboBold As CheckBox

#End Region

#Region " LOCALS: "
    ''' <summary>
    ''' These instance flags all start as False, so a new form begins by treating results,
    ''' comparisons and tables as calculated until they are set.
    ''' </summary>
    Private mblnLoadingForm As Boolean
    Private mblnNoResultsCalculated As Boolean
    Private mblnNoComparisonCalculated As Boolean
    Private mblnNoTablesCalculated As Boolean
#End Region

#End Region 'Closes the Declarations Region

#Region " MEMBER PROCEDURES: "
    ' ------------------------------------------ SUBROUTINES OF THE FORMS -------------------------------------------------
#Region "TABLE OF CONTENTS "
#Region " # Procedures: "
    ' -- Form Procedures:
    ' 1) On Form Load Procedure:                                                              Private Sub frmNumerics_Load()
    ' 2) Initializes Both The Test And ODE Textboxes In The Currency Format:                  (mstrTextInit())
    ' 3) Formats And Calls The Phase Plane Form:                                              (mresult_PhasePlaneForm())
    ' 4) Fixes The Location Of All Child MDI Forms To The Center Of The Screen:               (mresult_FixPosition())
    ' 5) Disable All Coordinate Axes In The Phase Plane Form:                                 (mresult_Disable())
    ' 6) Clear All Phase Plane Entry Boxes:                                                   (mresult_EraseEntryBoxes())
    ' 7) Resets The Text Of All Phase Plane ListViews To Its Previous State:                  (mresult_ResetAll())
    ' 8) Readjusts The Sizes Of All ListView Columns In The Phase Plane Form:                 (mresult_ResetColumns())
    ' 9) The Compare Method To Initiate A RK4 Calculation:                                    Private Sub compare_RK4(ByRef aintStep As Integer)
    '10) Form Entry/Approximates Strings From Doubles:                                        (mstrApproximate())
#End Region
#End Region


    ' --------------------------------------------- Numeric Display Subroutines: -------------------------------------------
    ' Table Of Contents:
    ' 1) Initializes The mcompare_global_intWhichStep Counter To Zero:                 mresult_initialize_Step()
    ' 2) Resets The LvwetResult Listview Headings And SubItems To Their Prespecified State:                       mresult_Reset()
    ' 3) Calculates A Specified Number Of Data Points On The Phase Plane Subject To Loop Constraints and
    '    Increments the counter. The Exiting The Phase Plane form Cancels The Operation.  In addition,
    '    All Pending Calculations Are Terminated. A Boolean Is Reset When the Process Is Complete:    mresult_RK4(ByRef aintStep As Integer)
    ' 5) Reinitializes All Starting Values In The Compare Form:                        mcompare_initialize_start_values()
    ' 6) Centers The Phase_Plane Form After A Change In Size:                          mresult_set_form_center()
    ' 7) When No Results Are Calculated In The Phase Plane Form (No File), Then There
    '    Is No Need To Enable The Refine Buttons ON The Form:                           mresult_EnableRefinements()
    ' 8) Waits And Calculates An Operation In The Results Form Before Returning

#End Region

#Region " Local Variable Work Around "
    ' local work around for error '101, the ARK4 does not like the decimal point
    Private dl_local_error As Boolean
#End Region

#Region " ARK Procedure "
    ' ---------------------------------------------- ADAPTIVE STEP SIZE CONSTANTS ------------------------------------------------
    Private TINY As Double = 1.0E-30 ' a small number

    ' Powers used in adaptstep()
    Private PGROW As Double = -0.2
    ''' <summary>
    ''' VB's / operator always divides in floating point, so -1 / 4 gives -0.25. Integer division
    ''' with \ would give 0, and raising any number to the power 0 yields 1. For example, 16 ^ -0.25
    ''' = 0.5.
    ''' </summary>
    Private PSHRNK As Double = -1 / 4

    ' control parameters
    Private FCOR As Double = 0.06666666 'NOTE: This should equal 1/15.0

    ' includes essential conversion.  NOTE: This should equal 0.9
    Private SAFETY As Double = 0.9

    ' error criterion
    Private ERRCON As Double = 0.0006 'NOTE: This should equal 0.0006

    ' stop adapting stepsize when tolerance reached
    Private tolerance As Double = 0.0000000001 'NOTE: This value should equal 1.0e-10
#End Region

End Class
