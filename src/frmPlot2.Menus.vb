' Handles the menus, buttons, context menus, progress bar and layout of a form that shows two
' stacked plot boxes. Mouse-enter handlers record which plot is current in
' mblnInPlot1/mblnInPlot2, and the context-menu commands act on that plot. The multiple-solution
' commands run once per plot behind a progress bar and Abort button. They share
' mblnCancelCalculating, mblnPlotMultipleSolutions and mintProgress with the plotting loops, and
' the controls stay disabled until a run ends. The second plot's context menu is a clone of
' ContextMenu1, and it is kept in step by matching item text or item position.
Partial Public Class frmPlot2
    Inherits System.Windows.Forms.Form

#Region " Menus "

#Region " File "

#Region " HideControls "
#End Region

#Region " Minimize All Windows "
#End Region

#Region " Save Environment "

    ''' <summary>
    ''' Menu entry that passes straight through to SaveEnvironment, which does all the work.
    ''' </summary>
    Private Sub mnuSaveEnvironment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveEnvironment.Click
        SaveEnvironment()
    End Sub

#End Region

#Region " Pint "

    ''' <summary>
    ''' Menu entry that passes straight through to PrintScreen.
    ''' </summary>
    Private Sub mnuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrint.Click
        PrintScreen()
    End Sub

#End Region

#Region " Exit "
#End Region

#End Region

#Region " View "
#End Region

#Region " Help "

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' The Checked state of a menu item on frmSystems chooses the help source: unchecked opens
        ' the plot2 page inside the local compiled help file in mHelpDirectory, and checked opens
        ' the same page on the web.
        If frmSystems.mmnuHelpWeb.Checked = False Then
            Help.ShowHelp(btnHelp, frmSystems.mHelpDirectory & "systems.chm", "plot2.htm")
        Else
            Common.OpenWebPage("http://help.example/systems/help/plot2.htm")
        End If
    End Sub

#End Region

#End Region

#Region " Context Menu "

#Region " Window Tab "

    Private Sub mnuGoToWindowTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGoToWindowTab.Click
        ' Tab indexes are zero-based, so 3 selects the fourth tab; reordering the tabs changes
        ' which page this opens.
        TabControl1.SelectedIndex = 3
    End Sub

#End Region

#Region " Slope "

    Private Sub mnuSlope_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSlope.Click
        ' Acts on the plot the mouse last entered, because the context menu is opened over that
        ' plot.
        Plot(PlotType.Slope, mblnInPlot1, mblnInPlot2)
    End Sub

#End Region

#Region " Solutions "

    Private Sub mnuGoToAutonomousTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGoToAutonomousTab.Click
        ' Zero-based like the window tab, so 4 selects the fifth tab.
        TabControl1.SelectedIndex = 4
    End Sub

#End Region

#Region " ShowODEs "

    Private Sub mnuShowODEs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowODEs.Click
        ShowODEs()
    End Sub

#End Region

#End Region

#Region " Plotting "

#Region " Direction Field "

    Private Sub btnDirectionField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDirectionField.Click
        ' The direction-field and vector-field buttons both plot PlotType.DirectionField, and only
        ' this checkbox tells the two apart: unchecked draws a direction field, checked draws a
        ' vector field.
        cboVector.Checked = False
        ' Each plot is checked and drawn on its own, so one plot that fails the check does not
        ' stop the other from being drawn.
        If CheckToAllowSlopeAndDirectionField(1) Then
            Plot(PlotType.DirectionField, True, False)
        End If

        If CheckToAllowSlopeAndDirectionField(2) Then
            Plot(PlotType.DirectionField, False, True)
        End If
    End Sub

#End Region

#Region " Vector Field "

    Private Sub btnVectorField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVectorField.Click
        ' Checking cboVector before plotting turns the same DirectionField plot into a vector
        ' field.
        cboVector.Checked = True
        If CheckToAllowSlopeAndDirectionField(1) Then
            Plot(PlotType.DirectionField, True, False)
        End If

        If CheckToAllowSlopeAndDirectionField(2) Then
            Plot(PlotType.DirectionField, False, True)
        End If
    End Sub

#End Region

