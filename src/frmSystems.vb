' Declares the main window of a program titled "Systems of ODEs", together with a large set of
' Public Shared fields that act as application-wide state. Because these fields are Shared, any
' code can reach them through the class name without an instance of this form. They hold equation
' parsers, text boxes, check boxes, pens, plot sizes, option values and flags. Each instance also
' holds its own designer controls as Friend WithEvents fields, plus private references to the
' numerics and plot windows, so Handles clauses can react to their events. Construction runs
' MyBase.New and then InitializeComponent, and Dispose releases the components container before
' handing off to the base form.
Option Strict On
Option Explicit On 

Imports System.Drawing
Imports System.Windows.Forms
Imports System.Environment

Partial Public Class frmSystems
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Title, version, build and date are Shared variables rather than constants, so any code can
    ''' overwrite them at run time, and they are kept as text rather than numbers.
    ''' </summary>
    Public Shared mstrTITLE As String = "Systems of ODEs"
    Public Shared mstrVersion As String = "1.00"
    Public Shared mstrBuild As String = "001"
    Public Shared mstrDATE As String = "January 10, 2006"

    ''' <summary>
    ''' In VB the declared bound is the upper index, so (6) gives seven parser slots, 0 through 6,
    ''' which is one more than NO_VARIABLES; every slot is Nothing until a parser is stored in it.
    ''' </summary>
    Public Shared mEquation(6) As EQParser
    Public Shared mSystem As strSystem
    Public Shared mExpression As EQParser

    ' Directories
    Public Shared mHelpDirectory As String
    Public Shared mstrFunction As String

    'Local variables(properties)
    Private mstrFileExtension As String = "syw"
    Public Shared mWindow98Height As Integer
    Public Shared mWindow98Width As Integer
    ''' <summary>
    ''' Held as text rather than a number; with Option Strict On, comparing it with a numeric step
    ''' size needs an explicit conversion such as CDbl or Double.Parse.
    ''' </summary>
    Public Const MINIMUM_STEPSIZE As String = "0.00001"
    Public Const NO_VARIABLES As Integer = 6
    Public Const NO_PARAMETERS As Integer = 20
    Public Const DAT_EXTENSION As String = "dta"

    ' RK4 Environment window properties
    Public Shared mstrFileExtensionEnv As String = "env"
    ''' <summary>
    ''' Unlike DAT_EXTENSION these extensions are Shared variables rather than constants, so they
    ''' can be reassigned at run time; like it, and like mstrFileExtension, they carry no leading
    ''' dot.
    ''' </summary>
    Public Shared mstrFileExtensionEnv1 As String = "en1"
    Public Shared mstrFileExtensionEnv2 As String = "en2"
    Public Shared mstrFileExtensionEnv4 As String = "en4"


    ''' <summary>
    ''' An untyped ArrayList, so items come back as Object and need an explicit cast under Option
    ''' Strict; the field is Nothing until a list is created.
    ''' </summary>
    Public Shared VariableArray As ArrayList
    Public Shared mgrpNumericalOperations As GroupBox

    ' Global Textboxes - Since these variables are USED in other forms,
    ' they need to be accessible without needing to instantiate the forms!
    ' Llike txtVDot.Text =
    ' Hence Make the textboxes global!

    Public Shared mtxtT0 As TextBox
    Public Shared mtxtT1 As TextBox
    Public Shared mtxtS As TextBox
    ''' <summary>
    ''' Only the min/max boxes are created here with New, at type initialization, and creating them
    ''' does not place them on any form. mtxtT0, mtxtT1, mtxtS, the check boxes, the dot boxes and
    ''' the array slots stay Nothing until a control is assigned, so reading their Text before then
    ''' throws a NullReferenceException.
    ''' </summary>
    Public Shared mtxtUMin As New TextBox
    Public Shared mtxtUMax As New TextBox
    Public Shared mtxtVMin As New TextBox
    Public Shared mtxtVMax As New TextBox
    Public Shared mtxtWMin As New TextBox
    Public Shared mtxtWMax As New TextBox
    Public Shared mtxtXMin As New TextBox
    Public Shared mtxtXMax As New TextBox
    Public Shared mtxtYMin As New TextBox
    Public Shared mtxtYMax As New TextBox
    Public Shared mtxtZMin As New TextBox
    Public Shared mtxtZMax As New TextBox
    Public Shared mtxtTMin As New TextBox
    Public Shared mtxtTMax As New TextBox

    ' Alternative way is to instantiate the forms and pass it with the variable...

    ' Global CheckedBox declares
    Public Shared mchkU As CheckBox
    Public Shared mchkV As CheckBox
    Public Shared mchkW As CheckBox
    Public Shared mchkX As CheckBox
    Public Shared mchkY As CheckBox
    Public Shared mchkZ As CheckBox
    Public Shared mchkF As CheckBox
    ''' <summary>
    ''' Eight slots, indices 0 to 7, against the seven named check boxes mchkU through mchkF; the
    ''' array and the named fields are separate references and share controls only when the same
    ''' objects are stored in both.
    ''' </summary>
    Public Shared mchkBox(7) As CheckBox

    ''' <summary>
    ''' (5) is the upper index, so this array holds six boxes, 0 to 5, matching NO_VARIABLES;
    ''' mtxtParameter(19) likewise holds twenty, 0 to 19, matching NO_PARAMETERS.
    ''' </summary>
    Public Shared mtxtVariable(5) As TextBox
    Public Shared mtxtParameter(19) As TextBox

    ''' <summary>
    ''' A single Shared Form reference; whatever form is stored here stays reachable, and so is not
    ''' garbage collected, for as long as the field points at it.
    ''' </summary>
    Public Shared mfrm As Form

    ' The Get Textboxes
    Public Shared mtxtUDot As TextBox
    ''' <summary>
    ''' Shared counterparts of the instance controls txtUDot through txtFt; they are distinct
    ''' fields, so each one refers to an on-screen box only if that control has been assigned to it.
    ''' </summary>
    Public Shared mtxtVDot As TextBox
    Public Shared mtxtWDot As TextBox
    Public Shared mtxtXDot As TextBox
    Public Shared mtxtYDot As TextBox
    Public Shared mtxtZDot As TextBox
    Public Shared mtxtFt As TextBox
    ' ------------------------------------------------------------
    Public Shared mPlot1Width As Integer
    Public Shared mPlot1Height As Integer

    Public Shared mPlot2Width As Integer
    Public Shared mPlot2Height As Integer

    Public Shared mPlot3Width As Integer
    Public Shared mPlot3Height As Integer

    Public Shared mPlot4Width As Integer
    Public Shared mPlot4Height As Integer

    ' Set a global var to store the tab index
    ' By using the Shared keywrod, we dont haave to instantiate the form for every use
    Public Shared mTabIndex As Integer
    ''' <summary>
    ''' These settings are held as plain Integer or String values rather than control references, so
    ''' they can be read with no form instance open; the Integer ones read as 0 and the String ones
    ''' as Nothing until assigned.
    ''' </summary>
    Public Shared mchkCoordinatesState As String
    Public Shared mcboDecimals As Integer
    Public Shared mcboDirectionFieldX As Integer
    Public Shared mcboDirectionFieldY As Integer
    Public Shared mcboSolutionsH As Integer
    Public Shared mcboSolutionsV As Integer
    Public Shared mrbtPlot1box As Integer
    Public Shared mintWhichPlotWindow As Integer '  WhichOpenWindow As Integer
    Public Shared mcboSameLength As String
    Public Shared mcboVector As String
    Public Shared mcboShowInit As String
    Public Shared mcboUp As String
    Public Shared mcboPlotForwardAndBackward As String
    Public Shared mmnuHelpWeb As MenuItem

    Public Shared mbtnPlot1 As Button
    Public Shared mbtnPlot2 As Button
    Public Shared mbtnPlot4 As Button

    Public Shared mmnu1 As MenuItem
    Public Shared mmnu2 As MenuItem
    Public Shared mmnu4 As MenuItem

    ''' <summary>
    ''' Shared Booleans start as False, so every flag here is off until some code sets it.
    ''' </summary>
    Public Shared mblnNeedToSave As Boolean
    Public Shared mblnFromOtherWindow As Boolean
    Public Shared mblnHideHelp As Boolean
    Public Shared mblnShowNumericButton As Boolean
    Public Shared mblnShowPlot1Button As Boolean
    Public Shared mblnShowPlot2Button As Boolean
    Public Shared mblnShowPlot4Button As Boolean

    ''' <summary>
    ''' Pens wrap GDI+ handles; they start as Nothing, and the form's Dispose below does not release
    ''' them.
    ''' </summary>
    Public Shared mPenDot As Pen
    Public Shared mPenExpression As Pen
    Public Shared mPenSlope As Pen

    Public Shared mPenAxis As Pen
    Public Shared mPenEuler As Pen
    Public Shared mPenHeun As Pen
    Public Shared mPenRK4 As Pen


    ''' <summary>
    ''' Zero until assigned, and the Font constructor rejects a size of zero or less, so this needs
    ''' a positive value before a font is built from it.
    ''' </summary>
    Public Shared msngFontSize As Single
    Public Shared mblnBold As Boolean

    Private mstrWebpage As String

    ''' <summary>
    ''' WithEvents lets methods declared with Handles F0.&lt;event&gt; run when the numerics form
    ''' raises that event; assigning a new form to F0 moves those handlers to it, and setting F0 to
    ''' Nothing detaches them.
    ''' </summary>
    Private WithEvents F0 As frmNumerics

    ''' <summary>
    ''' One reference per plot window; as Private instance fields they belong to a single frmSystems
    ''' instance, unlike the Shared plot sizes above, and WithEvents binds their events the same way
    ''' as for F0.
    ''' </summary>
    Private WithEvents mfrmPlot1 As frmPlot1
    Private WithEvents mfrmPlot2 As frmPlot2
    Private WithEvents mfrmPlot4 As frmPlot4

    ''' <summary>
    ''' Five pairs of independent/dependent indices, the unsuffixed pair and pairs 1 to 4; all are
    ''' Integer and zero until set, so an unset index cannot be told apart from index 0.
    ''' </summary>
    Public Shared mInDependentIndex As Integer
    Public Shared mDependentIndex As Integer
    Public Shared mInDependentIndex1 As Integer
    Public Shared mDependentIndex1 As Integer
    Public Shared mInDependentIndex2 As Integer
    Public Shared mDependentIndex2 As Integer
    Public Shared mInDependentIndex3 As Integer
    Public Shared mDependentIndex3 As Integer
    Public Shared mInDependentIndex4 As Integer
    Public Shared mDependentIndex4 As Integer
    Public Shared mblnFunctionListWindowOpen As Boolean


    ''' <summary>
    ''' Designer fields are Friend so other code in the assembly can reach them, and WithEvents so
    ''' Handles clauses bind to their events; instance controls such as chkU and txtUDot are
    ''' separate objects from the Shared mchkU and mtxtUDot.
    ''' </summary>
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu

    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem

    Friend WithEvents mnuFileExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem

    Friend WithEvents mnuHelpHelp As System.Windows.Forms.MenuItem

    Friend WithEvents mnuHelpAbout As System.Windows.Forms.MenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog

    Friend WithEvents chkY As System.Windows.Forms.CheckBox
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents grpCreate As System.Windows.Forms.GroupBox
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents grpNumericalOperations As System.Windows.Forms.GroupBox
    Friend WithEvents mnuNewSystem As System.Windows.Forms.MenuItem
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents chkZ As System.Windows.Forms.CheckBox
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileSave As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileLoad As System.Windows.Forms.MenuItem
    Friend WithEvents chkF As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents mnuOperations As System.Windows.Forms.MenuItem
    Friend WithEvents mnu1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnu4 As System.Windows.Forms.MenuItem
    Friend WithEvents txtN As System.Windows.Forms.TextBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tbrNew As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbrSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbrOpen As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHideTooltips As System.Windows.Forms.MenuItem
    Friend WithEvents chkU As System.Windows.Forms.CheckBox
    Friend WithEvents txtXDot As System.Windows.Forms.TextBox
    Friend WithEvents txtM As System.Windows.Forms.TextBox
    Friend WithEvents btnNumerical As System.Windows.Forms.Button
    Friend WithEvents btnPlot2 As System.Windows.Forms.Button
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtO As System.Windows.Forms.TextBox
    Friend WithEvents txtX As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtP As System.Windows.Forms.TextBox
    Friend WithEvents txtWDot As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtH As System.Windows.Forms.TextBox
    Friend WithEvents txtW As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkX As System.Windows.Forms.CheckBox
    Friend WithEvents txtI As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtA As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtB As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtVDot As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtFt As System.Windows.Forms.TextBox
    Friend WithEvents txtC As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents chkW As System.Windows.Forms.CheckBox
    Friend WithEvents btnPlot4 As System.Windows.Forms.Button
    Friend WithEvents txtT1 As System.Windows.Forms.TextBox
    Friend WithEvents mnuNumerical As System.Windows.Forms.MenuItem
    Friend WithEvents txtD As System.Windows.Forms.TextBox
    Friend WithEvents mnuOpenEnvironment As System.Windows.Forms.MenuItem
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents tbrOpenEnvironment As System.Windows.Forms.ToolBarButton
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtT0 As System.Windows.Forms.TextBox
    Friend WithEvents mnuEditSystem As System.Windows.Forms.MenuItem
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents txtF As System.Windows.Forms.TextBox
    Friend WithEvents mnuCredits As System.Windows.Forms.MenuItem
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents mnuHelpWeb As System.Windows.Forms.MenuItem
    Friend WithEvents txtG As System.Windows.Forms.TextBox
    Friend WithEvents txtZDot As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents chkV As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtK As System.Windows.Forms.TextBox
    Friend WithEvents txtZ As System.Windows.Forms.TextBox
    Friend WithEvents mnuFontSize As System.Windows.Forms.MenuItem
    Friend WithEvents mnuWebpage As System.Windows.Forms.MenuItem
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtJ As System.Windows.Forms.TextBox
    Friend WithEvents btnPlot1 As System.Windows.Forms.Button
    Friend WithEvents txtV As System.Windows.Forms.TextBox
    Friend WithEvents txtS As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents btnViewRecognizedFunctions As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtQ As System.Windows.Forms.TextBox
    Friend WithEvents txtU As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtL As System.Windows.Forms.TextBox
    Friend WithEvents txtYDot As System.Windows.Forms.TextBox
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents txtR As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtUDot As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents grpParameters As System.Windows.Forms.GroupBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtY As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Container for non-control components; it can remain Nothing, which is why Dispose checks it
    ''' before use.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' MyBase.New sets up the base Form before InitializeComponent creates and lays out the
    ''' controls, and Handles-bound methods attach as each WithEvents field receives its control.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' disposing is True when called through Dispose() and False from the finalizer, where other
    ''' managed objects may already be finalized; so components are released only in the first case.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base call runs in both cases, so the Form always releases its own window handle and
        ' child controls.
        MyBase.Dispose(disposing)
    End Sub


#End Region


End Class
