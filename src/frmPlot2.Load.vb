' Sets up the second plot window when it loads and maps mouse positions over its two picture boxes
' to plot coordinates. Load takes the pens, saved options, window ranges and independent/dependent
' choices from frmSystems, then builds the EQParser objects and registers their letter variables.
' It also links the form's textboxes into indexed arrays and records a snapshot that
' ReturnInitialState can write back. Order matters: the parsers must exist before
' InitializeEquation runs, mblnOKNow stays False until the controls are filled, and
' CopyInitialState runs near the end so the snapshot holds the fully loaded values.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Partial Public Class frmPlot2
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Runs the whole setup in a fixed order: flags and sizes first, then options taken from
    ''' frmSystems or defaults, then parsers and systems, then textbox arrays, and finally a screen
    ''' refresh and the state snapshot.
    ''' </summary>
    Private Sub frmPlot2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim frmloop As Integer

        mfrm = Me
        WMin = False

        HideControls.HideButtons(frmSystems.mbtnPlot1, frmSystems.mbtnPlot4)
        HideControls.HideMenus(frmSystems.mmnu1, frmSystems.mmnu4)
        frmSystems.mgrpNumericalOperations.Enabled = True

        NameMenuItems()
        CloneContextMenu()

        mblnInPlot1 = False
        mblnInPlot2 = False

        'save the client width/height for resizing
        mintMeClientRectangleWidth = Me.ClientRectangle.Width
        ' Width is stored next to Height; both come from the client area before any control is
        ' placed.
        mintMeClientRectangleHeight = Me.ClientRectangle.Height

        'set the default tab
        TabControl1.SelectedIndex = 3

        'make sure not to call the text changed event 
        'until the form is done loading
        mblnOKNow = False

        'the rk4 and arrk4 won't work if the mintind and
        'mmin winf = 0. For plot1 and plot2 the mintind and
        'mm winf are always 0 so we init it like this.
        txtUMin.Text = "-10"

        'check help display
        If frmSystems.mblnHideHelp Then
            btnHelp.Enabled = False
        End If

        'store the original plot1 width and height of plot1
        mintPlotHeight = pboPlot2.Height
        ' The width comes from pnlMain, not from a picture box, and the mouse handlers for both
        ' plots divide by these two stored values.
        mintPlotWidth = pnlMain.Width

        'prepare the tooltip
        _PlotToolTip.SetToolTip(pboPlot1, "New")

        'set up the bitmaps
        mPbmp1 = New Bitmap(pboPlot1.Width, pboPlot2.Height)
        ' Both bitmaps take pboPlot1's width and pboPlot2's height, so they always share one size.
        mPbmp2 = New Bitmap(pboPlot1.Width, pboPlot2.Height)

        'set up the tooltip
        _PlotToolTip.AutoPopDelay = 500
        ' The delays are in milliseconds: 500 ms visible, 100 ms before it first shows, no delay
        ' between points.
        _PlotToolTip.InitialDelay = 100
        _PlotToolTip.ReshowDelay = 0
        _PlotToolTip.ShowAlways = True
        ' This True is replaced further down by the saved coordinates state from frmSystems.
        global_show_coordinates = True

        'assign the pens
        mPenAxis = frmSystems.mPenAxis
        ' The pens are taken from the main window, so both windows draw with the same pen
        ' settings.
        mPenDot = frmSystems.mPenDot
        mPenEuler = frmSystems.mPenEuler
        mPenHeun = frmSystems.mPenHeun
        mPenRK4 = frmSystems.mPenRK4
        mPenExpression = frmSystems.mPenExpression
        mPenSlope = frmSystems.mPenSlope

        'don't repaint
        mblnRepaint = False

        'set up the textboxes
        mtxtUMin = txtUMin
        mtxtUMax = txtUMax
        mtxtVMin = txtVMin
        mtxtVMax = txtVMax
        mtxtWMin = txtWMin
        mtxtWMax = txtWMax
        mtxtXMin = txtXMin
        mtxtXMax = txtXMax
        mtxtYMin = txtYmin
        mtxtYMax = txtYMax
        mtxtZMin = txtZMin
        mtxtZMax = txtZMax
        mtxtTMin = txtTMin
        mtxtTMax = txtTMax

        'disable direction fields and solutions buttons here
        btnT1toT0.Enabled = False
        ' The follow-on plotting commands start disabled and stay that way until a plot has been
        ' made.
        btnT1toT0Again.Enabled = False
        mnuContinuePlot.Enabled = False

        mblnPlotMultipleSolutions = False
        mblnCancelCalculating = False
        HideProgressBar()

        'get forward and back fonts
        GetForwardAndBackFonts()

        ' A value of -1 in mcboDecimals means frmSystems holds no saved options, so the else
        ' branch supplies defaults.
        If frmSystems.mcboDecimals <> CInt(-1) Then
            'set the combos
            cboDecimals.SelectedIndex = frmSystems.mcboDecimals
            cboDirectionFieldX.SelectedIndex = frmSystems.mcboDirectionFieldX
            cboDirectionFieldY.SelectedIndex = frmSystems.mcboDirectionFieldY
            cboSolutionsH.SelectedIndex = frmSystems.mcboSolutionsH
            cboSolutionsV.SelectedIndex = frmSystems.mcboSolutionsV

            ' The saved checkbox states are strings; only the exact text "True" checks a box, and
            ' any other text, empty included, leaves it unchecked.
            If frmSystems.mcboSameLength = "True" Then
                cboSameLength.Checked = True
            Else
                cboSameLength.Checked = False
            End If
            If frmSystems.mcboVector = "True" Then
                cboVector.Checked = True
            Else
                cboVector.Checked = False
            End If
            If frmSystems.mcboShowInit = "True" Then
                cboShowInit.Checked = True
            Else
                cboShowInit.Checked = False
            End If
            If frmSystems.mcboPlotForwardAndBackward = "True" Then
                cboPlotForwardAndBackward.Checked = True
            Else
                cboPlotForwardAndBackward.Checked = False
            End If
        Else
            'set the combos
            cboDecimals.SelectedIndex = 1
            ' With no saved options, decimals index 1 (two digits in the mouse readout) is used,
            ' along with index 10 for both direction-field combos and index 5 for both solution
            ' combos.
            cboDirectionFieldX.SelectedIndex = 10
            cboDirectionFieldY.SelectedIndex = 10
            cboSolutionsH.SelectedIndex = 5
            cboSolutionsV.SelectedIndex = 5

            cboSameLength.Checked = True
            cboVector.Checked = False
            cboShowInit.Checked = True
            cboPlotForwardAndBackward.Checked = False
        End If

        'SET THE CONTROLS
        If frmSystems.mchkCoordinatesState = "Checked" Then
            ' The saved state must be the exact text "Checked"; this also sets the flag the mouse
            ' handlers read.
            chkCoordinates.Checked = True
            global_show_coordinates = True
        Else
            chkCoordinates.Checked = False
            global_show_coordinates = False
        End If

        'figure out the state of the method and set the toolbar setting
        If frmSystems.mrbtPlot1box <> CInt(-1) Then
            ' When no method is saved (-1), or the value lies outside 0 to 3, no radio button is
            ' set here.
            Select Case CInt(frmSystems.mrbtPlot1box)
                Case 0 'euler
                    rbtEuler.Checked = True
                Case 1 'heun
                    rbtHeun.Checked = True
                Case 2 'rk4
                    rbtRK4.Checked = True
                Case 3 'arrk4
                    rbtARK4.Checked = True
            End Select
        End If

        'INITIALIZE THE VARIABLES
        mSystem.equation = New String(6) {}
        ' New String(6) makes seven slots (0 to 6) and New Boolean(20) makes twenty-one (0 to 20).
        mSystem.variables = New Boolean(6) {}
        mSystem.selected = New Boolean(6) {}
        mSystem.parameters = New Boolean(20) {}
        mSystem.init_variables = New String(6) {}
        mSystem.init_parameters = New String(20) {}
        mFinalVariableValues = New Double(6) {}
        mstrParameters = New String(20) {}
        mstrVariables = New String(6) {}

        'INITIALIZE MEQUATION FOR THE OTHER PLOT
        For frmloop = 0 To 5
            ' The six parsers must exist before InitializeEquation, which calls AddVariable on
            ' each of them.
            mEquation(frmloop) = New EQParser
        Next frmloop

        'declare mExpression
        mExpression = New EQParser

        'intialize the variables and functions
        InitializeEquation()

        'INITIALIZE THE WINDOW SIZES
        InitializeWindowSizes()

        'INITIALIZE THESE EQUATIONS
        InitializeSystems()

        'INITIALIZE THE TEXTBOXES
        InitializeGlobalTextBoxes()

        ' -1 means the main window has no saved axis choices for this window; otherwise the combos
        ' and tab are restored after the systems and textboxes are set up.
        If frmSystems.mInDependentIndex2 <> CInt(-1) Then
            'set the independent combos
            cboIndependentVariable1.SelectedIndex = frmSystems.mInDependentIndex1
            cboDependentVariable1.SelectedIndex = frmSystems.mDependentIndex1
            cboIndependentVariable2.SelectedIndex = frmSystems.mInDependentIndex2
            cboDependentVariable2.SelectedIndex = frmSystems.mDependentIndex2
            TabControl1.SelectedIndex = CInt(frmSystems.mTabIndex)
        End If

        'allow the resize event to take place from now on
        mblnOKNow = True
        ' From this point mblnOKNow is True, so control changes made below are no longer held
        ' back.
        mnuUndo.Enabled = False

        'iniitalize the zoom
        cboZoom.SelectedIndex = 0

        'PREPARE THE TEXTBOXES
        InitializeTextboxs()

        'UPDATE THE MIN/MAXES AND PARAMETER TEXTBOXES
        UpdateXYMaxAndMin()
        ' These updates depend on the arrays that InitializeTextboxs has just filled.
        UpdateParametersAndCBOs()

        'REPAINT THE SCREEN
        RefreshScreen(False, True, False)
        RefreshScreen(False, False, True)
        SetSomeEquations()

        'create a context line menu
        ShowContextMenu()

        ' The snapshot is taken only after every control holds its loaded value, so
        ' ReturnInitialState brings the form back to exactly this state.
        CopyInitialState()

        UpdateContextMenu()

        PlaceControls()

        'TO PREVENT REWRITING OF .DAT file
        mblnDeclinedWarning = False

        'to prevent stop command run away
        mblnStopPlotting = False

    End Sub

    ''' <summary>
    ''' Stores the range texts, form size, axis combos, tab, option controls, times and method
    ''' choice in *Copy fields. If no method radio is checked, mrbtPlot1BoxCopy keeps its earlier
    ''' value. The show-init and forward/backward checkboxes are not part of this snapshot.
    ''' </summary>
    Private Sub CopyInitialState()

        mtxtUMinCopy.Text = txtUMin.Text
        mtxtUMaxCopy.Text = txtUMax.Text
        mtxtVMinCopy.Text = txtVMin.Text
        mtxtVMaxCopy.Text = txtVMax.Text
        mtxtWMinCopy.Text = txtWMin.Text
        mtxtWMaxCopy.Text = txtWMax.Text
        mtxtXMinCopy.Text = txtXMin.Text
        mtxtXMaxCopy.Text = txtXMax.Text
        mtxtYMinCopy.Text = txtYmin.Text
        mtxtYMaxCopy.Text = txtYMax.Text
        mtxtZMinCopy.Text = txtZMin.Text
        mtxtZMaxCopy.Text = txtZMax.Text
        mtxtTMinCopy.Text = txtTMin.Text
        mtxtTMaxCopy.Text = txtTMax.Text

        'size
        mPlot1WidthCopy = Width
        mPlot1HeightCopy = Height

        'indepentdents
        mDependentIndexCopy1 = cboDependentVariable1.SelectedIndex
        mIndependentIndexCopy1 = cboIndependentVariable1.SelectedIndex
        mDependentIndexCopy2 = cboDependentVariable2.SelectedIndex
        mIndependentIndexCopy2 = cboIndependentVariable2.SelectedIndex
        mTabIndexCopy = TabControl1.SelectedIndex

        'coordinates
        mblnCoordinatesStateCopy = chkCoordinates.Checked

        'general options
        mcboDecimalsCopy = cboDecimals.SelectedIndex
        mcboDirectionFieldXCopy = cboDirectionFieldX.SelectedIndex
        mcboDirectionFieldYCopy = cboDirectionFieldY.SelectedIndex
        mcboSolutionsHCopy = cboSolutionsH.SelectedIndex
        mcboSolutionsVCopy = cboSolutionsV.SelectedIndex
        mblnSameLengthCopy = cboSameLength.Checked
        mblnVectorCopy = cboVector.Checked

        'method info - times
        mstrT0 = txtT0.Text
        mstrT1 = txtT1.Text

        'method info - alg
        If rbtEuler.Checked = True Then
            mrbtPlot1BoxCopy = 0
        ElseIf rbtHeun.Checked = True Then
            mrbtPlot1BoxCopy = 1
        ElseIf rbtRK4.Checked = True Then
            mrbtPlot1BoxCopy = 2
        ElseIf rbtARK4.Checked = True Then
            mrbtPlot1BoxCopy = 3
        End If

    End Sub
    ''' <summary>
    ''' Writes the CopyInitialState values back in the same groups, including the form's Width and
    ''' Height. A method copy outside 0 to 3 leaves the radio buttons as they are.
    ''' </summary>
    Private Sub ReturnInitialState()

        txtUMin.Text = mtxtUMinCopy.Text
        txtUMax.Text = mtxtUMaxCopy.Text
        txtVMin.Text = mtxtVMinCopy.Text
        txtVMax.Text = mtxtVMaxCopy.Text
        txtWMin.Text = mtxtWMinCopy.Text
        txtWMax.Text = mtxtWMaxCopy.Text
        txtXMin.Text = mtxtXMinCopy.Text
        txtXMax.Text = mtxtXMaxCopy.Text
        txtYmin.Text = mtxtYMinCopy.Text
        txtYMax.Text = mtxtYMaxCopy.Text
        txtZMin.Text = mtxtZMinCopy.Text
        txtZMax.Text = mtxtZMaxCopy.Text
        txtTMin.Text = mtxtTMinCopy.Text
        txtTMax.Text = mtxtTMaxCopy.Text

        'size
        Width = mPlot1WidthCopy
        Height = mPlot1HeightCopy

        'indepentdents
        cboDependentVariable1.SelectedIndex = mDependentIndexCopy1
        cboIndependentVariable1.SelectedIndex = mIndependentIndexCopy1
        cboDependentVariable2.SelectedIndex = mDependentIndexCopy2
        cboIndependentVariable2.SelectedIndex = mIndependentIndexCopy2
        TabControl1.SelectedIndex = mTabIndexCopy

        'coordinates
        chkCoordinates.Checked = mblnCoordinatesStateCopy

        'general options
        cboDecimals.SelectedIndex = mcboDecimalsCopy
        cboDirectionFieldX.SelectedIndex = mcboDirectionFieldXCopy
        cboDirectionFieldY.SelectedIndex = mcboDirectionFieldYCopy
        cboSolutionsH.SelectedIndex = mcboSolutionsHCopy
        cboSolutionsV.SelectedIndex = mcboSolutionsVCopy
        cboSameLength.Checked = mblnSameLengthCopy
        cboVector.Checked = mblnVectorCopy

        'method info - times
        txtT0.Text = mstrT0
        txtT1.Text = mstrT1

        'method info - alg
        Select Case mrbtPlot1BoxCopy
            Case 0
                rbtEuler.Checked = True
            Case 1
                rbtHeun.Checked = True
            Case 2
                rbtRK4.Checked = True
            Case 3
                rbtARK4.Checked = True
        End Select

    End Sub
	''' <summary>
	''' mtxtVariable maps 0 to 5 to the U to Z boxes. Each mtxtParameter index is a letter's offset
	''' from "a" (0 is A, 5 is F, 17 is R). Slot 4 ("e") gets no textbox, which matches
	''' InitializeEquation never registering "e".
	''' </summary>
	Private Sub InitializeGlobalTextBoxes()
		
		'CBO VARIABLES
		mtxtVariable(0) = txtU
		mtxtVariable(1) = txtV
		mtxtVariable(2) = txtW
		mtxtVariable(3) = txtX
		mtxtVariable(4) = txtY
        mtxtVariable(5) = txtZ
		
		'ABCD TEXBOXES
		mtxtParameter(0) = txtA
		mtxtParameter(1) = txtB
		mtxtParameter(2) = txtC
		mtxtParameter(3) = txtD

		mtxtParameter(5) = txtF
		mtxtParameter(6) = txtG
		mtxtParameter(7) = txtH
		mtxtParameter(8) = txtI
		mtxtParameter(9) = txtJ
		mtxtParameter(10) = txtK
		mtxtParameter(11) = txtL
		mtxtParameter(12) = txtM
		mtxtParameter(13) = txtN
		mtxtParameter(14) = txtO
		mtxtParameter(15) = txtP
		mtxtParameter(16) = txtQ
		mtxtParameter(17) = txtR
		
	End Sub
	''' <summary>
	''' Shared, so it works on the shared parser fields; mEquation(0 to 5) and mExpression must
	''' already be created. A failed AddVariable shows the parser's error message and the loop moves
	''' on.
	''' </summary>
	Public Shared Sub InitializeEquation()
		
		'INITIALIZE THE VARIABLES AND FUNCTIONS
		
		Dim veqnloop As Integer
		Dim sveqnloop As Integer
		
		'Adds available functions to the filter function
		For veqnloop = 0 To 5
			For sveqnloop = 0 To 3
				' Chr(offset + 97) gives the lowercase letter: 0 gives "a" and 3 gives "d".
				If Not mEquation(veqnloop).AddVariable(Chr(sveqnloop + 97).ToString) Then
					Call MsgBox(mEquation(veqnloop).GetErrorMessage, MsgBoxStyle.OKOnly, Nothing)
				End If
			Next sveqnloop
			
			' Offset 4 is skipped, so "e" is never a variable; 5 gives "f" and 17 gives "r".
			For sveqnloop = 5 To 17
				If Not mEquation(veqnloop).AddVariable(Chr(sveqnloop + 97).ToString) Then
					Call MsgBox(mEquation(veqnloop).GetErrorMessage, MsgBoxStyle.OKOnly, Nothing)
				End If
			Next sveqnloop
			
			' 18 to 25 gives "s" to "z", so each equation parser knows every lowercase letter
			' except "e".
			For sveqnloop = 18 To 25
				If Not mEquation(veqnloop).AddVariable(Chr(sveqnloop + 97).ToString) Then
					Call MsgBox(mEquation(veqnloop).GetErrorMessage, MsgBoxStyle.OKOnly, Nothing)
				End If
			Next sveqnloop
			
		Next veqnloop
		
		'AND MEXPRESSION FUNCTION
		For sveqnloop = 0 To 3
			If Not mExpression.AddVariable(Chr(sveqnloop + 97).ToString) Then
				Call MsgBox(mExpression.GetErrorMessage, MsgBoxStyle.OKOnly, Nothing)
			End If
		Next sveqnloop
		
		' The expression parser gets only "a" to "d" and "f" to "r" from the loops; "s" and "u" to
		' "z" are not registered for it, and "t" is added separately below.
		For sveqnloop = 5 To 17
			If Not mExpression.AddVariable(Chr(sveqnloop + 97).ToString) Then
				Call MsgBox(mExpression.GetErrorMessage, MsgBoxStyle.OKOnly, Nothing)
			End If
		Next sveqnloop
		
		'need to allow t as a varible otherwise it won't work
		If Not mExpression.AddVariable("t") Then
			Call MsgBox(mExpression.GetErrorMessage, MsgBoxStyle.OKOnly, Nothing)
		End If
		
	End Sub
    ''' <summary>
    ''' mtxtInitial puts U to Z at 0 to 5 and T0, T1 at 6 and 7. mtxtMin and mtxtMax share one index
    ''' per axis, with 6 being T.
    ''' </summary>
    Private Sub InitializeTextboxs()

        'INITIALIZE THESE ARRAYS
        mtxtInitial(0) = txtU
        mtxtInitial(1) = txtV
        mtxtInitial(2) = txtW
        mtxtInitial(3) = txtX
        mtxtInitial(4) = txtY
        mtxtInitial(5) = txtZ
        mtxtInitial(6) = txtT0
        mtxtInitial(7) = txtT1

        mtxtMin(0) = txtUMin
        mtxtMax(0) = txtUMax
        mtxtMin(1) = txtVMin
        mtxtMax(1) = txtVMax
        mtxtMin(2) = txtWMin
        mtxtMax(2) = txtWMax
        mtxtMin(3) = txtXMin
        mtxtMax(3) = txtXMax
        mtxtMin(4) = txtYmin
        mtxtMax(4) = txtYMax
        mtxtMin(5) = txtZMin
        mtxtMax(5) = txtZMax
        mtxtMin(6) = txtTMin
        mtxtMax(6) = txtTMax

    End Sub
	''' <summary>
	''' Converts the pixel position to plot 1 coordinates with x = (XMax1 - XMin1) * X /
	''' (mintPlotWidth - 2) + XMin1. For example, with XMin1 = -10, XMax1 = 10, a stored width of
	''' 402 and X = 200, x = 20 * 200 / 400 - 10 = 0.
	''' </summary>
	Private Sub pboPlot1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles pboPlot1.MouseMove
		
		Dim xcoordinate As Double
		Dim ycoordinate As Double
		Dim xstring As String
		Dim ystring As String
		
		
		'STORE THE MOUSE COORDINATES AS STRINGS
		xcoordinate = (((global_XMax1 - global_XMin1) * eventArgs.X) / (mintPlotWidth - 2)) + global_XMin1
		' Y is flipped because pixel rows grow downward: y = YMax1 - (YMax1 - YMin1) * Y / (height
		' - 2). With -5 to 5 and a stored height of 202, row 0 gives 5 and row 200 gives -5.
		ycoordinate = ((-(((global_YMax1 - global_YMin1) * eventArgs.Y) / (mintPlotHeight - 2))) + (global_YMax1))
		
		'IN ACCORDANCE WITH WHICH PLOT
		mstrXMouseCoordinate1 = xcoordinate.ToString
		' The raw ToString values keep full precision, while the label and tooltip use the rounded
		' text below.
		mstrYMouseCoordinate1 = ycoordinate.ToString
		
		'convert the coordinates to string
		xstring = VB.FormatNumber(xcoordinate, cboDecimals.SelectedIndex + 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
		' The digit count is the decimals index plus one, so the default index 1 shows two
		' decimals.
		ystring = VB.FormatNumber(ycoordinate, cboDecimals.SelectedIndex + 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
		
		'UPDATE THE MOUSE LABEL
		lblCoordinates.Text = "(" & xstring & ", " & ystring & ")"
		
		If Not global_show_coordinates Then
			' An empty tooltip text stops the tip from showing when coordinates are turned off;
			' when shown, Chr(13) puts the hint on its own line.
			_PlotToolTip.SetToolTip(pboPlot1, "")
		Else
			_PlotToolTip.SetToolTip(pboPlot1, "(" & xstring & ", " & ystring & ")" & Chr(13) & "Click to make this point the center of the plotting window.")
		End If
		
	End Sub
	''' <summary>
	''' Works like the plot 1 handler but uses the global_*2 bounds and pboPlot2. It divides by the
	''' same stored width and height, since both plots have one size.
	''' </summary>
	Private Sub pboPlot2_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles pboPlot2.MouseMove

		Dim xcoordinate As Double
		Dim ycoordinate As Double
		Dim xstring As String
		Dim ystring As String
		
		
		'STORE THE MOUSE COORDINATES AS STRINGS
		xcoordinate = (((global_XMax2 - global_XMin2) * eventArgs.X) / (mintPlotWidth - 2)) + global_XMin2
		' The same flipped mapping as plot 1, with the plot 2 Y bounds.
		ycoordinate = ((-(((global_YMax2 - global_YMin2) * eventArgs.Y) / (mintPlotHeight - 2))) + (global_YMax2))
		
		'IN ACCORDANCE WITH WHICH PLOT
		mstrXMouseCoordinate2 = xcoordinate.ToString
		mstrYMouseCoordinate2 = ycoordinate.ToString
		
		'convert the coordinates to string
		xstring = VB.FormatNumber(xcoordinate, cboDecimals.SelectedIndex + 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
		ystring = VB.FormatNumber(ycoordinate, cboDecimals.SelectedIndex + 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
		
		'UPDATE THE MOUSE LABEL
		lblCoordinates.Text = "(" & xstring & ", " & ystring & ")"
		
		If Not global_show_coordinates Then
			_PlotToolTip.SetToolTip(pboPlot2, "")
		Else
			_PlotToolTip.SetToolTip(pboPlot2, "(" & xstring & ", " & ystring & ")" & Chr(13) & "Click to make this point the center of the plotting window.")
		End If

	End Sub
    ''' <summary>
    ''' Copies the U to Z range texts from frmSystems, sets the T range and the start/end times,
    ''' then disables the range, variable and parameter textboxes and removes them from tab order.
    ''' Variables are reset to "0" and their checkboxes cleared.
    ''' </summary>
    Private Sub InitializeWindowSizes()

        'mini windows
        txtUMin.Text = frmSystems.mtxtUMin.Text
        txtUMax.Text = frmSystems.mtxtUMax.Text
        txtVMin.Text = frmSystems.mtxtVMin.Text
        txtVMax.Text = frmSystems.mtxtVMax.Text
        txtWMin.Text = frmSystems.mtxtWMin.Text
        txtWMax.Text = frmSystems.mtxtWMax.Text
        txtXMin.Text = frmSystems.mtxtXMin.Text
        txtXMax.Text = frmSystems.mtxtXMax.Text
        txtYmin.Text = frmSystems.mtxtYMin.Text
        txtYMax.Text = frmSystems.mtxtYMax.Text
        txtZMin.Text = frmSystems.mtxtZMin.Text
        txtZMax.Text = frmSystems.mtxtZMax.Text

        ' With this window's independent indices set in the main window, its T bounds are copied.
        ' Otherwise the T bounds fall back to the system's start and end times.
        If frmSystems.mInDependentIndex2 <> -1 Then
            txtTMin.Text = frmSystems.mtxtTMin.Text
            txtTMax.Text = frmSystems.mtxtTMax.Text
        Else
            txtTMin.Text = frmSystems.mSystem.t_start
            txtTMax.Text = frmSystems.mSystem.t_end
        End If

        'times
        txtT0.Text = frmSystems.mSystem.t_start
        txtT1.Text = frmSystems.mSystem.t_end
        ' mstrT0 and mstrT1 start out equal to the displayed start and end times.
        mstrT0 = txtT0.Text
        mstrT1 = txtT1.Text

        'disable all textboxes
        txtUMin.Enabled = False
        ' The range boxes are left read-only here; nothing in this method enables them again.
        txtUMax.Enabled = False
        txtVMin.Enabled = False
        txtVMax.Enabled = False
        txtWMin.Enabled = False
        txtWMax.Enabled = False
        txtXMin.Enabled = False
        txtXMax.Enabled = False
        txtYmin.Enabled = False
        txtYMax.Enabled = False
        txtZMin.Enabled = False
        txtZMax.Enabled = False

        'don't allow tabbing in and out
        txtUMin.TabStop = False
        txtUMax.TabStop = False
        txtVMin.TabStop = False
        txtVMax.TabStop = False
        txtWMin.TabStop = False
        txtWMax.TabStop = False
        txtXMin.TabStop = False
        txtXMax.TabStop = False
        txtYmin.TabStop = False
        txtYMax.TabStop = False
        txtZMin.TabStop = False
        txtZMax.TabStop = False

        'first disable the variable textboxes
        txtU.Enabled = False
        txtV.Enabled = False
        txtW.Enabled = False
        txtX.Enabled = False
        txtY.Enabled = False
        txtZ.Enabled = False

        'set default values
        txtU.Text = "0"
        txtV.Text = "0"
        txtW.Text = "0"
        txtX.Text = "0"
        txtY.Text = "0"
        txtZ.Text = "0"
        ' Each variable checkbox starts cleared, together with the zeroed initial values set
        ' above.
        chkU.Checked = False
        chkV.Checked = False
        chkW.Checked = False
        chkX.Checked = False
        chkY.Checked = False
        chkZ.Checked = False

        'then disable the paramaters textboxes
        txtA.Enabled = False
        ' Parameter slot E has no textbox, matching the skipped index 4 in the parameter array.
        txtB.Enabled = False
        txtC.Enabled = False
        txtD.Enabled = False
        txtF.Enabled = False
        txtG.Enabled = False
        txtH.Enabled = False
        txtI.Enabled = False
        txtJ.Enabled = False
        txtK.Enabled = False
        txtL.Enabled = False
        txtM.Enabled = False
        txtN.Enabled = False
        txtO.Enabled = False
        txtP.Enabled = False
        txtQ.Enabled = False
        txtR.Enabled = False

        'don't allow tabbing in and out
        txtA.TabStop = False
        txtB.TabStop = False
        txtC.TabStop = False
        txtD.TabStop = False
        txtF.TabStop = False
        txtG.TabStop = False
        txtH.TabStop = False
        txtI.TabStop = False
        txtJ.TabStop = False
        txtK.TabStop = False
        txtL.TabStop = False
        txtM.TabStop = False
        txtN.TabStop = False
        txtO.TabStop = False
        txtP.TabStop = False
        txtQ.TabStop = False
        txtR.TabStop = False

    End Sub
    ''' <summary>
    ''' Copies frmSystems.mSystem into this form's mSystem element by element, so the two systems
    ''' keep separate array objects. mSystem's arrays must already be allocated, which Load does.
    ''' </summary>
    Private Sub CopySystem()
        Dim i1 As Integer
        Dim eqnloop As Integer

        'COPY VARIABLES
        For eqnloop = 0 To 5
            ' Only indexes 0 to 5 are copied, so slot 6 of these seven-slot arrays keeps its own
            ' value.
            mSystem.equation(eqnloop) = frmSystems.mSystem.equation(eqnloop)
            mSystem.variables(eqnloop) = frmSystems.mSystem.variables(eqnloop)
            mSystem.init_variables(eqnloop) = frmSystems.mSystem.init_variables(eqnloop)
            mSystem.selected(eqnloop) = frmSystems.mSystem.selected(eqnloop)
        Next

        'COPY PARAMETERS
        For i1 = 0 To 19
            ' Parameters 0 to 19 are copied; slot 20 of the 21-slot arrays is left as it is.
            mSystem.parameters(i1) = frmSystems.mSystem.parameters(i1)
            mSystem.init_parameters(i1) = frmSystems.mSystem.init_parameters(i1)
        Next
        'PARAMETER/VARIABLE ARRAY
        mSystem.t_start = frmSystems.mSystem.t_start
        mSystem.t_end = frmSystems.mSystem.t_end
        mSystem.expression = frmSystems.mSystem.expression
        mSystem.exists = frmSystems.mSystem.exists
        mSystem.comment = frmSystems.mSystem.comment
        mSystem.stepsize = frmSystems.mSystem.stepsize
        'COPY EXPRESSION INCLUSION
        mSystem.expressionselected = frmSystems.mSystem.expressionselected
    End Sub

End Class