#Region " Multiple Solutions "

    Private Sub btnMultipleSolutions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMultipleSolutions.Click
        ' This runs once per plot. A plot whose selected point fails HorizontalPointInWindow is
        ' skipped. An abort stops the family in both plots, and the flag is reset after both so
        ' that a stale abort does not stop the next run.
        MultipleSolutions_Click(True, False)
        If Not mblnCancelCalculating Then MultipleSolutions_Click(False, True)
        mblnCancelCalculating = False
    End Sub

    Private Sub MultipleSolutions_Click(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean)
        ' A plot without a suitable selected point is skipped quietly, and no progress bar is
        ' shown for it.
        If Not HorizontalPointInWindow(blnInPlot1, blnInPlot2) Then Exit Sub

        'HorizontalPointInWindow ensures that an appropriate point is selected

        'List of things that are true if plotting a multiple solution
        mblnCancelCalculating = False
        ' The plotting routines read this flag while the family is drawn, so it must be set before
        ' MultipleSolutionsV runs.
        mblnPlotMultipleSolutions = True

        Dim intMaxProgress As Integer
        ' The bar is sized from the solution count. For example, 5 solutions drawn both ways gives
        ' 10, and ShowProgressBar adds 1, for a maximum of 11. Drawn one way, the same 5 gives 4
        ' and a maximum of 5.
        If cboPlotForwardAndBackward.Checked Then
            intMaxProgress = 2 * CInt(cboSolutionsV.SelectedItem)
        Else
            intMaxProgress = CInt(cboSolutionsV.SelectedItem) - 1
        End If

        ' The tabs, command groups, context items and close button are locked before the run
        ' starts, so the user cannot change the settings that the loop reads.
        ShowGroupBoxes(False)
        ShowProgressBar(intMaxProgress)
        ' The progress counter is reset after the bar is set up, so each run starts counting from
        ' zero.
        mintProgress = 0

        'MultipleSolutions is going to use a loop with SolveRK4 with each loop.  The parameter has to be passed.
        MultipleSolutionsV(blnInPlot1, blnInPlot2)
        'No matter what direction we plot, we need to look at the time running backwards in the future.

        If cboPlotForwardAndBackward.Checked Then
            If Not mblnCancelCalculating Then
                ' The second pass sits between two Backwards calls, so it runs in the reversed
                ' time direction. The second call undoes the first, so the form is left in the
                ' direction the user had chosen.
                Backwards(blnInPlot1, blnInPlot2)
                MultipleSolutionsV(blnInPlot1, blnInPlot2)
                Backwards(blnInPlot1, blnInPlot2)
            End If
        End If

        ' The flag is reset so that a later single plot is not treated as multiple.
        mblnPlotMultipleSolutions = False

        ' The controls come back whether the run finished or was aborted.
        HideProgressBar()
        ShowGroupBoxes(True)
    End Sub

#End Region

#Region " Multiple Solutions Horizontal "

    Private Sub btnMultipleSolutionsH_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMultipleSolutionsH.Click
        ' This runs once per plot. A plot whose selected point fails VerticalPointInWindow is
        ' skipped. An abort stops the family in both plots.
        MultipleSolutionsH_Click(True, False)
        If Not mblnCancelCalculating Then MultipleSolutionsH_Click(False, True)
        ' The abort flag is cleared after both plots, so an abort here does not carry over into
        ' the next command.
        mblnCancelCalculating = False
    End Sub

    Private Sub MultipleSolutionsH_Click(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean)
        ' Same pattern as the vertical family, but it uses the horizontal point test and the
        ' horizontal solution count, cboSolutionsH.
        If Not VerticalPointInWindow(blnInPlot1, blnInPlot2) Then Exit Sub

        'VerticalPointInWindow ensures that an appropriate point is selected

        'List of things that are true if plotting a multiple solution
        mblnCancelCalculating = False
        mblnPlotMultipleSolutions = True

        Dim intMaxProgress As Integer
        If cboPlotForwardAndBackward.Checked Then
            ' Same sizing rule as the vertical case: 2 × N when drawing both ways, otherwise N −
            ' 1, and ShowProgressBar adds one more.
            intMaxProgress = 2 * CInt(cboSolutionsH.SelectedItem)
        Else
            intMaxProgress = CInt(cboSolutionsH.SelectedItem) - 1
        End If

        ShowGroupBoxes(False)
        ShowProgressBar(intMaxProgress)
        mintProgress = 0

        'MultipleSolutions is going to use a loop with SolveRK4 with each loop.  The parameter has to be passed.
        MultipleSolutionsH(blnInPlot1, blnInPlot2)
        'No matter what direction we plot, we need to look at the time running backwards in the future.

        If cboPlotForwardAndBackward.Checked Then
            If Not mblnCancelCalculating Then
                ' The paired Backwards calls bracket the reversed second pass, as in
                ' MultipleSolutions_Click.
                Backwards(blnInPlot1, blnInPlot2)
                MultipleSolutionsH(blnInPlot1, blnInPlot2)
                Backwards(blnInPlot1, blnInPlot2)
            End If
        End If

        ' The flag is cleared so that later single-solution plots are not treated as part of a
        ' family.
        mblnPlotMultipleSolutions = False

        HideProgressBar()
        ShowGroupBoxes(True)
    End Sub

