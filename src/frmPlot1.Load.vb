' Prepares the plotting form when it loads. It copies window limits, combo and checkbox settings,
' pens and the chosen solver from frmSystems, then builds six equation parsers and one expression
' parser and registers the letter names each may use. It also stores the form's text boxes in
' indexed arrays so other code can reach them by variable or parameter index. The Load handler
' keeps mblnOKNow False while it fills controls, so event code waits until the system is known,
' and sets it True before the final refresh calls. CopyInitialState saves a snapshot of the
' settings after loading, and ReturnInitialState writes that snapshot back.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Partial Public Class frmPlot1
    Inherits System.Windows.Forms.Form

    ' Indices of the variable boxes (u to z), and letter offsets from "a" of the parameter boxes
    ' (e is the constant); TI indexes the t limits, TI0 and TI1 the t0 and t1 boxes.
    Private Const UI As Integer = 0, VI As Integer = 1, WI As Integer = 2, XI As Integer = 3, YI As Integer = 4, ZI As Integer = 5
    ''' <summary>
    ''' Index 4 is left out because e is the constant, so mtxtParameter(4) is never set here. AI to
    ''' DI and FI to RI each form an unbroken run, which lets InitializeEquation loop over them and
    ''' turn an index into its letter with Chr(i + Asc("a")); for example 5 gives "f" and 17 gives
    ''' "r".
    ''' </summary>
    Private Const AI As Integer = 0, BI As Integer = 1, CI As Integer = 2, DI As Integer = 3, FI As Integer = 5, GI As Integer = 6
    Private Const HI As Integer = 7, II As Integer = 8, JI As Integer = 9, KI As Integer = 10, LI As Integer = 11, MI As Integer = 12
    Private Const NI As Integer = 13, OI As Integer = 14, PI As Integer = 15, QI As Integer = 16, RI As Integer = 17
    ''' <summary>
    ''' TI and TI0 are both 6, but they index different arrays. TI indexes the t limits in mtxtMin
    ''' and mtxtMax, while TI0 and TI1 index the t0 and t1 boxes in mtxtInitial (slots 6 and 7), so
    ''' sharing the number 6 causes no clash.
    ''' </summary>
    Private Const TI As Integer = 6, TI0 As Integer = 6, TI1 As Integer = 7

    ''' <summary>
    ''' The order of steps matters here. The mSystem arrays are sized and the seven parsers are
    ''' created before InitializeEquation registers names on them. The saved settings are restored
    ''' while mblnOKNow is False, and the index arrays, refresh and snapshot follow only after it is
    ''' set True.
    ''' </summary>
    Private Sub frmPlot1_Load(ByVal sender As Object, _
    ByVal e As System.EventArgs) Handles MyBase.Load
        '-----------------------------------------------------

        mfrm = Me    'global reference to this form

        WMin = False

        'Hide buttons 2 and 4 (multiple equations)
        'or
        'Hide buttons 1, 3 and 5 (no multiple equations)
        HideControls.HideButtons(frmSystems.mbtnPlot2, frmSystems.mbtnPlot4)
        HideControls.HideMenus(frmSystems.mmnu2, frmSystems.mmnu4)
        NameMenuItems()

        'Put this code in the form's Load event handler

        mintMeClientRectangleWidth = ClientRectangle.Width
        mintMeClientRectangleHeight = ClientRectangle.Height

        TabControl1.SelectedIndex = 3

        ' It stays False through every combo, checkbox and radio assignment below, and through the
        ' restore of the variable combos and tab. It is set back to True only after those are
        ' done.
        mblnOKNow = False  'wait to process events until System is known

        ' This value is overwritten when InitializeWindowSizes copies the limits from frmSystems a
        ' few lines further on.
        txtUMin.Text = "-10"

        'Turn off the Help button, if necessary
        If frmSystems.mblnHideHelp = True Then
            btnHelp.Enabled = False
        End If

        _PlotToolTip.SetToolTip(pboPlot, "New")

        ' The back buffer takes the picture box size as it is at load time.
        mPbmp = New Bitmap(pboPlot.Width, pboPlot.Height)

        ' Exposes the decimals combo through a field so code outside this handler can read the
        ' chosen precision.
        mcboDecimals = cboDecimals

        'This sets the delay before tooltip is displayed
        _PlotToolTip.AutoPopDelay = 500

        'This sets the delay before mouse moved is fired
        _PlotToolTip.InitialDelay = 100

        'This displays the tooltip as soon as it receives focus
        _PlotToolTip.ReshowDelay = 0

        'This displays the tooltip even though the form is showing
        'but the reason it is needed is so that the tooltip "disappears"
        'when the form is moved - otherwise, it becomes an annoyance
        _PlotToolTip.ShowAlways = True

        global_show_coordinates = True

        ' Pens are reference objects, so this form draws with the same Pen instances that
        ' frmSystems holds, not with copies.
        mPenAxis = frmSystems.mPenAxis
        mPenDot = frmSystems.mPenDot
        mPenEuler = frmSystems.mPenEuler
        mPenHeun = frmSystems.mPenHeun
        mPenRK4 = frmSystems.mPenRK4
        mPenExpression = frmSystems.mPenExpression
        mPenSlope = frmSystems.mPenSlope

        mblnRepaint = False

        'Get pointers to the global textboxes of Min and Max so they can be used
        'outside of this form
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


        btnT1toT0.Enabled = False
        btnT1toT0Again.Enabled = False
        mnuContinuePlot.Enabled = False
        mblnPlotMultipleSolutions = False  'To be determined later by the user

        'Add Access via properties (see frmSystems_Load)
        Me.mblnCancelCalculating = False
        HideProgressBar()

        GetForwardAndBackFonts()

        'Set the value of the cboDecimals combo box
        If frmSystems.mcboDecimals <> -1 Then
            cboDecimals.SelectedIndex = frmSystems.mcboDecimals
            cboDirectionFieldX.SelectedIndex = frmSystems.mcboDirectionFieldX
            cboDirectionFieldY.SelectedIndex = frmSystems.mcboDirectionFieldY
            cboSolutionsH.SelectedIndex = frmSystems.mcboSolutionsH
            cboSolutionsV.SelectedIndex = frmSystems.mcboSolutionsV

            ' The saved flags are strings, so only the exact text "True" checks a box; any other
            ' text, including an empty one, unchecks it.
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
            cboDecimals.SelectedIndex = 1
            cboDirectionFieldX.SelectedIndex = 10
            cboDirectionFieldY.SelectedIndex = 10
            cboSolutionsH.SelectedIndex = 5
            cboSolutionsV.SelectedIndex = 15
            cboSameLength.Checked = True
            cboVector.Checked = False
            cboShowInit.Checked = True
            cboPlotForwardAndBackward.Checked = False
        End If

        'Set the value of the Coordinates tab
        If frmSystems.mchkCoordinatesState = "Checked" Then
            chkCoordinates.Checked = True
            global_show_coordinates = True
        Else
            chkCoordinates.Checked = False
            global_show_coordinates = False
        End If

        'Set Option state to be same as option from frmSystems
        If frmSystems.mrbtPlot1box <> -1 Then

            ' A saved value outside 0 to 3 selects no case, so the radio buttons keep whatever
            ' state they already have.
            Select Case frmSystems.mrbtPlot1box
                Case 0
                    rbtEuler.Checked = True
                Case 1
                    rbtHeun.Checked = True
                Case 2
                    rbtRK4.Checked = True
                Case 3
                    rbtARK4.Checked = True
            End Select
        End If

        ' ReDim with an upper bound of 6 gives seven slots (0 to 6), and 20 gives twenty-one.
        ' CopySystem fills only slots 0 to 5 and 0 to 19.
        ReDim mSystem.equation(6)
        ReDim mSystem.variables(6)
        ReDim mSystem.selected(6)
        ReDim mSystem.parameters(20)

        ReDim mSystem.init_variables(6)
        ReDim mSystem.init_parameters(20)

        ReDim mFinalVariableValues(6)
        ReDim mstrParameters(20)
        ReDim mstrVariables(6)

        ' One parser per equation is created here. They must exist before InitializeEquation runs,
        ' because that method calls AddVariable on each of them and on mExpression.
        mEquation(0) = New EQParser
        mEquation(1) = New EQParser
        mEquation(2) = New EQParser
        mEquation(3) = New EQParser
        mEquation(4) = New EQParser
        mEquation(5) = New EQParser

        mExpression = New EQParser

        InitializeEquation()

        InitializeWindowSizes()

        InitializeSystems()

        InitializeGlobalTextBoxes()

        ' When no independent index was saved (-1), both variable combos keep their designer
        ' selection and the tab stays on index 3, which was set above.
        If frmSystems.mInDependentIndex <> -1 Then

            cboIndependentVariable.SelectedIndex = frmSystems.mInDependentIndex
            cboDependentVariable.SelectedIndex = frmSystems.mDependentIndex
            TabControl1.SelectedIndex = frmSystems.mTabIndex

        End If

        mblnOKNow = True    'enable code to continue

        btnUndo.Enabled = False
        mnuUndo.Enabled = False

        'Set the zoom factor to 1
        cboZoom.SelectedIndex = 0

        ' The mtxtInitial, mtxtMin and mtxtMax arrays are filled only here, so code that reads
        ' them through these arrays must run after this call.
        InitializeTextboxs()

        UpdateXYMaxAndMin()

        UpdateParametersAndCBOs()  'This is called to populate the cbo box for parameters
        RefreshScreen(False)
        SetSomeEquations()
        ShowContextMenu()

        ' The snapshot is taken last, so ReturnInitialState can restore exactly the settings the
        ' form had when loading finished.
        CopyInitialState()

        PlaceControls()
        mblnDeclinedWarning = False
    End Sub

    Private Sub NameMenuItems()

        btnMultipleSolutionsH.Text = Names.mstrBtnHorizontal
        btnMultipleSolutions.Text = Names.mstrBtnVertical
        mnuMultipleSolutionsH.Text = Names.mstrMnuHorizontal
        mnuMultipleSolutions.Text = Names.mstrMnuVertical

    End Sub

    ''' <summary>
    ''' The copy text boxes must already exist, because only their Text is set. If no solver radio
    ''' button is checked, mrbtPlot1BoxCopy keeps its earlier value.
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

        mPlot1WidthCopy = Me.Width   'frmPlot1
        mPlot1HeightCopy = Me.Height 'frmPlot1

        mDependentIndexCopy = cboDependentVariable.SelectedIndex
        mIndependentIndexCopy = cboIndependentVariable.SelectedIndex

        mTabIndexCopy = TabControl1.SelectedIndex

        mblnCoordinatesStateCopy = chkCoordinates.Checked
        mcboDecimalsCopy = cboDecimals.SelectedIndex   'CoordinatesDecimals 
        mcboDirectionFieldXCopy = cboDirectionFieldX.SelectedIndex  'direction field
        mcboDirectionFieldYCopy = cboDirectionFieldY.SelectedIndex

        mcboSolutionsHCopy = cboSolutionsH.SelectedIndex
        mcboSolutionsVCopy = cboSolutionsV.SelectedIndex
        mblnSameLengthCopy = cboSameLength.Checked  'solution type
        mblnVectorCopy = cboVector.Checked

        ' This overwrites the t0 and t1 strings that InitializeWindowSizes stored, using whatever
        ' the boxes hold at snapshot time.
        mstrT0 = txtT0.Text
        mstrT1 = txtT1.Text

        If rbtEuler.Checked Then
            mrbtPlot1BoxCopy = 0
        ElseIf rbtHeun.Checked Then
            mrbtPlot1BoxCopy = 1
        ElseIf rbtRK4.Checked Then
            mrbtPlot1BoxCopy = 2
        ElseIf rbtARK4.Checked Then
            mrbtPlot1BoxCopy = 3
        End If

    End Sub

    ''' <summary>
    ''' Restores only the settings that CopyInitialState saved; the show-initial and
    ''' forward-and-backward checkboxes are left as they are. Setting SelectedIndex and Checked can
    ''' raise those controls' change events during the restore.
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

        Me.Width = mPlot1WidthCopy  'frmPlot1
        Me.Height = mPlot1HeightCopy

        ' The dependent combo is restored before the independent one, which is the reverse of the
        ' order used in the Load handler.
        cboDependentVariable.SelectedIndex = mDependentIndexCopy
        cboIndependentVariable.SelectedIndex = mIndependentIndexCopy

        TabControl1.SelectedIndex = mTabIndexCopy

        chkCoordinates.Checked = mblnCoordinatesStateCopy
        cboDecimals.SelectedIndex = mcboDecimalsCopy 'CoordinatesDecimals
        cboDirectionFieldX.SelectedIndex = mcboDirectionFieldXCopy  'direction field
        cboDirectionFieldY.SelectedIndex = mcboDirectionFieldYCopy
        cboSolutionsH.SelectedIndex = mcboSolutionsHCopy
        cboSolutionsV.SelectedIndex = mcboSolutionsVCopy
        cboSameLength.Checked = mblnSameLengthCopy  'solution type
        cboVector.Checked = mblnVectorCopy

        txtT0.Text = mstrT0
        txtT1.Text = mstrT1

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
    ''' The variable array is indexed 0 to 5 for u to z. The parameter array is indexed by letter
    ''' offset, so slot 4 (e) is left unset.
    ''' </summary>
    Private Sub InitializeGlobalTextBoxes()
        'This sub stores pointers to the original textboxes in this form

        mtxtVariable(UI) = txtU
        mtxtVariable(VI) = txtV
        mtxtVariable(WI) = txtW
        mtxtVariable(XI) = txtX
        mtxtVariable(YI) = txtY
        mtxtVariable(ZI) = txtZ

        mtxtParameter(AI) = txtA
        mtxtParameter(BI) = txtB
        mtxtParameter(CI) = txtC
        mtxtParameter(DI) = txtD
        mtxtParameter(FI) = txtF
        mtxtParameter(GI) = txtG
        mtxtParameter(HI) = txtH
        mtxtParameter(II) = txtI
        mtxtParameter(JI) = txtJ
        mtxtParameter(KI) = txtK
        mtxtParameter(LI) = txtL
        mtxtParameter(MI) = txtM
        mtxtParameter(NI) = txtN
        mtxtParameter(OI) = txtO
        mtxtParameter(PI) = txtP
        mtxtParameter(QI) = txtQ
        mtxtParameter(RI) = txtR

    End Sub

    ''' <summary>
    ''' Because the method is Shared, it works only on the shared parsers. Each of the six equation
    ''' parsers receives 25 single-letter names: a to d, f to r and s to z, with e skipped. A failed
    ''' AddVariable shows the parser's message and the loop carries on.
    ''' </summary>
    Public Shared Sub InitializeEquation()
        'This subroutine adds the equations to mEquation() 
        Dim i, n As Integer

        For n = 0 To 5
            For i = UI To DI
                If Not mEquation(n).AddVariable(Chr(i + Asc("a")).ToString) Then
                    MsgBox(mEquation(n).GetErrorMessage)
                End If
            Next i

            For i = FI To RI
                If Not mEquation(n).AddVariable(Chr(i + Asc("a")).ToString) Then
                    MsgBox(mEquation(n).GetErrorMessage)
                End If
            Next i

            ' Offsets 18 to 25 are s through z (Chr(115) to Chr(122)). This covers t and the six
            ' variables u to z.
            For i = 18 To 25
                If Not mEquation(n).AddVariable(Chr(i + Asc("a")).ToString) Then
                    MsgBox(mEquation(n).GetErrorMessage)
                End If
            Next i
        Next n


        ' The expression parser receives a to d and f to r, then t on its own, for 18 names. It is
        ' not given s or u to z.
        For i = UI To DI
            If Not mExpression.AddVariable(Chr(i + Asc("a")).ToString) Then
                MsgBox(mExpression.GetErrorMessage)
            End If
        Next i

        For i = FI To RI
            If Not mExpression.AddVariable(Chr(i + Asc("a")).ToString) Then
                MsgBox(mExpression.GetErrorMessage)
            End If
        Next i

        If Not mExpression.AddVariable("t") Then
            MsgBox(mExpression.GetErrorMessage)
        End If


    End Sub

    ''' <summary>
    ''' mtxtInitial uses eight slots here: 0 to 5 for the variables and 6 and 7 for t0 and t1.
    ''' </summary>
    Private Sub InitializeTextboxs()

        mtxtInitial(UI) = txtU
        mtxtInitial(VI) = txtV
        mtxtInitial(WI) = txtW
        mtxtInitial(XI) = txtX
        mtxtInitial(YI) = txtY
        mtxtInitial(ZI) = txtZ
        mtxtInitial(TI0) = txtT0
        mtxtInitial(TI1) = txtT1

        mtxtMin(UI) = txtUMin
        mtxtMax(UI) = txtUMax

        mtxtMin(VI) = txtVMin
        mtxtMax(VI) = txtVMax

        mtxtMin(WI) = txtWMin
        mtxtMax(WI) = txtWMax

        mtxtMin(XI) = txtXMin
        mtxtMax(XI) = txtXMax

        mtxtMin(YI) = txtYmin
        mtxtMax(YI) = txtYMax

        mtxtMin(ZI) = txtZMin
        mtxtMax(ZI) = txtZMax

        mtxtMin(TI) = txtTMin
        mtxtMax(TI) = txtTMax


    End Sub

    ''' <summary>
    ''' Maps the pixel position linearly onto the current plot limits. For example, with XMin -10,
    ''' XMax 10 and a box width of 402, e.X = 200 gives 20 * 200 / 400 - 10 = 0.
    ''' </summary>
    Private Sub DemoPictureBox_MouseMove(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.MouseEventArgs) Handles pboPlot.MouseMove

        'Get the coordinates of the mouse based upon the minimums and maximums
        'as a reference (not pixels as reference)

        Dim newXCoord As Double
        Dim newYCoord As Double
        Dim strXCoord As String
        Dim strYCoord As String

        newXCoord = (global_XMax - global_XMin) * e.X / (pboPlot.Width - 2) + global_XMin
        ' The sign is negated because pixel Y grows downward: e.Y = 0 maps to YMax, and e.Y =
        ' Height - 2 maps to YMin.
        newYCoord = -(global_YMax - global_YMin) * e.Y / (pboPlot.Height - 2) + global_YMax

        ' The unformatted full-precision values are kept in fields, separate from the rounded text
        ' shown in the label.
        mstrXMouseCoordinate = newXCoord.ToString
        mstrYMouseCoordinate = newYCoord.ToString

        ' Combo index 0 gives one decimal place, so each index step adds one digit.
        strXCoord = FormatNumber(newXCoord, cboDecimals.SelectedIndex + 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        strYCoord = FormatNumber(newYCoord, cboDecimals.SelectedIndex + 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        lblCoordinates.Text = "(" & strXCoord & ", " & strYCoord & ")"

        ' Setting an empty tooltip string stops the tip from showing while coordinates are turned
        ' off.
        If global_show_coordinates = False Then
            Me._PlotToolTip.SetToolTip(Me.pboPlot, "")
        Else
            ' Chr(13) puts the hint on a second line below the coordinates.
            Me._PlotToolTip.SetToolTip(Me.pboPlot, _
            "(" & strXCoord & ", " & strYCoord & _
            ")" & Chr(13) & "Click to make this point the center of the plotting window.")
        End If
    End Sub

    ''' <summary>
    ''' Copies the plot limits from frmSystems. It also locks the limit, initial-value and parameter
    ''' boxes and takes them out of the tab order, and it resets the initial values to "0" with
    ''' their checkboxes cleared.
    ''' </summary>
    Private Sub InitializeWindowSizes()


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

        ' If an independent index was saved, the t limits come from frmSystems' own limit boxes;
        ' if not, they fall back to the system's start and end times.
        If frmSystems.mInDependentIndex <> -1 Then
            txtTMin.Text = frmSystems.mtxtTMin.Text
            txtTMax.Text = frmSystems.mtxtTMax.Text
        Else
            txtTMin.Text = frmSystems.mSystem.t_start
            txtTMax.Text = frmSystems.mSystem.t_end
        End If

        ' Unlike the t limits, t0 and t1 always come from the system's start and end times.
        txtT0.Text = frmSystems.mSystem.t_start
        txtT1.Text = frmSystems.mSystem.t_end
        mstrT0 = txtT0.Text
        mstrT1 = txtT1.Text

        'Disable the initial boxes
        txtUMin.Enabled = False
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

        'Disable the tabstops for the initial boxes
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

        'Disable the initial textboxes
        txtU.Enabled = False
        txtV.Enabled = False
        txtW.Enabled = False
        txtX.Enabled = False
        txtY.Enabled = False
        txtZ.Enabled = False

        txtU.Text = "0"
        txtV.Text = "0"
        txtW.Text = "0"
        txtX.Text = "0"
        txtY.Text = "0"
        txtZ.Text = "0"

        chkU.Checked = False
        chkV.Checked = False
        chkW.Checked = False
        chkX.Checked = False
        chkY.Checked = False
        chkZ.Checked = False

        'Disable the parameter textboxes
        txtA.Enabled = False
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

        'Disable the parameter tabstops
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
    ''' Copies the system record from frmSystems one field at a time. The loops cover equation slots
    ''' 0 to 5 and parameter slots 0 to 19, so the last slot of each array sized in the Load handler
    ''' is not touched.
    ''' </summary>
    Private Sub CopySystem()
        Dim i As Integer

        For i = 0 To 5
            mSystem.equation(i) = frmSystems.mSystem.equation(i)
            mSystem.variables(i) = frmSystems.mSystem.variables(i)
            mSystem.init_variables(i) = frmSystems.mSystem.init_variables(i)
            mSystem.selected(i) = frmSystems.mSystem.selected(i)
        Next i

        For i = 0 To 19
            mSystem.parameters(i) = frmSystems.mSystem.parameters(i)
            mSystem.init_parameters(i) = frmSystems.mSystem.init_parameters(i)
        Next i

        mSystem.t_start = frmSystems.mSystem.t_start
        mSystem.t_end = frmSystems.mSystem.t_end
        mSystem.expression = frmSystems.mSystem.expression
        mSystem.exists = frmSystems.mSystem.exists
        mSystem.comment = frmSystems.mSystem.comment
        mSystem.stepsize = frmSystems.mSystem.stepsize
        mSystem.expressionselected = frmSystems.mSystem.expressionselected

    End Sub


End Class
