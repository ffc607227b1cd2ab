' Sets up the four-plot window when it loads. It copies pens, axis ranges, display options and the
' chosen system from frmSystems, allocates one bitmap per plot, creates the equation parsers and
' registers their letters, then draws each plot once. At the end, CopyInitialState takes a
' snapshot of the ranges, combo choices and numerical method, and ReturnInitialState can put that
' snapshot back later. The text-box arrays built here share one index order: u, v, w, x, y, z at 0
' to 5, then t. The mouse-move handlers turn a pixel in any plot into that plot's own coordinates
' for the label and tooltip.
Option Strict Off
Option Explicit On
Partial Public Class frmPlot4
    Inherits System.Windows.Forms.Form

    Private Sub frmPlot4_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        mfrm = Me
        WMin = False

        HideControls.HideButtons(frmSystems.mbtnPlot1, frmSystems.mbtnPlot2)
        HideControls.HideMenus(frmSystems.mmnu1, frmSystems.mmnu2)
        NameMenuItems()
        CloneContextMenu()
        frmSystems.mgrpNumericalOperations.Enabled = True

        mblnInPlot1 = False
        mblnInPlot2 = False
        mblnInPlot3 = False
        mblnInPlot4 = False

        ' The client size is recorded before PlaceControls runs at the end of this handler, so it
        ' holds the size at load time.
        mintMeClientRectangleWidth = Me.ClientRectangle.Width
        mintMeClientRectangleHeight = Me.ClientRectangle.Height

        ' Index 3 is the fourth tab. It is the default and is replaced below only when saved combo
        ' indices exist.
        Me.TabControl1.SelectedIndex = 3

        ' mblnOKNow stays False until the variable combo boxes below have been set, so anything
        ' that reads it during setup sees False.
        mblnOKNow = False

        Me.txtUMin.Text = "-10"
        If frmSystems.mblnHideHelp = True Then
            Me.btnHelp.Enabled = False
        End If

        ' Each plot gets half of pnlMain in each direction, less 2 pixels of height; an 800 x 600
        ' panel gives 400 x 298. CInt rounds halves to even, so a width of 801 also gives 400.
        mintPlotWidth = CInt(Me.pnlMain.Width / 2)
        mintPlotHeight = CInt(Me.pnlMain.Height / 2) - 2

        _PlotToolTip.SetToolTip(Me.pboPlot1, "New")

        ' There is one bitmap per plot, all the same size, sized once here from pnlMain as it is
        ' at load.
        mPbmp1 = New System.Drawing.Bitmap(mintPlotWidth, mintPlotHeight)
        mPbmp2 = New System.Drawing.Bitmap(mintPlotWidth, mintPlotHeight)
        mPbmp3 = New System.Drawing.Bitmap(mintPlotWidth, mintPlotHeight)
        mPbmp4 = New System.Drawing.Bitmap(mintPlotWidth, mintPlotHeight)

        ' The delays are in milliseconds: the tip shows after 100 ms, hides after 500 ms and
        ' reshows at once, and ShowAlways keeps it showing even when the form is not active.
        _PlotToolTip.AutoPopDelay = 500
        _PlotToolTip.InitialDelay = 100
        _PlotToolTip.ReshowDelay = 0
        _PlotToolTip.ShowAlways = True

        global_show_coordinates = True

        ' The pens are taken from frmSystems rather than created, so both forms draw with the same
        ' Pen objects.
        mPenAxis = frmSystems.mPenAxis
        mPenDot = frmSystems.mPenDot
        mPenEuler = frmSystems.mPenEuler
        mPenHeun = frmSystems.mPenHeun
        mPenRK4 = frmSystems.mPenRK4
        mPenExpression = frmSystems.mPenExpression
        mPenSlope = frmSystems.mPenSlope

        mblnRepaint = False

        ' These fields are pointed at this form's range boxes, so reads through mtxtUMin and its
        ' siblings see this form's values.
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

        ' Copying t1 back to t0 and continuing a plot start disabled on every load.
        Me.btnT1toT0.Enabled = False
        Me.btnT1toT0Again.Enabled = False
        mnuContinuePlot.Enabled = False

        mblnPlotMultipleSolutions = False
        mblnCancelCalculating = False
        Call HideProgressBar()

        GetForwardAndBackFonts()

        ' cboUp is cleared here because the default branch below never sets it, so it stays
        ' unchecked when nothing was saved.
        Me.cboUp.Checked = False

        'I put these in here so that options on form1 are recalled properly

        If frmSystems.mcboDecimals <> -1 Then
            ' An mcboDecimals value of -1 means frmSystems holds no saved options; otherwise every
            ' option is copied back. The check-box options are stored as strings, so only the
            ' exact text "True" checks a box.
            Me.cboDecimals.SelectedIndex = frmSystems.mcboDecimals
            Me.cboDirectionFieldX.SelectedIndex = frmSystems.mcboDirectionFieldX
            Me.cboDirectionFieldY.SelectedIndex = frmSystems.mcboDirectionFieldY
            Me.cboSolutionsH.SelectedIndex = frmSystems.mcboSolutionsH
            Me.cboSolutionsV.SelectedIndex = frmSystems.mcboSolutionsV

            If frmSystems.mcboSameLength = "True" Then
                Me.cboSameLength.Checked = True
            Else
                Me.cboSameLength.Checked = False
            End If

            If frmSystems.mcboVector = "True" Then
                Me.cboVector.Checked = True
            Else
                Me.cboVector.Checked = False
            End If

            If frmSystems.mcboUp = "True" Then
                Me.cboUp.Checked = True
            Else
                Me.cboUp.Checked = False
            End If

            If frmSystems.mcboShowInit = "True" Then
                Me.cboShowInit.Checked = True
            Else
                Me.cboShowInit.Checked = False
            End If

            If frmSystems.mcboPlotForwardAndBackward = "True" Then
                Me.cboPlotForwardAndBackward.Checked = True
            Else
                Me.cboPlotForwardAndBackward.Checked = False
            End If
        Else
            ' These are the defaults when nothing was saved: decimals index 1, which gives two
            ' decimals in the mouse readout, index 10 for both direction-field combos and 5 for
            ' both solution combos. cboSameLength and cboShowInit are on; cboVector and
            ' cboPlotForwardAndBackward are off.
            Me.cboDecimals.SelectedIndex = 1
            Me.cboDirectionFieldX.SelectedIndex = 10
            Me.cboDirectionFieldY.SelectedIndex = 10
            Me.cboSolutionsH.SelectedIndex = 5
            Me.cboSolutionsV.SelectedIndex = 5
            Me.cboSameLength.Checked = True
            Me.cboVector.Checked = False
            Me.cboShowInit.Checked = True
            Me.cboPlotForwardAndBackward.Checked = False
        End If

        ' Only the exact string "Checked" turns coordinates on; any other stored value, empty
        ' included, turns them off. This overwrites the True set earlier.
        If frmSystems.mchkCoordinatesState = "Checked" Then
            Me.chkCoordinates.Checked = True
            global_show_coordinates = True
        Else
            Me.chkCoordinates.Checked = False
            global_show_coordinates = False
        End If

        ' A value of -1 means no method was saved. Then, as with any value outside 0 to 3, the
        ' radio buttons keep their designer state.
        If frmSystems.mrbtPlot1box <> -1 Then
            'set the numerical method last shown for plot 1
            Select Case frmSystems.mrbtPlot1box
                Case 0
                    Me.rbtEuler.Checked = True
                Case 1
                    Me.rbtHeun.Checked = True
                Case 2
                    Me.rbtRK4.Checked = True
                Case 3
                    Me.rbtARK4.Checked = True
            End Select
        End If

        ' New String(6) {} gives seven elements (0 to 6) and New Boolean(20) {} gives 21. Fresh
        ' arrays are made on each load, so values left from an earlier opening are dropped.
        mSystem.equation = New String(6) {}
        mSystem.variables = New Boolean(6) {}
        mSystem.selected = New Boolean(6) {}
        mSystem.parameters = New Boolean(20) {}
        mSystem.init_variables = New String(6) {}
        mSystem.init_parameters = New String(20) {}
        mFinalVariableValues = New Double(6) {}
        mstrParameters = New String(20) {}
        mstrVariables = New String(6) {}

        ' The six equation parsers are indexed 0 to 5. They and mExpression must exist before
        ' InitializeEquation, which registers letters on every one.
        For i As Integer = 0 To 5
            mEquation(i) = New EQParser
        Next

        mExpression = New EQParser

        ' Order matters here: InitializeEquation needs the parsers just created, and
        ' InitializeWindowSizes fills the range and time boxes that CopyInitialState records at
        ' the end.
        InitializeEquation()
        InitializeWindowSizes()
        InitializeSystems()
        InitializeGlobalTextBoxes()

        'If a system was selected, not None or slope field then initialize the comboboxes
        If frmSystems.mInDependentIndex3 <> -1 Then
            ' An mInDependentIndex3 value of -1 means no combo state was saved; in that case the
            ' designer selections and tab index 3 stay.
            Me.cboIndependentVariable1.SelectedIndex = frmSystems.mInDependentIndex1
            Me.cboDependentVariable1.SelectedIndex = frmSystems.mDependentIndex1
            Me.cboIndependentVariable2.SelectedIndex = frmSystems.mInDependentIndex2
            Me.cboDependentVariable2.SelectedIndex = frmSystems.mDependentIndex2
            Me.cboIndependentVariable3.SelectedIndex = frmSystems.mInDependentIndex3
            Me.cboDependentVariable3.SelectedIndex = frmSystems.mDependentIndex3
            Me.cboIndependentVariable4.SelectedIndex = frmSystems.mInDependentIndex4
            Me.cboDependentVariable4.SelectedIndex = frmSystems.mDependentIndex4
            Me.TabControl1.SelectedIndex = frmSystems.mTabIndex
        End If

        ' From here on mblnOKNow is True, since every combo selection above is already made.
        mblnOKNow = True
        mnuUndo.Enabled = False
        Me.cboZoom.SelectedIndex = 0

        InitializeTextboxs()
        UpdateXYMaxAndMin()
        UpdateParametersAndCBOs()

        ' There are four calls, each with a single True in a different one of the last four
        ' arguments and False in the first, so each plot is drawn once.
        RefreshScreen(False, True, False, False, False)
        RefreshScreen(False, False, True, False, False)
        RefreshScreen(False, False, False, True, False)
        RefreshScreen(False, False, False, False, True)

        SetSomeEquations()
        ShowContextMenu()
        ' The snapshot is taken after all restoring and drawing, so it holds what the user first
        ' sees; ReturnInitialState puts these values back.
        CopyInitialState()
        UpdateContextMenu()

        Call PlaceControls()

        mblnDeclinedWarning = False

    End Sub

    ''' <summary>
    ''' Records the text of every range and time box, the form size, the four combo pairs, the tab,
    ''' the display options, t0/t1 and the numerical method for ReturnInitialState. cboShowInit and
    ''' cboPlotForwardAndBackward are not part of the snapshot.
    ''' </summary>
    Private Sub CopyInitialState()
        mtxtUMinCopy.Text = Me.txtUMin.Text
        mtxtUMaxCopy.Text = Me.txtUMax.Text
        mtxtVMinCopy.Text = Me.txtVMin.Text
        mtxtVMaxCopy.Text = Me.txtVMax.Text
        mtxtWMinCopy.Text = Me.txtWMin.Text
        mtxtWMaxCopy.Text = Me.txtWMax.Text
        mtxtXMinCopy.Text = Me.txtXMin.Text
        mtxtXMaxCopy.Text = Me.txtXMax.Text
        mtxtYMinCopy.Text = Me.txtYmin.Text
        mtxtYMaxCopy.Text = Me.txtYMax.Text
        mtxtZMinCopy.Text = Me.txtZMin.Text
        mtxtZMaxCopy.Text = Me.txtZMax.Text

        mtxtTMinCopy.Text = Me.txtTMin.Text
        mtxtTMaxCopy.Text = Me.txtTMax.Text

        ' The whole form size is stored, not the plot size.
        mPlot1WidthCopy = Me.Width
        mPlot1HeightCopy = Me.Height

        mDependentIndexCopy1 = Me.cboDependentVariable1.SelectedIndex
        mIndependentIndexCopy1 = Me.cboIndependentVariable1.SelectedIndex

        mDependentIndexCopy2 = Me.cboDependentVariable2.SelectedIndex
        mIndependentIndexCopy2 = Me.cboIndependentVariable2.SelectedIndex

        mDependentIndexCopy3 = Me.cboDependentVariable3.SelectedIndex
        mIndependentIndexCopy3 = Me.cboIndependentVariable3.SelectedIndex

        mDependentIndexCopy4 = Me.cboDependentVariable4.SelectedIndex
        mIndependentIndexCopy4 = Me.cboIndependentVariable4.SelectedIndex

        mTabIndexCopy = Me.TabControl1.SelectedIndex

        mblnCoordinatesStateCopy = Me.chkCoordinates.Checked

        mcboDecimalsCopy = Me.cboDecimals.SelectedIndex
        mcboDirectionFieldXCopy = Me.cboDirectionFieldX.SelectedIndex
        mcboDirectionFieldYCopy = Me.cboDirectionFieldY.SelectedIndex
        mcboSolutionsHCopy = Me.cboSolutionsH.SelectedIndex
        mcboSolutionsVCopy = Me.cboSolutionsV.SelectedIndex
        mblnSameLengthCopy = Me.cboSameLength.Checked
        mblnVectorCopy = Me.cboVector.Checked

        ' mstrT0 and mstrT1 are also set by InitializeWindowSizes; here they take the boxes'
        ' current text.
        mstrT0 = Me.txtT0.Text
        mstrT1 = Me.txtT1.Text

        ' If no method radio is checked, mrbtPlot1BoxCopy keeps whatever value it held before.
        If rbtEuler.Checked = True Then
            mrbtPlot1BoxCopy = 0
        ElseIf rbtHeun.Checked = True Then
            mrbtPlot1BoxCopy = 1
        ElseIf rbtRK4.Checked = True Then
            mrbtPlot1BoxCopy = 2
        ElseIf rbtARK4.Checked = True Then
            mrbtPlot1BoxCopy = 3
        End If

        mblnUpCopy = Me.cboUp.Checked

    End Sub

    ''' <summary>
    ''' Restores field for field what CopyInitialState recorded. It gives the load-time values only
    ''' if CopyInitialState has already run.
    ''' </summary>
    Private Sub ReturnInitialState()
        Me.txtUMin.Text = mtxtUMinCopy.Text
        Me.txtUMax.Text = mtxtUMaxCopy.Text
        Me.txtVMin.Text = mtxtVMinCopy.Text
        Me.txtVMax.Text = mtxtVMaxCopy.Text
        Me.txtWMin.Text = mtxtWMinCopy.Text
        Me.txtWMax.Text = mtxtWMaxCopy.Text
        Me.txtXMin.Text = mtxtXMinCopy.Text
        Me.txtXMax.Text = mtxtXMaxCopy.Text
        Me.txtYmin.Text = mtxtYMinCopy.Text
        Me.txtYMax.Text = mtxtYMaxCopy.Text
        Me.txtZMin.Text = mtxtZMinCopy.Text
        Me.txtZMax.Text = mtxtZMaxCopy.Text

        Me.txtTMin.Text = mtxtTMinCopy.Text
        Me.txtTMax.Text = mtxtTMaxCopy.Text

        ' The form is resized before the combos and options are set back.
        Me.Width = mPlot1WidthCopy
        Me.Height = mPlot1HeightCopy

        ' In each pair the dependent combo is set before the independent one, the same order in
        ' which CopyInitialState reads them.
        Me.cboDependentVariable1.SelectedIndex = mDependentIndexCopy1
        Me.cboIndependentVariable1.SelectedIndex = mIndependentIndexCopy1

        Me.cboDependentVariable2.SelectedIndex = mDependentIndexCopy2
        Me.cboIndependentVariable2.SelectedIndex = mIndependentIndexCopy2

        Me.cboDependentVariable3.SelectedIndex = mDependentIndexCopy3
        Me.cboIndependentVariable3.SelectedIndex = mIndependentIndexCopy3

        Me.cboDependentVariable4.SelectedIndex = mDependentIndexCopy4
        Me.cboIndependentVariable4.SelectedIndex = mIndependentIndexCopy4

        Me.TabControl1.SelectedIndex = mTabIndexCopy

        Me.chkCoordinates.Checked = mblnCoordinatesStateCopy

        Me.cboDecimals.SelectedIndex = mcboDecimalsCopy
        Me.cboDirectionFieldX.SelectedIndex = mcboDirectionFieldXCopy
        Me.cboDirectionFieldY.SelectedIndex = mcboDirectionFieldYCopy
        Me.cboSolutionsH.SelectedIndex = mcboSolutionsHCopy
        Me.cboSolutionsV.SelectedIndex = mcboSolutionsVCopy
        Me.cboSameLength.Checked = mblnSameLengthCopy
        Me.cboVector.Checked = mblnVectorCopy

        Me.txtT0.Text = mstrT0
        Me.txtT1.Text = mstrT1

        ' A stored value outside 0 to 3 leaves the radio buttons as they are.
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

        Me.cboUp.Checked = mblnUpCopy

    End Sub

    ''' <summary>
    ''' Index 4 of mtxtParameter is never assigned, matching the letter e that InitializeEquation
    ''' leaves out (Chr(4 + 97) is "e"). The indexes follow the alphabet, so txtF is at 5 and txtR
    ''' at 17.
    ''' </summary>
    Private Sub InitializeGlobalTextBoxes()

        ' The order is u, v, w, x, y, z at 0 to 5, the same as in mtxtInitial, mtxtMin and
        ' mtxtMax.
        mtxtVariable(0) = txtU
        mtxtVariable(1) = txtV
        mtxtVariable(2) = txtW
        mtxtVariable(3) = txtX
        mtxtVariable(4) = txtY
        mtxtVariable(5) = txtZ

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
    ''' Registers variable names on every parser, with Chr(l + 97) turning 0 into "a", 5 into "f",
    ''' 17 into "r", 18 into "s" and 25 into "z". The method is Shared, so it works on shared
    ''' parsers, and those must already be created, as the Load handler does.
    ''' </summary>
    Public Shared Sub InitializeEquation()

        For i As Integer = 0 To 5

            ' Each equation parser gets a to d, f to r and s to z, which takes in t and u to z; e
            ' (l = 4) is skipped.
            For l As Integer = 0 To 3
                ' A failed AddVariable shows the parser's error message, and the loop goes on with
                ' the next letter, so one failure does not stop setup.
                If Not mEquation(i).AddVariable(Chr(l + 97).ToString) Then
                    MsgBox(mEquation(i).GetErrorMessage)
                End If
            Next l

            For l As Integer = 5 To 17
                If Not mEquation(i).AddVariable(Chr(l + 97).ToString) Then
                    MsgBox(mEquation(i).GetErrorMessage)
                End If
            Next l

            For l As Integer = 18 To 25
                If Not mEquation(i).AddVariable(Chr(l + 97).ToString) Then
                    MsgBox(mEquation(i).GetErrorMessage)
                End If
            Next l

        Next i

        ' The expression parser gets only a to d, f to r and then t, so it has no s and none of u
        ' to z.
        For l As Integer = 0 To 3
            If Not mExpression.AddVariable(Chr(l + 97).ToString) Then
                MsgBox(mExpression.GetErrorMessage)
            End If
        Next l

        For l As Integer = 5 To 17
            If Not mExpression.AddVariable(Chr(l + 97).ToString) Then
                MsgBox(mExpression.GetErrorMessage)
            End If
        Next l

        If Not mExpression.AddVariable("t") Then
            MsgBox(mExpression.GetErrorMessage)
        End If

    End Sub

    ''' <summary>
    ''' mtxtInitial holds the six start values at 0 to 5, then t0 at 6 and t1 at 7. mtxtMin and
    ''' mtxtMax use 0 to 5 for u to z and 6 for t.
    ''' </summary>
    Private Sub InitializeTextboxs()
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
    ''' Maps the mouse pixel in plot 1 linearly onto the plot's range, with mintPlotWidth - 2 pixels
    ''' spanning X. For example, with XMin -10, XMax 10 and width 402, pixel 100 gives 20 * 100 /
    ''' 400 - 10 = -5.
    ''' </summary>
    Private Sub pboPlot1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles pboPlot1.MouseMove

        Dim _X As Double = (global_XMax1 - global_XMin1) * eventArgs.X / (mintPlotWidth - 2) + global_XMin1
        ' Screen Y grows downward, so Y starts at YMax at pixel 0 and falls. With YMin -10, YMax
        ' 10 and height 298, pixel 148 gives 10 - 20 * 148 / 296 = 0.
        Dim _Y As Double = -(global_YMax1 - global_YMin1) * eventArgs.Y / (mintPlotHeight - 2) + global_YMax1

        ' The full-precision values are kept in these fields; only the label and tooltip use the
        ' rounded text.
        mstrXMouseCoordinate1 = _X.ToString
        mstrYMouseCoordinate1 = _Y.ToString

        ' The number of decimals is the combo index plus one, so index 1 turns -5 into -5.00. With
        ' no selection (-1), no decimals are shown.
        Dim str1Short As String = FormatNumber((_X), Me.cboDecimals.SelectedIndex + 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        Dim str2Short As String = FormatNumber((_Y), Me.cboDecimals.SelectedIndex + 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        Me.lblCoordinates.Text = "(" & str1Short & ", " & str2Short & ")"

        ' With coordinates off, the tooltip text is emptied, but the label above has already been
        ' updated either way.
        If global_show_coordinates = False Then
            _PlotToolTip.SetToolTip(Me.pboPlot1, "")
        Else
            _PlotToolTip.SetToolTip(Me.pboPlot1, _
                                             "(" & str1Short & ", " & str2Short & ")" & vbCr _
                                             & "Click to make this point the center of the plotting window.")
        End If

    End Sub

    ''' <summary>
    ''' This is the same conversion as plot 1, using plot 2's range. All four plots share
    ''' mintPlotWidth and mintPlotHeight because their bitmaps are the same size.
    ''' </summary>
    Private Sub pboPlot2_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles pboPlot2.MouseMove

        Dim _X As Double = (global_XMax2 - global_XMin2) * eventArgs.X / (mintPlotWidth - 2) + global_XMin2
        Dim _Y As Double = -(global_YMax2 - global_YMin2) * eventArgs.Y / (mintPlotHeight - 2) + global_YMax2

        mstrXMouseCoordinate2 = _X.ToString
        mstrYMouseCoordinate2 = _Y.ToString

        Dim str1Short As String = FormatNumber((_X), Me.cboDecimals.SelectedIndex + 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        Dim str2Short As String = FormatNumber((_Y), Me.cboDecimals.SelectedIndex + 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        Me.lblCoordinates.Text = "(" & str1Short & ", " & str2Short & ")"

        If global_show_coordinates = False Then
            _PlotToolTip.SetToolTip(Me.pboPlot2, "")
        Else
            _PlotToolTip.SetToolTip(Me.pboPlot2, _
                                             "(" & str1Short & ", " & str2Short & ")" & vbCr _
                                             & "Click to make this point the center of the plotting window.")
        End If

    End Sub

    ''' <summary>
    ''' This is the same conversion, using plot 3's range.
    ''' </summary>
    Private Sub pboPlot3_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles pboPlot3.MouseMove

        Dim _X As Double = (global_XMax3 - global_XMin3) * eventArgs.X / (mintPlotWidth - 2) + global_XMin3
        Dim _Y As Double = -(global_YMax3 - global_YMin3) * eventArgs.Y / (mintPlotHeight - 2) + global_YMax3

        mstrXMouseCoordinate3 = _X.ToString
        mstrYMouseCoordinate3 = _Y.ToString

        Dim str1Short As String = FormatNumber((_X), Me.cboDecimals.SelectedIndex + 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        Dim str2Short As String = FormatNumber((_Y), Me.cboDecimals.SelectedIndex + 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        Me.lblCoordinates.Text = "(" & str1Short & ", " & str2Short & ")"

        If global_show_coordinates = False Then
            _PlotToolTip.SetToolTip(Me.pboPlot3, "")
        Else
            _PlotToolTip.SetToolTip(Me.pboPlot3, _
                                             "(" & str1Short & ", " & str2Short & ")" & vbCr _
                                             & "Click to make this point the center of the plotting window.")
        End If

    End Sub

    ''' <summary>
    ''' This is the same conversion, using plot 4's range.
    ''' </summary>
    Private Sub pboPlot4_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles pboPlot4.MouseMove

        Dim _X As Double = (global_XMax4 - global_XMin4) * eventArgs.X / (mintPlotWidth - 2) + global_XMin4
        Dim _Y As Double = -(global_YMax4 - global_YMin4) * eventArgs.Y / (mintPlotHeight - 2) + global_YMax4

        mstrXMouseCoordinate4 = _X.ToString
        mstrYMouseCoordinate4 = _Y.ToString

        Dim str1Short As String = FormatNumber((_X), Me.cboDecimals.SelectedIndex + 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        Dim str2Short As String = FormatNumber((_Y), Me.cboDecimals.SelectedIndex + 1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)
        Me.lblCoordinates.Text = "(" & str1Short & ", " & str2Short & ")"

        If global_show_coordinates = False Then
            _PlotToolTip.SetToolTip(Me.pboPlot4, "")
        Else
            _PlotToolTip.SetToolTip(Me.pboPlot4, _
                                             "(" & str1Short & ", " & str2Short & ")" & vbCr _
                                             & "Click to make this point the center of the plotting window.")
        End If

    End Sub

    ''' <summary>
    ''' Copies the u to z range text from frmSystems and sets the t window. It then resets the
    ''' initial-value and parameter boxes so each load starts from the same state.
    ''' </summary>
    Private Sub InitializeWindowSizes()

        Me.txtUMin.Text = frmSystems.mtxtUMin.Text
        Me.txtUMax.Text = frmSystems.mtxtUMax.Text
        Me.txtVMin.Text = frmSystems.mtxtVMin.Text
        Me.txtVMax.Text = frmSystems.mtxtVMax.Text
        Me.txtWMin.Text = frmSystems.mtxtWMin.Text
        Me.txtWMax.Text = frmSystems.mtxtWMax.Text
        Me.txtXMin.Text = frmSystems.mtxtXMin.Text
        Me.txtXMax.Text = frmSystems.mtxtXMax.Text
        Me.txtYmin.Text = frmSystems.mtxtYMin.Text
        Me.txtYMax.Text = frmSystems.mtxtYMax.Text
        Me.txtZMin.Text = frmSystems.mtxtZMin.Text
        Me.txtZMax.Text = frmSystems.mtxtZMax.Text

        ' When mInDependentIndex3 is -1, the t window comes from the system's own start and end
        ' times instead of the main window's boxes.
        If frmSystems.mInDependentIndex3 <> -1 Then
            Me.txtTMin.Text = frmSystems.mtxtTMin.Text
            Me.txtTMax.Text = frmSystems.mtxtTMax.Text
        Else
            Me.txtTMin.Text = frmSystems.mSystem.t_start
            Me.txtTMax.Text = frmSystems.mSystem.t_end
        End If

        ' t0 and t1 always come from the system's start and end, even when the t range comes from
        ' frmSystems's boxes.
        Me.txtT0.Text = frmSystems.mSystem.t_start
        Me.txtT1.Text = frmSystems.mSystem.t_end

        mstrT0 = Me.txtT0.Text
        mstrT1 = Me.txtT1.Text

        ' The u to z range boxes start read-only and out of the tab order; the t range boxes are
        ' left as they are.
        Me.txtUMin.Enabled = False
        Me.txtUMax.Enabled = False
        Me.txtVMin.Enabled = False
        Me.txtVMax.Enabled = False
        Me.txtWMin.Enabled = False
        Me.txtWMax.Enabled = False
        Me.txtXMin.Enabled = False
        Me.txtXMax.Enabled = False
        Me.txtYmin.Enabled = False
        Me.txtYMax.Enabled = False
        Me.txtZMin.Enabled = False
        Me.txtZMax.Enabled = False

        Me.txtUMin.TabStop = False
        Me.txtUMax.TabStop = False
        Me.txtVMin.TabStop = False
        Me.txtVMax.TabStop = False
        Me.txtWMin.TabStop = False
        Me.txtWMax.TabStop = False
        Me.txtXMin.TabStop = False
        Me.txtXMax.TabStop = False
        Me.txtYmin.TabStop = False
        Me.txtYMax.TabStop = False
        Me.txtZMin.TabStop = False
        Me.txtZMax.TabStop = False

        ' Each initial-value box is disabled and set to 0, and all six check boxes are cleared.
        Me.txtU.Enabled = False
        Me.txtV.Enabled = False
        Me.txtW.Enabled = False
        Me.txtX.Enabled = False
        Me.txtY.Enabled = False
        Me.txtZ.Enabled = False

        Me.txtU.Text = "0"
        Me.txtV.Text = "0"
        Me.txtW.Text = "0"
        Me.txtX.Text = "0"
        Me.txtY.Text = "0"
        Me.txtZ.Text = "0"

        Me.chkU.Checked = False
        Me.chkV.Checked = False
        Me.chkW.Checked = False
        Me.chkX.Checked = False
        Me.chkY.Checked = False
        Me.chkZ.Checked = False

        ' The parameter boxes a to r (without e) start disabled and out of the tab order, the same
        ' set that InitializeGlobalTextBoxes indexes.
        Me.txtA.Enabled = False
        Me.txtB.Enabled = False
        Me.txtC.Enabled = False
        Me.txtD.Enabled = False
        Me.txtF.Enabled = False
        Me.txtG.Enabled = False
        Me.txtH.Enabled = False
        Me.txtI.Enabled = False
        Me.txtJ.Enabled = False
        Me.txtK.Enabled = False
        Me.txtL.Enabled = False
        Me.txtM.Enabled = False
        Me.txtN.Enabled = False
        Me.txtO.Enabled = False
        Me.txtP.Enabled = False
        Me.txtQ.Enabled = False
        Me.txtR.Enabled = False

        Me.txtA.TabStop = False
        Me.txtB.TabStop = False
        Me.txtC.TabStop = False
        Me.txtD.TabStop = False
        Me.txtF.TabStop = False
        Me.txtG.TabStop = False
        Me.txtH.TabStop = False
        Me.txtI.TabStop = False
        Me.txtJ.TabStop = False
        Me.txtK.TabStop = False
        Me.txtL.TabStop = False
        Me.txtM.TabStop = False
        Me.txtN.TabStop = False
        Me.txtO.TabStop = False
        Me.txtP.TabStop = False
        Me.txtQ.TabStop = False
        Me.txtR.TabStop = False

    End Sub

End Class