#End Region

#End Region

#Region " Paint "

    Private Sub btnRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestore.Click
        ' Leaves the maximized state first, so the client size set below applies to the normal
        ' window.
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        End If
        ' The window is resized only when its width or height differs from the standard size held
        ' on frmSystems.
        If Not (Me.ClientRectangle.Width = frmSystems.mWindow98Width) Or Not (Me.ClientRectangle.Height = frmSystems.mWindow98Height) Then
            Me.SetClientSizeCore(frmSystems.mWindow98Width, frmSystems.mWindow98Height)
        End If
    End Sub

    Private Sub frmPlot1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Each repaint keeps Restore enabled only while the client area is off the standard size,
        ' so the button goes grey once the size matches again.
        If Not (Me.ClientRectangle.Width = frmSystems.mWindow98Width) Or Not (Me.ClientRectangle.Height = frmSystems.mWindow98Height) Then
            btnRestore.Enabled = True
        Else
            btnRestore.Enabled = False
        End If
    End Sub

#End Region

#Region " Window "

    Private Sub mnuCenterScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCenterScreen.Click
        Translate(mblnInPlot1, mblnInPlot2)
    End Sub

    ''' <summary>
    ''' Recenters the window of the current plot on the last mouse position, keeping its width and
    ''' height. The old window is pushed onto that plot's stack, the four bound text boxes are
    ''' rewritten, and the plot is redrawn.
    ''' </summary>
    Private Sub Translate(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean)
        Dim intDecimals As Integer = 8
        Dim dblAverageX, dblAverageY As Double
        Dim sngRestrictX, sngRestrictY As Single
        Dim sngXNew, sngYNew As Single
        Dim strXMaxOld, strXMinOld As String
        Dim strYMaxOld, strYMinOld As String

        Dim mtxtXMin As New TextBox
        Dim mtxtXMax As New TextBox
        Dim mtxtYMin As New TextBox
        Dim mtxtYMax As New TextBox

        ' The local text-box variables are pointed at the chosen plot's own boxes, so writing to
        ' them below changes the visible window fields of that plot.
        Select Case True
            Case blnInPlot1
                mtxtXMin = mtxt_XMin1
                mtxtXMax = mtxt_XMax1
                mtxtYMin = mtxt_YMin1
                mtxtYMax = mtxt_YMax1
            Case blnInPlot2
                mtxtXMin = mtxt_XMin2
                mtxtXMax = mtxt_XMax2
                mtxtYMin = mtxt_YMin2
                mtxtYMax = mtxt_YMax2
            Case Else
                MsgBox("Problem in Translate")
        End Select

        ' The values that ValidNumber hands back in its second argument are the ones used in the
        ' arithmetic below. Any invalid field stops the method before anything is pushed or
        ' changed.
        If Not frmSystems.ValidNumber(mtxtXMin.Text, strXMinOld) Then
            ShowMessage("Invalid entry")
            Exit Sub
        End If

        If Not frmSystems.ValidNumber(mtxtXMax.Text, strXMaxOld) Then
            ShowMessage("Invalid entry")
            Exit Sub
        End If

        If Not frmSystems.ValidNumber(mtxtYMin.Text, strYMinOld) Then
            ShowMessage("Invalid entry")
            Exit Sub
        End If

        If Not frmSystems.ValidNumber(mtxtYMax.Text, strYMaxOld) Then
            ShowMessage("Invalid entry")
            Exit Sub
        End If

        Select Case True
            Case blnInPlot1
                ' The current window text is recorded before it is overwritten. The saved world
                ' mouse position is then turned into pixel coordinates using that plot's global
                ' bounds.
                Call AddToStack1(mtxtXMin.Text, mtxtXMax.Text, mtxtYMin.Text, mtxtYMax.Text)
                Call ConvertWorldToPixels(CDbl(mstrXMouseCoordinate1), CDbl(mstrYMouseCoordinate1), _
                                            sngRestrictX, sngRestrictY, _
                                            global_XMin1, global_XMax1, global_YMin1, global_YMax1)
            Case blnInPlot2
                Call AddToStack2(mtxtXMin.Text, mtxtXMax.Text, mtxtYMin.Text, mtxtYMax.Text)
                Call ConvertWorldToPixels(CDbl(mstrXMouseCoordinate2), CDbl(mstrYMouseCoordinate2), _
                                            sngRestrictX, sngRestrictY, _
                                            global_XMin2, global_XMax2, global_YMin2, global_YMax2)
        End Select

        'Determine how far to drag the axes
        sngXNew = ((CDbl(strXMaxOld) - CDbl(strXMinOld)) * sngRestrictX / mintPlotWidth + CDbl(strXMinOld))
        ' Pixel Y grows downward, hence the minus sign and the start from YMax. For example, Y
        ' from −5 to 5 on a 100-pixel plot with the mouse at pixel 25 gives −10 × 25 / 100 + 5 =
        ' 2.5.
        sngYNew = (-(CDbl(strYMaxOld) - CDbl(strYMinOld)) * sngRestrictY / mintPlotHeight + CDbl(strYMaxOld))
        dblAverageY = (CDbl(strYMaxOld) + CDbl(strYMinOld)) * 0.5
        dblAverageX = (CDbl(strXMaxOld) + CDbl(strXMinOld)) * 0.5

        'Set the left and right X value
        mtxtXMin.Text = FormatNumber((CDbl(strXMinOld) + sngXNew - dblAverageX).ToString, intDecimals, , , TriState.False)
        mtxtXMax.Text = FormatNumber((CDbl(strXMaxOld) + sngXNew - dblAverageX).ToString, intDecimals, , , TriState.False)

        'Set the top and bottom Y values
        mtxtYMin.Text = FormatNumber((CDbl(strYMinOld) + sngYNew - dblAverageY).ToString, intDecimals, , , TriState.False)
        mtxtYMax.Text = FormatNumber((CDbl(strYMaxOld) + sngYNew - dblAverageY).ToString, intDecimals, , , TriState.False)

        'Take out trailing zeros 
        mtxtXMin.Text = StripTrailingZeros(mtxtXMin.Text)
        mtxtXMax.Text = StripTrailingZeros(mtxtXMax.Text)
        mtxtYMin.Text = StripTrailingZeros(mtxtYMin.Text)
        mtxtYMax.Text = StripTrailingZeros(mtxtYMax.Text)

        ' The new text is pushed into the stored bounds before the clear-and-plot step, so the
        ' redraw uses the recentered window.
        UpdateXYMaxAndMin()

        ClearGraphics(blnInPlot1, blnInPlot2)
        Plot(PlotType.Clear, blnInPlot1, blnInPlot2)
        ClearOtherGraphics(blnInPlot1, blnInPlot2)
        ' The cursor is moved back onto the plot that was recentered.
        Select Case True
            Case blnInPlot1
                MoveCursorToControl(pboPlot1)
            Case blnInPlot2
                MoveCursorToControl(pboPlot2)
        End Select
    End Sub

    Private Sub GetForwardAndBackFonts()
        Dim objInstalledfont As FontFamily
        Dim objInstalledFontCollection As New Drawing.Text.InstalledFontCollection

        ' Scans the installed font families for the symbol font. If it is found, the
        ' time-direction label switches to that font and uses its characters as markers, and the
        ' scan stops. Until then, every non-matching family sets the plain ">" and "<" markers, so
        ' those remain when the font is missing.
        For Each objInstalledfont In objInstalledFontCollection.Families
            If objInstalledfont.Name = "Wingdings 3" Then
                lblTimeDirection.Font = New Font("Wingdings 3", 9.75, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                mstrForward = "u"
                mstrBackward = "t"
                Exit For
            Else
                mstrForward = ">"
                mstrBackward = "<"
            End If
        Next

    End Sub

    Private Sub SetTimeDirection()
        Dim strVar0 As String
        Dim strVar1 As String

        ' Nothing changes unless both the start and end times are valid numbers.
        If frmSystems.ValidNumber(txtT0.Text, strVar0) = False Then Exit Sub
        If frmSystems.ValidNumber(txtT1.Text, strVar1) = False Then Exit Sub

        ' A strict comparison, so equal times fall into the backward branch. For example, T0 = 0
        ' and T1 = 10 shows the forward marker, while T0 = 10 with T1 = 0 or 10 shows the backward
        ' marker.
        If CDbl(strVar0) < CDbl(strVar1) Then 'Positive time interval
            lblTimeDirection.Text = mstrForward
            ' The button offers the opposite of the current direction. The ampersand makes B or F
            ' the keyboard shortcut.
            btnBackwards.Text = "&Backwards"
            btnBackwards1.Text = "&Backwards"
            mnuBackwards.Text = "&Backwards"
            ' The second plot's menu is a clone, so it does not change when mnuBackwards does. Its
            ' matching item is renamed here to keep the two menus in step.
            RenameContext2MenuItem(mnuBackwards.Text, pboPlot2)
        Else 'negative time interval
            lblTimeDirection.Text = mstrBackward
            btnBackwards.Text = "&Forwards"
            btnBackwards1.Text = "&Forwards"
            mnuBackwards.Text = "&Forwards"
            RenameContext2MenuItem(mnuBackwards.Text, pboPlot2)
        End If

    End Sub

#End Region

#Region " Other Commands "

    Private Sub mnuSelectAndPlotBothWays_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectAndPlotBothWays.Click
        SelectAndPlotBothWays(mblnInPlot1, mblnInPlot2)
    End Sub

#End Region

#Region " Progress Bar "

    Private Sub SmoothProgressBar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SmoothProgressBar1.Click

    End Sub

    Private Sub btnAbort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbort.Click
        ' Sets the flag that the calculation loops check between steps. The button hides at once,
        ' so a second click cannot happen during the same run.
        mblnCancelCalculating = True
        btnAbort.Visible = False
    End Sub

    Private Sub ShowProgressBar(ByVal intMaximum As Integer)
        SmoothProgressBar1.Visible = True
        SmoothProgressBar1.Minimum = 0
        ' One is added to the maximum the caller asks for, so a count of zero still gives the bar
        ' a range of 0 to 1.
        SmoothProgressBar1.Maximum = intMaximum + 1
        SmoothProgressBar1.Step = 1
        SmoothProgressBar1.Value = 0
        btnAbort.Visible = True
    End Sub

    Private Sub HideProgressBar()
        SmoothProgressBar1.Visible = False
        btnAbort.Visible = False
    End Sub

#End Region

#Region " Numeric Operations "

    Private Sub btnTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTransfer.Click
        ChangeTMaxIfT1Changed()
    End Sub

    Private Sub btnTransfer1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTransfer1.Click
        ' The time-limit transfer is applied to plot 1 first, then to plot 2.
        ChangeT1IfTMaxChanged(True, False)
        ChangeT1IfTMaxChanged(False, True)
    End Sub

#End Region

#Region " Menu Maniuplations "

#Region " Mouse Entering and Leaving "

    Private Sub pboPlot_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pboPlot1.MouseLeave, pboPlot2.MouseLeave
        ' One leave handler serves both plots. It hides the coordinate readout but leaves the
        ' current-plot flags unchanged, so context commands still refer to the last plot entered.
        lblCoordinates.Hide()
    End Sub

    Private Sub pboPlot_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pboPlot1.MouseEnter
        ' Exactly one of the two flags is true after entering a plot. Translate and the context
        ' handlers depend on this to pick the plot.
        mblnInPlot1 = True
        mblnInPlot2 = False
        lblCoordinates.Show()
    End Sub

    Private Sub pboPlot2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pboPlot2.MouseEnter
        mblnInPlot1 = False
        mblnInPlot2 = True
        lblCoordinates.Show()
    End Sub

    Private Sub chkFont_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFont.CheckedChanged
        ' Toggles the coordinate readout between a larger bold face and a smaller regular face.
        If chkFont.Checked Then
            lblCoordinates.Font = New Drawing.Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        Else
            lblCoordinates.Font = New Drawing.Font("Arial", 9, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        End If
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Raising the cancel flag lets any running calculation stop while the form closes.
        mblnCancelCalculating = True
        If btnAbort.Visible = True Then
        End If
        btnAbort.Visible = False
        ' Re-enables the launching buttons, menus and group on frmSystems, so another plot window
        ' can be opened after this one closes.
        HideControls.ShowButtons(frmSystems.mbtnPlot1, frmSystems.mbtnPlot4)
        HideControls.ShowMenus(frmSystems.mmnu1, frmSystems.mmnu4)
        frmSystems.mgrpNumericalOperations.Enabled = True
    End Sub
#End Region

#End Region

#Region " Resize "

    Private Sub pnlMain_Layout(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles pnlMain.Layout
        ' Plot 2 takes half of the panel's height. For example, a 400-pixel panel gives pnlPlot2 a
        ' height of 200, and pnlPlot1 fills the rest through its own layout.
        pnlPlot2.Height = CInt(pnlMain.Height / 2)
        pnlPlot1.Width = pnlMain.Width 'pnlPlot1 takes into account borders
        pnlPlot2.Width = pnlMain.Width
        pboPlot1.Height = pnlPlot1.Height
        pboPlot2.Height = pnlPlot2.Height
        ' The stored plot size is taken from plot 2 and the full panel width. Translate and the
        ' label drawing use it for both plots, so both boxes are treated as the same size.
        mintPlotHeight = pboPlot2.Height
        mintPlotWidth = pnlMain.Width
    End Sub

    Private Sub RepaintPictureBoxes(ByVal how As RefreshType)
        Dim G1, G2 As Graphics 'G1 is pboPlot1's graphics, G2 is pboPlot2's graphics
        Dim format As New StringFormat 'define format so we can use it to draw the pboPlot's axes labels
        Dim strLabelMin1, strLabelMax1 As String
        Dim strLabelMin2, strLabelMax2 As String
        Dim myfont As Font

        ' A vertical text format is set up for axis labels.
        format.FormatFlags = StringFormatFlags.DirectionVertical

        ' The panel holding plot 2 is refreshed only for the Refresh and ShowAll modes.
        If how = RefreshType.Refresh Or how = RefreshType.ShowAll Then
            pnlPlot2.Refresh()
        End If

        strLabelMin1 = "Top left 1"
        strLabelMax1 = "Bottom Right 1"
        strLabelMin2 = "Top left 2"
        strLabelMax2 = "Bottom Right 2"
        myfont = Me.Font

        G1 = pboPlot1.CreateGraphics
        G2 = pboPlot2.CreateGraphics
        ' Only ShowAll wipes plot 2 to its background color before the border is drawn.
        If how = RefreshType.ShowAll Then
            G2.Clear(pboPlot2.BackColor)
        End If

        'This creates the solid horizontal border at the top of pboPlot2
        Using borderPen As New Pen(Color.Black, 2)
            ' A 2-pixel black line at y = 1 forms the solid border across the top of plot 2.
            G2.DrawLine(borderPen, 0, 1, mintPlotWidth, 1)
        End Using
        ' Both surfaces came from CreateGraphics, so they are disposed here rather than held
        ' between calls.
        G1.Dispose()
        G2.Dispose()

    End Sub

    Private Sub AddLabels(ByVal G1 As Graphics, ByVal G2 As Graphics)
        Dim strLabel As String

        ' The decimal count is the combo box index plus one, so the first entry gives one decimal
        ' place. Each label joins the axis range with the selected variable name.
        strLabel = LabelGenerate.ConstructLabelString(global_XMin1, global_XMax1, cboIndependentVariable1.SelectedItem.ToString, cboDecimals.SelectedIndex + 1)
        LabelGenerate.DrawTextLowerMiddle(G1, strLabel, mintPlotWidth, mintPlotHeight)
        strLabel = LabelGenerate.ConstructLabelString(global_YMin1, global_YMax1, cboDependentVariable1.SelectedItem.ToString, cboDecimals.SelectedIndex + 1)
        LabelGenerate.DrawTextLeftMiddleUp(G1, strLabel, mintPlotHeight)
        strLabel = LabelGenerate.ConstructLabelString(global_XMin2, global_XMax2, cboIndependentVariable2.SelectedItem.ToString, cboDecimals.SelectedIndex + 1)
        LabelGenerate.DrawTextLowerMiddle(G2, strLabel, mintPlotWidth, mintPlotHeight)
        strLabel = LabelGenerate.ConstructLabelString(global_YMin2, global_YMax2, cboDependentVariable2.SelectedItem.ToString, cboDecimals.SelectedIndex + 1)
        LabelGenerate.DrawTextLeftMiddleUp(G2, strLabel, mintPlotHeight)
    End Sub

#End Region

#Region " Name "

    Private Sub NameMenuItems()
        ' Button and menu captions come from the shared Names strings rather than literal text.
        btnMultipleSolutionsH.Text = Names.mstrBtnHorizontal
        btnMultipleSolutions.Text = Names.mstrBtnVertical
        mnuMultipleSolutionsH.Text = Names.mstrMnuHorizontal
        mnuMultipleSolutions.Text = Names.mstrMnuVertical
    End Sub

#End Region

#Region " Context Menus "

    Private Sub CloneContextMenu()
        Dim myContextMenu As New ContextMenu
        Dim intCounter As Integer = 0

        ' Each item of ContextMenu1 is deep-copied with CloneMenu, so plot 2 gets its own items
        ' that can be enabled or renamed separately. The copies stay in the same order, which the
        ' rename-by-position helpers rely on.
        For Each NewMenuItem As MenuItem In ContextMenu1.MenuItems
            myContextMenu.MenuItems.Add(NewMenuItem.CloneMenu)
            intCounter += 1
        Next

        pboPlot2.ContextMenu = myContextMenu

    End Sub

    Private Sub UpdateContextMenu()
        Dim myContextMenu As New ContextMenu
        Dim intCounter As Integer = 0
        ' Collects the text of every disabled item in ContextMenu1, then disables each item of
        ' plot 2's menu with the same text. Matching is by text, so every item with that text is
        ' disabled.
        Dim myArray = New String(ContextMenu1.MenuItems.Count) {}

        'Capture all the invisible menu items and turn off in pboPlot2
        For Each myMenuItem As MenuItem In ContextMenu1.MenuItems
            If myMenuItem.Enabled = False Then
                myArray(intCounter) = myMenuItem.Text
                intCounter += 1
            End If
        Next
        Dim LBound As Integer = 0
        Dim UBound As Integer = intCounter - 1
        ' When no items are disabled, UBound is −1 and this loop does not run.
        For intCounter = LBound To UBound
            For Each myMenuItem As MenuItem In pboPlot2.ContextMenu.MenuItems
                If myMenuItem.Text = myArray(intCounter) Then
                    myMenuItem.Enabled = False
                End If
            Next
        Next

        'Capture all the invisible command menu items and turn off in pboPlot2
        intCounter = 0
        ' Repeats the text matching for the disabled entries of mnuCommands. Their counterparts
        ' are looked up in the submenu at index 0 of plot 2's menu.
        myArray = New String(mnuCommands.MenuItems.Count) {}
        For Each myMenuItem As MenuItem In mnuCommands.MenuItems
            If myMenuItem.Enabled = False Then
                myArray(intCounter) = myMenuItem.Text
                intCounter += 1
            End If
        Next
        LBound = 0
        UBound = intCounter - 1
        For intCounter = LBound To UBound
            For Each myMenuItem As MenuItem In pboPlot2.ContextMenu.MenuItems(0).MenuItems
                If myMenuItem.Text = myArray(intCounter) Then
                    myMenuItem.Enabled = False
                End If
            Next
        Next

    End Sub

    Private Sub ShowContext2MenuItems(ByVal How As Boolean, ByVal strMenu As String, ByVal pbo As System.Windows.Forms.PictureBox)

        ' Only the first top-level item whose text matches is enabled or disabled. If nothing
        ' matches, the method does nothing.
        For Each MenuItem As MenuItem In pbo.ContextMenu.MenuItems
            If MenuItem.Text = strMenu Then
                MenuItem.Enabled = How
                Exit Sub
            End If
        Next

    End Sub

    Private Sub ShowContext2SubMenuItems(ByVal How As Boolean, ByVal strMenu As String, ByVal pbo As System.Windows.Forms.PictureBox)
        ' Like ShowContext2MenuItems, but it searches the submenu at index 0 of the given box's
        ' menu.
        For Each MenuItem As MenuItem In pbo.ContextMenu.MenuItems(0).MenuItems
            If MenuItem.Text = strMenu Then
                MenuItem.Enabled = How
                Exit Sub
            End If
        Next

    End Sub

    Private Function IdentifyContextMenuNumber(ByVal strMenu As String) As Integer
        Dim myContextMenu As New ContextMenu
        Dim intCounter As Integer = 0

        ' Returns the zero-based position of the first ContextMenu1 item with this text, or −1
        ' when none matches.
        For Each MenuItem As MenuItem In ContextMenu1.MenuItems
            If MenuItem.Text = strMenu Then
                Return intCounter
            End If
            intCounter += 1
        Next

        Return -1

    End Function

    Private Function IdentifyContextSubMenuNumber(ByVal strMenu As String) As Integer
        Dim myContextMenu As New ContextMenu
        Dim intCounter As Integer = 0

        ' Returns a position inside the submenu at index 0 of ContextMenu1, or −1 when no item
        ' there matches.
        For Each MenuItem As MenuItem In ContextMenu1.MenuItems(0).MenuItems
            If MenuItem.Text = strMenu Then
                Return intCounter
            End If
            intCounter += 1
        Next

        Return -1

    End Function

    Private Sub RenameContext2MenuItemByNumber(ByVal intMenuNumber As Integer, ByVal strMenu As String, ByVal pbo As System.Windows.Forms.PictureBox)
        Dim intCounter As Integer = 0

        ' Renames the item at the given position. An index of −1, or one past the end, matches no
        ' item, so nothing is renamed.
        For Each MenuItem As MenuItem In pbo.ContextMenu.MenuItems
            If intCounter = intMenuNumber Then
                MenuItem.Text = strMenu
                Exit Sub
            End If
            intCounter += 1
        Next

    End Sub

    Private Sub RenameContext2SubMenuItemByNumber(ByVal intMenuNumber As Integer, ByVal strMenu As String, ByVal pbo As System.Windows.Forms.PictureBox)
        Dim intCounter As Integer = 0

        ' Renames by position inside the first submenu of the given box's menu.
        For Each MenuItem As MenuItem In pbo.ContextMenu.MenuItems(0).MenuItems
            If intCounter = intMenuNumber Then
                MenuItem.Text = strMenu
                Exit Sub
            End If
            intCounter += 1
        Next

    End Sub

    Private Sub RenameContext2MenuItem(ByVal strMenu As String, ByVal pbo As System.Windows.Forms.PictureBox)
        Dim intMenuNumber As Integer

        ' Looks up the text in ContextMenu1, where the source item already carries the new
        ' caption, and copies it to plot 2's item at the same position. For example, once
        ' mnuBackwards reads "&Forwards", its index is found and that clone is renamed to match.
        intMenuNumber = IdentifyContextMenuNumber(strMenu)
        RenameContext2MenuItemByNumber(intMenuNumber, strMenu, pbo)

    End Sub

    Private Sub RenameContext2SubMenuItem(ByVal strMenu As String, ByVal pbo As System.Windows.Forms.PictureBox)
        Dim intMenuNumber As Integer

        ' Submenu version of RenameContext2MenuItem, relying on the same matching positions.
        intMenuNumber = IdentifyContextSubMenuNumber(strMenu)
        RenameContext2SubMenuItemByNumber(intMenuNumber, strMenu, pbo)

    End Sub

#End Region

#Region " Decimals "

    Private Sub cboDecimals_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDecimals.SelectedIndexChanged
        ' While mblnOKNow is false, the selection change is ignored. Otherwise each plot is
        ' refreshed on its own so that its labels use the new decimal count.
        If mblnOKNow Then
            RefreshScreen(False, True, False)
            RefreshScreen(False, False, True)
        End If
    End Sub

#End Region

#Region " Group Boxes "

    Private Sub ShowGroupBoxes(ByVal how As Boolean)
        ' Passing false locks the tabs, both command groups, the context items and the close
        ' button for the length of a calculation. Passing true gives all of them back.
        pnlTabs.Enabled = how
        grpOtherCommands1.Enabled = how
        grpOtherCommands2.Enabled = how
        ShowBothContextMenuItems(how)
        If how = True Then
            EnableCloseButton()
        Else
            DisableCloseButton()
        End If
    End Sub

    Private Sub ShowBothContextMenuItems(ByVal how As Boolean)
        ' Hides or shows every top-level item of both plot menus, so neither plot's context menu
        ' offers commands during a run.
        For Each myMenuItem As MenuItem In pboPlot1.ContextMenu.MenuItems
            myMenuItem.Visible = how
        Next
        For Each myMenuItem As MenuItem In pboPlot2.ContextMenu.MenuItems
            myMenuItem.Visible = how
        Next
        If how Then
            ' After showing everything, ShowContextMenu runs so that it can apply its own item
            ' visibility on top.
            ShowContextMenu()
        End If
    End Sub

#End Region

End Class
