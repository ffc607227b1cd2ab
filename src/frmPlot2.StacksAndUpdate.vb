' Keeps undo history of axis limits for two plots in parallel stacks of strings, checks and
' normalises the limit text boxes picked by the variable combo boxes, and copies the form's
' equations, initial values, parameters, times and step size into mSystem. AddToStackN pushes four
' limits together and GetFromStackN pops them back into the mtxt_ limit fields, so a plot's four
' stacks must be pushed and popped in step. UpdateXYMaxAndMin runs the identify functions. These
' call LimitsOK and then point the mtxt_ fields at the limit boxes of the chosen variable, so a
' later pop writes into those boxes. UpdateParameters stops at the first failed check and only
' then calls CopyToMSystem.
Partial Public Class frmPlot2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pops one entry from the combined stacks into plot 1's or plot 2's limit boxes, chosen by the
    ''' plot number popped first from stkPlot. It pops only while stkXmin has entries. A plot number
    ''' other than "1" or "2" still uses up the stkPlot entry but leaves the four limit stacks
    ''' untouched.
    ''' </summary>
    Private Sub GetFromStack()
        If stkXmin.Count > 0 Then
            Dim PlotNo As String
            PlotNo = stkPlot.Pop
            If PlotNo = "1" Then
                mtxt_XMin1.Text = stkXmin.Pop
                mtxt_XMax1.Text = stkXmax.Pop
                mtxt_YMin1.Text = stkYmin.Pop
                mtxt_YMax1.Text = stkYmax.Pop
            ElseIf PlotNo = "2" Then
                mtxt_XMin2.Text = stkXmin.Pop
                mtxt_XMax2.Text = stkXmax.Pop
                mtxt_YMin2.Text = stkYmin.Pop
                mtxt_YMax2.Text = stkYmax.Pop
            End If

        End If
        If stkXmin.Count = 0 Then
        End If
    End Sub
    ''' <summary>
    ''' Clears plot 1's undo history and disables the Undo menu item, since nothing is left to
    ''' restore.
    ''' </summary>
    Private Sub EmptyStacks1()
        stkXmin1.Empty()
        stkXmax1.Empty()
        stkYmin1.Empty()
        stkYmax1.Empty()
        mnuUndo.Enabled = False
    End Sub
    ''' <summary>
    ''' Saves plot 1's limits before they change, enabling Undo as soon as one entry exists; all
    ''' four values are pushed together because GetFromStack1 pops them as a set.
    ''' </summary>
    Private Sub AddToStack1(ByVal Xmin As String, ByVal Xmax As String, ByVal Ymin As String, ByVal Ymax As String)
        mnuUndo.Enabled = True
        stkXmin1.Push(Xmin)
        stkXmax1.Push(Xmax)
        stkYmin1.Push(Ymin)
        stkYmax1.Push(Ymax)
    End Sub
    ''' <summary>
    ''' Restores the most recent plot 1 limits last-in first-out, so two zooms followed by two undos
    ''' return to the starting limits. The Count of stkXmin1 stands for all four stacks, which stay
    ''' the same size because they are only pushed and emptied together.
    ''' </summary>
    Private Sub GetFromStack1()
        If stkXmin1.Count > 0 Then
            mtxt_XMin1.Text = stkXmin1.Pop
            mtxt_XMax1.Text = stkXmax1.Pop
            mtxt_YMin1.Text = stkYmin1.Pop
            mtxt_YMax1.Text = stkYmax1.Pop
        End If
        ' Disables Undo once the last entry has been popped, and also when Undo was reached with
        ' nothing stored.
        If stkXmin1.Count = 0 Then
            mnuUndo.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Plot 2 version of EmptyStacks1; the undo entry is hidden through ShowContext2SubMenuItems,
    ''' given the Undo item's text and the plot 2 picture box.
    ''' </summary>
    Private Sub EmptyStacks2()
        stkXmin2.Empty()
        stkXmax2.Empty()
        stkYmin2.Empty()
        stkYmax2.Empty()
        ShowContext2SubMenuItems(False, mnuUndo.Text, pboPlot2)
    End Sub
    ''' <summary>
    ''' Plot 2 version of AddToStack1, showing the undo entry through ShowContext2SubMenuItems
    ''' before pushing the four limits.
    ''' </summary>
    Private Sub AddToStack2(ByVal Xmin As String, ByVal Xmax As String, ByVal Ymin As String, ByVal Ymax As String)
        ShowContext2SubMenuItems(True, mnuUndo.Text, pboPlot2)
        stkXmin2.Push(Xmin)
        stkXmax2.Push(Xmax)
        stkYmin2.Push(Ymin)
        stkYmax2.Push(Ymax)
    End Sub
    ''' <summary>
    ''' Plot 2 version of GetFromStack1: same last-in first-out restore, with the undo entry hidden
    ''' once the stacks run out.
    ''' </summary>
    Private Sub GetFromStack2()
        If stkXmin2.Count > 0 Then
            mtxt_XMin2.Text = stkXmin2.Pop
            mtxt_XMax2.Text = stkXmax2.Pop
            mtxt_YMin2.Text = stkYmin2.Pop
            mtxt_YMax2.Text = stkYmax2.Pop
        End If
        If stkXmin2.Count = 0 Then
            ShowContext2SubMenuItems(False, mnuUndo.Text, pboPlot2)
        End If
    End Sub

    ''' <summary>
    ''' Removes trailing zeros after a decimal point, and the point itself when nothing follows it:
    ''' "2.500" gives "2.5" and "3.000" gives "3", while "300" is returned unchanged because zeros
    ''' are stripped only when a "." is present.
    ''' </summary>
    Public Shared Function StripTrailingZeros(ByVal text As String) As String
        Dim index As Integer = text.IndexOf(".")
        If index = -1 Then        'no "." in the string
            Return text           'return the unaltered string
        End If
        ' The "." makes the loop stop on a non-zero character, so zeros before the point, as in
        ' "100.0", are never removed.
        Do Until text.Substring(text.Length - 1, 1) <> "0"   'until the last character is not "0".
            text = text.Substring(0, text.Length - 1)         'remove the 0 from the end
        Loop
        ' Reached when every decimal digit was zero, as with "3." left after stripping "3.00".
        If text.Substring(text.Length - 1, 1) = "." Then
            'remove the "." from the end
            text = text.Substring(0, text.Length - 1)
        End If

        Return text
    End Function

    ''' <summary>
    ''' Rewrites the string in place as the default text of its Double value, so "1.50" becomes
    ''' "1.5" and "007" becomes "7"; CDbl throws on non-numeric text, and LimitsOK calls this only
    ''' after ValidNumber has accepted both values.
    ''' </summary>
    Public Shared Sub MakeNumberPretty(ByRef strX As String)
        strX = CDbl(strX).ToString
    End Sub

    ''' <summary>
    ''' Reads the chosen axis variables for both plots and sets each plot's numeric ranges, range
    ''' labels, variable index and limit text boxes, stopping at the first limit check that fails.
    ''' The y-axes are handled before the function plotter is switched off and the x-axes after, so
    ''' a time x-axis can switch it back on.
    ''' </summary>
    Private Sub UpdateXYMaxAndMin()

        ' The repaint flag is set before any check, so it stays set even when a check below fails.
        mblnRepaint = True
        Dim strIndependent As String
        Dim strDependent As String

        Dim strDependent2 As String      'The variable to be plotted on the y-axis.
        Dim strIndependent2 As String    'The variable to be plotted on the x-axis

        'Which are the dependent and independent variables?

        strDependent = cboDependentVariable1.SelectedItem.ToString
        ' The dependent selections go through ToString, which needs an item to be selected in both
        ' dependent combo boxes.
        strIndependent = cboIndependentVariable1.SelectedItem

        strDependent2 = cboDependentVariable2.SelectedItem.ToString
        strIndependent2 = cboIndependentVariable2.SelectedItem

        ' Only plot 1's axis names appear in lblX and lblY.
        lblX.Text = strIndependent
        lblY.Text = strDependent
        ' Cleared before the identify calls, which can only set it to True, on a "t" axis.
        mblnTimeUsed1 = False
        'Dependent variables first.
        If Not IdentifyDependentVariables(strDependent, global_YMin1, global_YMax1, mtxt_YMin1, mtxt_YMax1, mblnTimeUsed1, mintYIndex1, lblYMinGraph1, lblYMaxGraph1) Then Exit Sub
        If Not IdentifyDependentVariables(strDependent2, global_YMin2, global_YMax2, mtxt_YMin2, mtxt_YMax2, mblnTimeUsed1, mintYIndex2, lblYMinGraph2, lblYMaxGraph2) Then Exit Sub

        'turn OFF the function plotter:
        btnPlotFT.Enabled = False
        'hide the context menu function:
        HideContextMenuFunction()


        ' Runs after the plotter was switched off, so an x-axis of "t" with a non-empty f(t) can
        ' enable btnPlotFT and its context menu entry again.
        If Not IdentifyIndependentVariables(strIndependent, global_XMin1, global_XMax1, mtxt_XMin1, mtxt_XMax1, mblnTimeUsed1, mintXIndex1, lblXMinGraph1, lblXMaxGraph1) Then Exit Sub
        If Not IdentifyIndependentVariables(strIndependent2, global_XMin2, global_XMax2, mtxt_XMin2, mtxt_XMax2, mblnTimeUsed1, mintXIndex2, lblXMinGraph2, lblXMaxGraph2) Then Exit Sub


        'Added Nov 18, 2007.
        'Turn on/off the TimeDirection radio buttons.
        SetTimeDirection()

        'Added Nov 26, 2007.
        'Turn on/off the Context Menu
        ShowContextMenu()

    End Sub

    'Take the x-variable name, first as a string, then return the corresponding relevant quantities: 
    'i.e. XMin, XMax, the correct text box, whether it is t (i.e. t vs. x)
    Private Function IdentifyIndependentVariables(ByVal strXname As String, ByRef XMin As Double, ByRef XMax As Double, ByRef txt_Xmin As TextBox, ByRef txt_Xmax As TextBox, ByRef blnTimeUsed As Boolean, ByRef intXIndex As Integer, ByRef lblXMinGraph As Label, ByRef lblXMaxGraph As Label) As Boolean
        ' Maps the x-variable name to its limit boxes: u to z give index 0 to 5 and t gives 6, the
        ' time limits. For example "w" validates txtWMin and txtWMax, stores their values in XMin,
        ' XMax and the labels, sets index 2 and makes txt_Xmin refer to txtWMin itself, so the
        ' caller's field now edits that box. A name matching no case changes nothing and still
        ' returns True.
        Dim strXMin As String
        Dim strXMax As String
        Dim strTemp As String

        Select Case strXname
            Case "t"
                If Not LimitsOK(txtTMin, txtTMax, "t min", "t max", strXMin, strXMax) Then
                    Return False
                End If

                If CType(strXMin, Double) > CType(strXMax, Double) Then
                    strTemp = strXMin : strXMin = strXMax : strXMax = strTemp
                    txtTMin.Text = strXMin
                    txtTMax.Text = strXMax
                End If

                lblXMinGraph.Text = strXMin
                lblXMaxGraph.Text = strXMax

                XMin = CType(strXMin, Double)
                XMax = CType(strXMax, Double)

                txt_Xmin = txtTMin
                txt_Xmax = txtTMax

                ' Only the "t" case sets the time flag; the other cases leave it as the caller
                ' passed it.
                blnTimeUsed = True
                ' Index 6 puts time after the six state variables u to z, which use 0 to 5.
                intXIndex = 6

                'turn on the function plotter if f(t) has a value.
                If txtFt.Text.Length <> 0 Then
                    ' The function plotter is enabled only here, for a time x-axis with non-empty
                    ' f(t) text; CopyExpression turns it off again when that text is empty.
                    btnPlotFT.Enabled = True
                    'SHOW the context menu function:
                    ShowContextMenuFunction()
                End If
            Case "u"
                If Not LimitsOK(txtUMin, txtUMax, "u min", "u max", strXMin, strXMax) Then
                    Return False
                End If
                lblXMinGraph.Text = strXMin
                lblXMaxGraph.Text = strXMax

                XMin = CType(strXMin, Double)
                XMax = CType(strXMax, Double)

                txt_Xmin = txtUMin
                txt_Xmax = txtUMax

                intXIndex = 0
            Case "v"
                If Not LimitsOK(txtVMin, txtVMax, "v min", "v max", strXMin, strXMax) Then
                    Return False
                End If

                lblXMinGraph.Text = strXMin
                lblXMaxGraph.Text = strXMax

                XMin = CType(strXMin, Double)
                XMax = CType(strXMax, Double)

                txt_Xmin = txtVMin
                txt_Xmax = txtVMax

                intXIndex = 1
            Case "w"
                If Not LimitsOK(txtWMin, txtWMax, "w min", "w max", strXMin, strXMax) Then
                    Return False
                End If

                lblXMinGraph.Text = strXMin
                lblXMaxGraph.Text = strXMax

                XMin = CType(strXMin, Double)
                XMax = CType(strXMax, Double)

                txt_Xmin = txtWMin
                txt_Xmax = txtWMax

                intXIndex = 2
            Case "x"
                If Not LimitsOK(txtXMin, txtXMax, "x min", "x max", strXMin, strXMax) Then
                    Return False
                End If

                lblXMinGraph.Text = strXMin
                lblXMaxGraph.Text = strXMax

                XMin = CType(strXMin, Double)
                XMax = CType(strXMax, Double)

                txt_Xmin = txtXMin
                txt_Xmax = txtXMax

                intXIndex = 3
            Case "y"
                If Not LimitsOK(txtYmin, txtYMax, "y min", "y max", strXMin, strXMax) Then
                    Return False
                End If

                lblXMinGraph.Text = strXMin
                lblXMaxGraph.Text = strXMax

                XMin = CType(strXMin, Double)
                XMax = CType(strXMax, Double)

                txt_Xmin = txtYmin
                txt_Xmax = txtYMax

                intXIndex = 4
            Case "z"
                If Not LimitsOK(txtZMin, txtZMax, "z min", "z max", strXMin, strXMax) Then
                    Return False
                End If

                lblXMinGraph.Text = strXMin
                lblXMaxGraph.Text = strXMax

                XMin = CType(strXMin, Double)
                XMax = CType(strXMax, Double)

                txt_Xmin = txtZMin
                txt_Xmax = txtZMax

                intXIndex = 5
        End Select
        Return True
    End Function

    'Take the y-variable name, first as a string, then return the corresponding relevant quantities: 
    'i.e. YMin, YMax, the correct text box, whether it is t (i.e. t vs. x)
    Private Function IdentifyDependentVariables(ByVal strYname As String, ByRef YMin As Double, ByRef YMax As Double, ByRef txt_Ymin As TextBox, ByRef txt_Ymax As TextBox, ByRef blnTimeUsed As Boolean, ByRef intYIndex As Integer, ByRef lblYMinGraph As Label, ByRef lblYMaxGraph As Label) As Boolean
        ' Same mapping as IdentifyIndependentVariables for the y-axis: u to z give 0 to 5, and t
        ' gives 6 with the time flag set. Unlike the x version it never touches the function
        ' plotter, which UpdateXYMaxAndMin disables after both y-axes pass.
        Dim strYMin As String
        Dim strYMax As String
        Dim strTemp As String

        Select Case strYname
            Case "t"
                If Not LimitsOK(txtTMin, txtTMax, "t min", "t max", strYMin, strYMax) Then
                    Return False
                End If

                If CType(strYMin, Double) > CType(strYMax, Double) Then
                    strTemp = strYMin : strYMin = strYMax : strYMax = strTemp
                    txtTMin.Text = strYMin
                    txtTMax.Text = strYMax
                End If

                lblYMinGraph.Text = strYMin
                lblYMaxGraph.Text = strYMax

                YMin = CType(strYMin, Double)
                YMax = CType(strYMax, Double)

                txt_Ymin = txtTMin
                txt_Ymax = txtTMax

                'depvar IS time
                blnTimeUsed = True
                intYIndex = 6
            Case "u"
                If Not LimitsOK(txtUMin, txtUMax, "u min", "u max", strYMin, strYMax) Then
                    Return False
                End If

                lblYMinGraph.Text = strYMin
                lblYMaxGraph.Text = strYMax

                YMin = CType(strYMin, Double)
                YMax = CType(strYMax, Double)

                txt_Ymin = txtUMin
                txt_Ymax = txtUMax

                intYIndex = 0
            Case "v"
                If Not LimitsOK(txtVMin, txtVMax, "v min", "v max", strYMin, strYMax) Then
                    Return False
                End If

                lblYMinGraph.Text = strYMin
                lblYMaxGraph.Text = strYMax

                YMin = CType(strYMin, Double)
                YMax = CType(strYMax, Double)

                txt_Ymin = txtVMin
                txt_Ymax = txtVMax

                intYIndex = 1
            Case "w"
                If Not LimitsOK(txtWMin, txtWMax, "w min", "w max", strYMin, strYMax) Then
                    Return False
                End If

                lblYMinGraph.Text = strYMin
                lblYMaxGraph.Text = strYMax

                YMin = CType(strYMin, Double)
                YMax = CType(strYMax, Double)

                txt_Ymin = txtWMin
                txt_Ymax = txtWMax

                intYIndex = 2
            Case "x"
                If Not LimitsOK(txtXMin, txtXMax, "x min", "x max", strYMin, strYMax) Then
                    Return False
                End If

                lblYMinGraph.Text = strYMin
                lblYMaxGraph.Text = strYMax

                YMin = CType(strYMin, Double)
                YMax = CType(strYMax, Double)

                txt_Ymin = txtXMin
                txt_Ymax = txtXMax

                intYIndex = 3
            Case "y"
                If Not LimitsOK(txtYmin, txtYMax, "y min", "y max", strYMin, strYMax) Then
                    Return False
                End If

                lblYMinGraph.Text = strYMin
                lblYMaxGraph.Text = strYMax

                YMin = CType(strYMin, Double)
                YMax = CType(strYMax, Double)

                txt_Ymin = txtYmin
                txt_Ymax = txtYMax

                intYIndex = 4
            Case "z"
                If Not LimitsOK(txtZMin, txtZMax, "z min", "z max", strYMin, strYMax) Then
                    Return False
                End If

                lblYMinGraph.Text = strYMin
                lblYMaxGraph.Text = strYMax

                YMin = CType(strYMin, Double)
                YMax = CType(strYMax, Double)

                txt_Ymin = txtZMin
                txt_Ymax = txtZMax

                intYIndex = 5
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Copies the variable and parameter text boxes and the time and step boxes straight into
    ''' mSystem without any validation.
    ''' </summary>
    Private Sub UpdateAllQuantities()
        With mSystem
            Dim loopindex As Integer
            'Update all the values:
            For loopindex = 0 To 5 'six variables.
                ' Six state variables, indices 0 to 5 in u to z order.
                .init_variables(loopindex) = mtxtVariable(loopindex).Text
            Next
            For loopindex = 0 To 17
                ' Parameter index 4 is never written here, and CopyParameters skips it too, so
                ' this file never sets that slot of init_parameters.
                If loopindex <> 4 Then
                    .init_parameters(loopindex) = mtxtParameter(loopindex).Text
                End If
            Next
            .t_start = txtT0.Text
            .t_end = txtT1.Text
            .stepsize = txtS.Text
        End With
    End Sub
    ''' <summary>
    ''' Validates the step size box and writes it to mSystem only when it passes. The box text is
    ''' replaced by the result of frmSystems.RemoveSpaces before any check.
    ''' </summary>
    Public Shared Function StepSizeHasValue(ByVal temptxtS As TextBox) As Boolean
        'Checks whether there is a step size value, and that it's a valid number.

        'Remove any spaces:
        temptxtS.Text = frmSystems.RemoveSpaces(temptxtS.Text)

        Dim strRealNumber As String

        ' An empty box gets its own prompt here; for text that ValidNumber rejects, this function
        ' only focuses the box and returns False.
        If temptxtS.Text.Length = 0 Then
            MsgBox("Please enter a value for 's'.")
            temptxtS.Focus()
            Return False
        End If
        If Not frmSystems.ValidNumber(temptxtS.Text, strRealNumber) Then
            temptxtS.Focus()
            Return False
        End If
        ' Values below 0.00001 are replaced by 0.00001 but still return False, so the caller stops
        ' and the user must run again; 0.000001 is reset this way, while exactly 0.00001 passes.
        If CDbl(strRealNumber) < CDbl("0.00001") Then
            MsgBox("The step size is smaller than 0.00001 and has been reset to 0.00001.")
            temptxtS.Text = "0.00001".ToString
            temptxtS.Focus()
            Return False
        End If
        ' The box text rather than strRealNumber is stored, so mSystem gets exactly what the box
        ' shows.
        mSystem.stepsize = temptxtS.Text
        Return True
    End Function

    ''' <summary>
    ''' Runs the checks in a fixed order and stops at the first failure, so CopyToMSystem overwrites
    ''' mSystem only after every check passes; t_start and t_end are written earlier, right after
    ''' the time limits pass.
    ''' </summary>
    Private Sub UpdateParameters()
        'Updates the values in mSystem.

        Dim strT0 As String
        Dim strT1 As String

        ' The strings LimitsOK returns are not used afterwards; only its checks and messages
        ' matter here, and the raw box text is what reaches mSystem.
        If Not LimitsOK(txtT0, txtT1, "t0", "t1", strT1, strT0) Then Exit Sub
        mSystem.t_start = txtT0.Text
        mSystem.t_end = txtT1.Text

        ' Uses this form's shared StepSizeHasValue, which also stores the step size in mSystem
        ' when it passes.
        If Not StepSizeHasValue(txtS) Then Exit Sub

        If Not ParametersHaveValues() Then Exit Sub
        If Not InitialValuesOK() Then Exit Sub
        If Not ExpressionOK() Then Exit Sub
        If Not AllVariablesOK() Then Exit Sub

        ' CheckCHKs runs before UpdateCHKs, so the checkbox state it leaves is what UpdateCHKs
        ' copies into mSystem's selected and variables flags.
        CheckCHKs()
        UpdateCHKs() 'Check all the CHKs for numerical values.
        CopyToMSystem()

    End Sub

    ''' <summary>
    ''' Same sequence as UpdateParameters, except that frmSystems.StepSizeHasValue checks the step
    ''' size instead of this form's version.
    ''' </summary>
    Private Sub UpdateParametersAndCBOs()

        Dim strT0 As String
        Dim strT1 As String

        If Not LimitsOK(txtT0, txtT1, "t0", "t1", strT1, strT0) Then Exit Sub
        mSystem.t_start = txtT0.Text
        mSystem.t_end = txtT1.Text

        If Not frmSystems.StepSizeHasValue(txtS) Then Exit Sub

        If Not ParametersHaveValues() Then Exit Sub
        If Not InitialValuesOK() Then Exit Sub
        If Not ExpressionOK() Then Exit Sub
        If Not AllVariablesOK() Then Exit Sub

        CheckCHKs()
        UpdateCHKs() 'Check all the CHKs for numerical values.
        CopyToMSystem()

    End Sub

    ''' <summary>
    ''' Mirrors the six checkboxes into mSystem, u to z giving indices 0 to 5. A ticked box sets
    ''' both selected and variables and enables its initial-value box; an unticked box clears both
    ''' flags and disables that box, so its initial value can't be edited.
    ''' </summary>
    Private Sub UpdateCHKs()
        If chkU.Checked = True Then
            mSystem.selected(0) = True
            mSystem.variables(0) = True
            txtU.Enabled = True
        Else
            mSystem.selected(0) = False
            mSystem.variables(0) = False
            txtU.Enabled = False
        End If

        If chkV.Checked = True Then
            mSystem.selected(1) = True
            mSystem.variables(1) = True
            txtV.Enabled = True
        Else
            mSystem.selected(1) = False
            mSystem.variables(1) = False
            txtV.Enabled = False
        End If

        If chkW.Checked = True Then
            mSystem.selected(2) = True
            mSystem.variables(2) = True
            txtW.Enabled = True
        Else
            mSystem.selected(2) = False
            mSystem.variables(2) = False
            txtW.Enabled = False
        End If

        If chkX.Checked = True Then
            mSystem.selected(3) = True
            mSystem.variables(3) = True
            txtX.Enabled = True
        Else
            mSystem.selected(3) = False
            mSystem.variables(3) = False
            txtX.Enabled = False
        End If

        If chkY.Checked = True Then
            mSystem.selected(4) = True
            mSystem.variables(4) = True
            txtY.Enabled = True
        Else
            mSystem.selected(4) = False
            mSystem.variables(4) = False
            txtY.Enabled = False
        End If

        If chkZ.Checked = True Then
            mSystem.selected(5) = True
            mSystem.variables(5) = True
            txtZ.Enabled = True
        Else
            mSystem.selected(5) = False
            mSystem.variables(5) = False
            txtZ.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Only reports when no ODE checkbox is ticked, switching to tab 2 so one can be picked;
    ''' otherwise it does nothing.
    ''' </summary>
    Private Sub UpdateCBOs()
        If Not AnyBoxesChecked() Then
            ShowMessage("No ODEs selected.")
            TabControl1.SelectedIndex = 2
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' For each selected variable, formats its final value with FormatNumbers (second argument 15),
    ''' strips trailing zeros and writes it into init_variables and the matching initial-value box,
    ''' so the next solution starts where the last one ended. Unselected variables keep their old
    ''' starting values.
    ''' </summary>
    Private Sub UpdateFinalValues()

        Dim strTemp As String

        For loopindex As Integer = 0 To 5
            'when UpdateFinalValues is called, it updates the appropriate init_variable
            'i.e. the starting value for the next solution.
            If mSystem.selected(loopindex) Then
                Dim FormattedNumber As New FormatNumbers(mFinalVariableValues(loopindex), 15)
                strTemp = FormattedNumber.NumberToString
                strTemp = frmSystems.StripTrailingZeros(strTemp)
                ' The same text goes to mSystem and to the text box, so a later CopyVariables
                ' copies back an identical value.
                mSystem.init_variables(loopindex) = strTemp
                With mSystem
                    Select Case loopindex
                        Case 0
                            txtU.Text = strTemp
                        Case 1
                            txtV.Text = strTemp
                        Case 2
                            txtW.Text = strTemp
                        Case 3
                            txtX.Text = strTemp
                        Case 4
                            txtY.Text = strTemp
                        Case 5
                            txtZ.Text = strTemp
                    End Select
                End With
            End If
        Next
    End Sub

    ''' <summary>
    ''' Checks a pair of limit boxes and returns their values, ordered and normalised, through
    ''' strMin and strMax; strXMin and strXmax are only the names used in messages, such as "x min".
    ''' Each failure switches to tab 3 and focuses the bad box before returning False. Example:
    ''' boxes "5.0" and "2" pass, are swapped to "2" and "5.0", and come back as "2" and "5".
    ''' </summary>
    Private Function LimitsOK(ByVal txtXMin As System.Windows.Forms.TextBox, ByVal txtXmax As System.Windows.Forms.TextBox, ByVal strXMin As String, ByVal strXmax As String, ByRef strMin As String, ByRef strMax As String) As Boolean

        Dim strTempString As String

        If txtXMin.Text.Length = 0 Then
            ShowMessage("Please define " & strXMin & ".")
            TabControl1.SelectedIndex = 3
            txtXMin.Focus()
            Return False
        End If
        If txtXmax.Text.Length = 0 Then
            ShowMessage("Please define " & strXmax & ".")
            TabControl1.SelectedIndex = 3
            txtXmax.Focus()
            Return False
        End If

        ' Empty boxes are checked before ValidNumber, so they get the named prompt above.
        If Not frmSystems.ValidNumber(txtXMin.Text, strMin) Then
            TabControl1.SelectedIndex = 3
            txtXMin.Focus()
            Return False
        End If
        If Not frmSystems.ValidNumber(txtXmax.Text, strMax) Then
            TabControl1.SelectedIndex = 3
            txtXmax.Focus()
            Return False
        End If

        ' Equal limits would give a zero-width range and are rejected unless
        ' mblnPlotMultipleSolutions is set; "1" and "1.0" count as equal because the comparison is
        ' numeric.
        If CDbl(strMin) = CDbl(strMax) And Not mblnPlotMultipleSolutions Then
            ShowMessage(strXMin & " and " & strXmax & " are the same.")
            TabControl1.SelectedIndex = 3
            txtXMin.Focus()
            Return False
        End If
        ' Reversed limits are swapped only in the returned strings; the text boxes keep what the
        ' user typed.
        If CDbl(strMin) > CDbl(strMax) Then
            strTempString = strMin : strMin = strMax : strMax = strTempString
        End If

        MakeNumberPretty(strMin)
        MakeNumberPretty(strMax)

        Return True

    End Function

    ''' <summary>
    ''' True as soon as any of the six ODE checkboxes u to z is ticked; chkF is not checked.
    ''' </summary>
    Private Function AnyBoxesChecked() As Boolean
        If chkU.Checked Then Return True
        If chkV.Checked Then Return True
        If chkW.Checked Then Return True
        If chkX.Checked Then Return True
        If chkY.Checked Then Return True
        If chkZ.Checked Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Moves the mouse pointer to the centre of the control. The half sizes become Integer by VB's
    ''' round-half-to-even rule, so a width of 75 gives 38 and a width of 73 gives 36.
    ''' </summary>
    Private Sub MoveCursorToControl(ByVal target As Control)
        Dim middleX As Integer = target.Width * 0.5
        Dim middleY As Integer = target.Height * 0.5
        Cursor.Position = target.PointToScreen(New Point(middleX, middleY))
    End Sub

    Public Shared Sub ShowMessage(ByVal Message As String)
        Dim ShowMessageBox As MsgBoxStyle
        ' OkOnly has the value 0, so the style is Information with an OK button, and every message
        ' sent through here has the caption "Systems".
        ShowMessageBox = MsgBoxStyle.Information + MsgBoxStyle.OkOnly
        MsgBox(Message, ShowMessageBox, "Systems")
    End Sub

    ''' <summary>
    ''' Makes the plot's time window match the solution interval t0 to t1.
    ''' </summary>
    Private Sub CopyTimesFromParametersToWindow()
        txtTMin.Text = txtT0.Text
        txtTMax.Text = txtT1.Text
    End Sub
    ''' <summary>
    ''' For a backward solution t1 goes to txtTMin and t0 to txtTMax, and the pair is then reordered
    ''' so txtTMin never exceeds txtTMax. With t0 = 0 and t1 = 10 the boxes first get 10 and 0 and
    ''' are swapped to 0 and 10.
    ''' </summary>
    Private Sub CopyTimesFromParametersToWindowBackwards()
        txtTMin.Text = txtT1.Text
        txtTMax.Text = txtT0.Text
        CheckOrderOfTMinAndTMax()
    End Sub
    Private Sub CheckOrderOfTMinAndTMax()
        ' CDbl throws if either box is not numeric, so both must already hold numbers.
        If CDbl(txtTMin.Text) > CDbl(txtTMax.Text) Then
            Dim strTemp As String = txtTMin.Text
            txtTMin.Text = txtTMax.Text
            txtTMax.Text = strTemp
        End If
    End Sub

    ''' <summary>
    ''' Handles all six ODE checkboxes. CheckCHKsOld first unticks any box whose equation is empty,
    ''' and unticking a ticked box raises CheckedChanged again, so this handler can run for that box
    ''' before the current call goes on.
    ''' </summary>
    Private Sub chkU_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkZ.CheckedChanged, chkY.CheckedChanged, chkX.CheckedChanged, chkW.CheckedChanged, chkV.CheckedChanged, chkU.CheckedChanged
        Dim chkTemp As New CheckBox
        CheckCHKsOld()


        chkTemp = CType(sender, CheckBox)
        Dim intVar As Integer
        Dim strTemp As String

        strTemp = chkTemp.Name.Replace("chk", "").ToLower
        ' The index comes from the name: chkX gives "x", and Asc("x") minus Asc("u") is 3, the
        ' same u to z order as UpdateCHKs; names must be chk plus one letter u to z to stay in 0
        ' to 5.
        intVar = Asc(strTemp(0)) - Asc("u")

        If chkTemp.Checked Then
            mSystem.selected(intVar) = True
            mSystem.variables(intVar) = True
        Else
            mSystem.selected(intVar) = False
            mSystem.variables(intVar) = False
        End If
    End Sub
    ''' <summary>
    ''' Unticks each checkbox whose equation box is empty, and chkF when the f(t) box is empty, so a
    ''' box stays ticked only while it has text; it never ticks a box.
    ''' </summary>
    Private Sub CheckCHKsOld()
        'Note: I have to check the corresponding TEXT box.
        'This ensures that chkU.Checked = True only if there is something written in txtUdot. etc.

        'This sub is needed because of the enable/disable issue with some of the chk/txt boxes.
        'Order: U, V, W, X, Y, Z, Function.
        If txtUDot.Text.Length = 0 Then
            chkU.Checked = False
        End If
        If txtVDot.Text.Length = 0 Then
            chkV.Checked = False
        End If
        If txtWDot.Text.Length = 0 Then
            chkW.Checked = False
        End If
        If txtXDot.Text.Length = 0 Then
            chkX.Checked = False
        End If
        If txtYDot.Text.Length = 0 Then
            chkY.Checked = False
        End If
        If txtZDot.Text.Length = 0 Then
            chkZ.Checked = False
        End If
        If txtFt.Text.Length = 0 Then
            chkF.Checked = False
        End If


    End Sub
    ''' <summary>
    ''' The copy subs overwrite mSystem from the form boxes without checking them, so callers must
    ''' run all validation first; CopyParameters and CopyInitial both write t_start and t_end.
    ''' </summary>
    Private Sub CopyToMSystem()
        'Copy elements of the form to the .mSystem structure.
        'Assume that txtT0 & txtT1 & txtS are all OK.
        CopyEquations()
        CopyVariables()
        CopyParameters()
        CopyInitial()
        CopyExpression()
    End Sub
    Private Sub CopyEquations()
        mSystem.equation(0) = txtUDot.Text
        mSystem.equation(1) = txtVDot.Text
        mSystem.equation(2) = txtWDot.Text
        mSystem.equation(3) = txtXDot.Text
        mSystem.equation(4) = txtYDot.Text
        mSystem.equation(5) = txtZDot.Text
    End Sub
    Private Sub CopyVariables()
        mSystem.init_variables(0) = txtU.Text
        mSystem.init_variables(1) = txtV.Text
        mSystem.init_variables(2) = txtW.Text
        mSystem.init_variables(3) = txtX.Text
        mSystem.init_variables(4) = txtY.Text
        mSystem.init_variables(5) = txtZ.Text
    End Sub
    ''' <summary>
    ''' Each box's index is its letter's position counting A as 0, so txtF is 5 and txtR is 17;
    ''' index 4 has no box and is not written.
    ''' </summary>
    Private Sub CopyParameters()
        mSystem.init_parameters(0) = txtA.Text
        mSystem.init_parameters(1) = txtB.Text
        mSystem.init_parameters(2) = txtC.Text
        mSystem.init_parameters(3) = txtD.Text
        mSystem.init_parameters(5) = txtF.Text
        mSystem.init_parameters(6) = txtG.Text
        mSystem.init_parameters(7) = txtH.Text
        mSystem.init_parameters(8) = txtI.Text
        mSystem.init_parameters(9) = txtJ.Text
        mSystem.init_parameters(10) = txtK.Text
        mSystem.init_parameters(11) = txtL.Text
        mSystem.init_parameters(12) = txtM.Text
        mSystem.init_parameters(13) = txtN.Text
        mSystem.init_parameters(14) = txtO.Text
        mSystem.init_parameters(15) = txtP.Text
        mSystem.init_parameters(16) = txtQ.Text
        mSystem.init_parameters(17) = txtR.Text
        mSystem.stepsize = txtS.Text
        mSystem.t_start = txtT0.Text
        mSystem.t_end = txtT1.Text

    End Sub
    Private Sub CopyInitial()
        mSystem.t_start = txtT0.Text
        mSystem.t_end = txtT1.Text
    End Sub
    ''' <summary>
    ''' Copies f(t). An empty expression disables the function plotter button and hides its menu
    ''' entry, while a non-empty one leaves them as they were, since only
    ''' IdentifyIndependentVariables turns them on.
    ''' </summary>
    Private Sub CopyExpression()
        mSystem.expression = txtFt.Text
        If mSystem.expression.Length = 0 Then
            btnPlotFT.Enabled = False
            'hide the function plotter:
            HideContextMenuFunction()
        End If
    End Sub

End Class
