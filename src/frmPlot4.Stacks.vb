' Manages the viewing windows of four plots: it turns the variable chosen on each plot axis into
' numeric bounds and labels, keeps undo stacks of earlier window bounds, and resets or reverses
' the time run. UpdateXYMaxAndMin is the central step. Reinitialize, Backwards and the other
' callers run it before RefreshScreen redraws the plots. Through ByRef parameters it makes the
' form's mtxt_ fields refer to the range text boxes of the chosen variables. The stack routines
' later write undone bounds through those same fields, so the stack values go back into the shared
' range boxes. UpdateAllQuantities goes the other way and copies the form's start values,
' parameters and time settings into mSystem.
Imports System.Runtime.InteropServices
Imports VB = Microsoft.VisualBasic
Imports System.Math
Partial Public Class frmPlot4
    Inherits System.Windows.Forms.Form

#Region " Code Inserted by Windows Form Designer "


#End Region

    ''' <summary>
    ''' Returns True only when some axis of some plot shows "t" and the given range, after ordering,
    ''' matches the t window text exactly. The check compares strings, not numbers, so "1.0" does
    ''' not match "1". Example: strTMin "5" and strTMax "0" are swapped to min "0" and max "5". The
    ''' result is True if txtTMin holds "0", txtTMax holds "5" and any combo shows t.
    ''' </summary>
    Private Function TWindowFullSIze(ByVal strTMin As String, ByVal strTMax As String) As Boolean
        Dim strTempMax As String = strTMax
        Dim strTempMin As String = strTMin
        ' The swap makes the order of the two arguments irrelevant. Both strings must parse as
        ' numbers, or CDbl throws.
        If CDbl(strTempMax) < CDbl(strTempMin) Then
            Dim strTemp As String
            strTemp = strTempMax
            strTempMax = strTempMin
            strTempMin = strTemp
        End If
        If (cboIndependentVariable1.SelectedItem Is "t" Or cboDependentVariable1.SelectedItem Is "t" Or cboIndependentVariable2.SelectedItem Is "t" Or cboDependentVariable2.SelectedItem Is "t" Or cboIndependentVariable3.SelectedItem Is "t" Or cboDependentVariable3.SelectedItem Is "t" Or cboIndependentVariable4.SelectedItem Is "t" Or cboDependentVariable4.SelectedItem Is "t") Then
            If strTempMax = txtTMax.Text And strTempMin = txtTMin.Text Then Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Reflects the end time about the start time so the next run goes the other way in time, then
    ''' redraws the plots that are flagged. Example: T0 = 0 and T1 = 10 give a new T1 of 2*0 - 10 =
    ''' -10.
    ''' </summary>
    Private Sub Backwards(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)
        Dim strT0 As String
        ' ValidNumber returns a checked copy of each box's text. If either box fails, nothing
        ' changes.
        If Not frmSystems.ValidNumber(txtT0.Text, strT0) Then Exit Sub
        Dim strT1 As String
        If Not frmSystems.ValidNumber(txtT1.Text, strT1) Then Exit Sub
        ' The raw texts are saved before txtT1 is overwritten, because the later checks compare
        ' the old range with the t window.
        Dim strTempT1, strTempT0 As String
        strTempT1 = txtT1.Text
        strTempT0 = txtT0.Text
        Dim TzeroTemp As Double
        TzeroTemp = 2 * CDbl(strT0) - CDbl(strT1)
        txtT1.Text = TzeroTemp.ToString
        ' The t window follows the reversal only when the old T0..T1 range filled the window in
        ' either orientation and a single solution is being plotted. Otherwise mblnUpdateTWindow
        ' stays False.
        mblnUpdateTWindow = False
        If strTempT1 = txtTMax.Text And strTempT0 = txtTMin.Text And Not mblnPlotMultipleSolutions Then
            CopyTimesFromParametersToWindowBackwards()
            mblnUpdateTWindow = True
        End If
        If strTempT1 = txtTMin.Text And strTempT0 = txtTMax.Text And Not mblnPlotMultipleSolutions Then
            CopyTimesFromParametersToWindowBackwards()
            mblnUpdateTWindow = True
        End If
        ' The bounds are recomputed before RefreshScreen so the redraw uses the updated window.
        UpdateXYMaxAndMin()
        RefreshScreen(True, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
        ' After a reversal, continuing the previous run is disabled on the buttons, the main menu
        ' and the context menus of plots 2 to 4.
        btnT1toT0.Enabled = False
        btnT1toT0Again.Enabled = False
        mnuContinuePlot.Enabled = False
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot2)
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot3)
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot4)
    End Sub
    Private Sub btnReinitialize_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReinitialize.Click
        Reinitialize()
    End Sub
    ''' <summary>
    ''' Restores the initial system state and redraws all four plots, one RefreshScreen call per
    ''' plot, in the order 1, 3, 4, 2. mblnOKNow stays False for the whole sequence and is set True
    ''' only after the time direction is set.
    ''' </summary>
    Private Sub Reinitialize()
        mblnOKNow = False
        InitializeSystems()
        ReturnInitialState()
        UpdateXYMaxAndMin()

        UpdateParametersAndCBOs()

        RefreshScreen(False, True, False, False, False)
        RefreshScreen(False, False, False, True, False)
        RefreshScreen(False, False, False, False, True)
        RefreshScreen(False, False, True, False, False)
        btnT1toT0.Enabled = False
        btnT1toT0Again.Enabled = False
        mnuContinuePlot.Enabled = False
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot2)
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot3)
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot4)
        SetTimeDirection()
        mblnOKNow = True
        ShowContextMenu()
    End Sub
    ''' <summary>
    ''' Does the same as the parameterless overload, but it also restores the form to its stored
    ''' initial size and redraws only the flagged plots in one call. The resize comes before
    ''' ReturnInitialState, and both run before the bounds are recomputed.
    ''' </summary>
    Private Sub Reinitialize(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)
        mblnOKNow = False
        InitializeSystems()
        ResetToInitialWindowSizes()
        ReturnInitialState()
        UpdateXYMaxAndMin()

        UpdateParametersAndCBOs()

        RefreshScreen(False, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
        btnT1toT0.Enabled = False
        btnT1toT0Again.Enabled = False
        mnuContinuePlot.Enabled = False
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot2)
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot3)
        ShowContext2SubMenuItems(False, mnuContinuePlot.Text, pboPlot4)
        SetTimeDirection()
        mblnOKNow = True
        ShowContextMenu()
    End Sub
    ''' <summary>
    ''' The form's outer Height and Width are set from the stored client-rectangle dimensions.
    ''' </summary>
    Private Sub ResetToInitialWindowSizes()
        Me.Height = mintMeClientRectangleHeight
        Me.Width = mintMeClientRectangleWidth
    End Sub
    ''' <summary>
    ''' Asks each plot in turn, in the order 1, 3, 4, 2, to draw the initial point.
    ''' </summary>
    Private Sub btnPlotInitial_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPlotInitial.Click
        PlotDot(True, False, False, False)
        PlotDot(False, False, True, False)
        PlotDot(False, False, False, True)
        PlotDot(False, True, False, False)
    End Sub
    ''' <summary>
    ''' InitialPointVisible with PlotTheDot.Yes does the work. The sub ends either way, so its
    ''' Boolean result changes nothing here.
    ''' </summary>
    Private Sub PlotDot(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)
        If InitialPointVisible(PlotTheDot.Yes, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4) Then Exit Sub
    End Sub
    Private Sub ShowMessageNotInPlottingWindow(ByVal strX As String, ByVal strY As String)
        ShowMessage("The initial point (" + strX + "," + strY + ") is not in the plotting window.")
    End Sub
    Private Sub txtUMin_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtUMin.TextChanged, txtUMax.TextChanged
    End Sub
    Private Sub txtUMin_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles txtUMin.MouseLeave

    End Sub
    ''' <summary>
    ''' Empties all five combined stacks together so they stay the same depth.
    ''' </summary>
    Private Sub EmptyStacks()
        stkXmin.Empty()
        stkXmax.Empty()
        stkYmin.Empty()
        stkYmax.Empty()
        stkPlot.Empty()
    End Sub
    ''' <summary>
    ''' Pushes one window (four bounds plus the plot tag) onto five parallel stacks. Each entry sits
    ''' at the same depth in every stack, which GetFromStack relies on.
    ''' </summary>
    Private Sub AddToStack(ByVal Xmin As String, ByVal Xmax As String, ByVal Ymin As String, ByVal Ymax As String, ByVal strPlot As String)
        stkXmin.Push(Xmin)
        stkXmax.Push(Xmax)
        stkYmin.Push(Ymin)
        stkYmax.Push(Ymax)
        stkPlot.Push(strPlot)

    End Sub
    ''' <summary>
    ''' Pops the plot tag first, then restores the four bounds into plot 1 or plot 2 according to
    ''' that tag. The guard tests only stkXmin, which works because every stack is pushed in
    ''' lockstep.
    ''' </summary>
    Private Sub GetFromStack()
        Dim strPlot As String
        If stkXmin.Count > 0 Then
            strPlot = stkPlot.Pop()
            If strPlot = "1" Then
                mtxt_XMin1.Text = stkXmin.Pop()
                mtxt_XMax1.Text = stkXmax.Pop()
                mtxt_YMin1.Text = stkYmin.Pop()
                mtxt_YMax1.Text = stkYmax.Pop()
            ElseIf strPlot = "2" Then
                mtxt_XMin2.Text = stkXmin.Pop()
                mtxt_XMax2.Text = stkXmax.Pop()
                mtxt_YMin2.Text = stkYmin.Pop()
                mtxt_YMax2.Text = stkYmax.Pop()
            End If
        End If
        If stkXmin.Count = 0 Then

        End If
    End Sub
    ''' <summary>
    ''' Clears plot 1's undo history and disables the Undo menu item, because nothing is left to
    ''' undo.
    ''' </summary>
    Private Sub EmptyStacks1()
        stkXmin1.Empty()
        stkXmax1.Empty()
        stkYmin1.Empty()
        stkYmax1.Empty()
        mnuUndo.Enabled = False
    End Sub
    ''' <summary>
    ''' Undo is enabled before the push, so any saved window leaves Undo available.
    ''' </summary>
    Private Sub AddToStack1(ByVal Xmin As String, ByVal Xmax As String, ByVal Ymin As String, ByVal Ymax As String)
        mnuUndo.Enabled = True
        stkXmin1.Push(Xmin)
        stkXmax1.Push(Xmax)
        stkYmin1.Push(Ymin)
        stkYmax1.Push(Ymax)
    End Sub
    ''' <summary>
    ''' Restores the most recent saved window of plot 1 through the mtxt_ fields, which refer to the
    ''' range text boxes chosen by UpdateXYMaxAndMin. When the last entry is used, Undo is disabled.
    ''' On an empty stack nothing is restored.
    ''' </summary>
    Private Sub GetFromStack1()
        If stkXmin1.Count > 0 Then
            mtxt_XMin1.Text = stkXmin1.Pop()
            mtxt_XMax1.Text = stkXmax1.Pop()
            mtxt_YMin1.Text = stkYmin1.Pop()
            mtxt_YMax1.Text = stkYmax1.Pop()
        End If
        If stkXmin1.Count = 0 Then
            mnuUndo.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Plot 2 keeps its Undo item in its picture box's context menu, so that item is hidden here
    ''' instead of a menu item being disabled.
    ''' </summary>
    Private Sub EmptyStacks2()
        stkXmin2.Empty()
        stkXmax2.Empty()
        stkYmin2.Empty()
        stkYmax2.Empty()
        ShowContext2SubMenuItems(False, mnuUndo.Text, pboPlot2)
    End Sub
    ''' <summary>
    ''' Shows plot 2's context Undo item, then saves the window. The four stacks grow together.
    ''' </summary>
    Private Sub AddToStack2(ByVal Xmin As String, ByVal Xmax As String, ByVal Ymin As String, ByVal Ymax As String)
        ShowContext2SubMenuItems(True, mnuUndo.Text, pboPlot2)
        stkXmin2.Push(Xmin)
        stkXmax2.Push(Xmax)
        stkYmin2.Push(Ymin)
        stkYmax2.Push(Ymax)
    End Sub
    ''' <summary>
    ''' Restores plot 2's last saved window. When the history runs out, its context Undo item is
    ''' hidden.
    ''' </summary>
    Private Sub GetFromStack2()
        If stkXmin2.Count > 0 Then
            mtxt_XMin2.Text = stkXmin2.Pop()
            mtxt_XMax2.Text = stkXmax2.Pop()
            mtxt_YMin2.Text = stkYmin2.Pop()
            mtxt_YMax2.Text = stkYmax2.Pop()
        End If
        If stkXmin2.Count = 0 Then
            ShowContext2SubMenuItems(False, mnuUndo.Text, pboPlot2)
        End If
    End Sub
    ''' <summary>
    ''' Clears plot 3's window history and hides its context Undo item.
    ''' </summary>
    Private Sub EmptyStacks3()
        stkXmin3.Empty()
        stkXmax3.Empty()
        stkYmin3.Empty()
        stkYmax3.Empty()
        ShowContext2SubMenuItems(False, mnuUndo.Text, pboPlot3)
    End Sub
    ''' <summary>
    ''' Shows plot 3's context Undo item and pushes the window onto its four parallel stacks.
    ''' </summary>
    Private Sub AddToStack3(ByVal Xmin As String, ByVal Xmax As String, ByVal Ymin As String, ByVal Ymax As String)
        ShowContext2SubMenuItems(True, mnuUndo.Text, pboPlot3)
        stkXmin3.Push(Xmin)
        stkXmax3.Push(Xmax)
        stkYmin3.Push(Ymin)
        stkYmax3.Push(Ymax)
    End Sub
    ''' <summary>
    ''' Restores plot 3's last saved window, and hides its Undo item once the stacks are empty.
    ''' </summary>
    Private Sub GetFromStack3()
        If stkXmin3.Count > 0 Then
            mtxt_XMin3.Text = stkXmin3.Pop()
            mtxt_XMax3.Text = stkXmax3.Pop()
            mtxt_YMin3.Text = stkYmin3.Pop()
            mtxt_YMax3.Text = stkYmax3.Pop()
        End If
        If stkXmin3.Count = 0 Then
            ShowContext2SubMenuItems(False, mnuUndo.Text, pboPlot3)
        End If
    End Sub
    ''' <summary>
    ''' Clears plot 4's window history and hides its context Undo item.
    ''' </summary>
    Private Sub EmptyStacks4()
        stkXmin4.Empty()
        stkXmax4.Empty()
        stkYmin4.Empty()
        stkYmax4.Empty()
        ShowContext2SubMenuItems(False, mnuUndo.Text, pboPlot4)
    End Sub
    ''' <summary>
    ''' Shows plot 4's context Undo item and pushes the window onto its four parallel stacks.
    ''' </summary>
    Private Sub AddToStack4(ByVal Xmin As String, ByVal Xmax As String, ByVal Ymin As String, ByVal Ymax As String)
        ShowContext2SubMenuItems(True, mnuUndo.Text, pboPlot4)
        stkXmin4.Push(Xmin)
        stkXmax4.Push(Xmax)
        stkYmin4.Push(Ymin)
        stkYmax4.Push(Ymax)
    End Sub
    ''' <summary>
    ''' Restores plot 4's last saved window, and hides its Undo item once the stacks are empty.
    ''' </summary>
    Private Sub GetFromStack4()
        If stkXmin4.Count > 0 Then
            mtxt_XMin4.Text = stkXmin4.Pop()
            mtxt_XMax4.Text = stkXmax4.Pop()
            mtxt_YMin4.Text = stkYmin4.Pop()
            mtxt_YMax4.Text = stkYmax4.Pop()
        End If
        If stkXmin4.Count = 0 Then
            ShowContext2SubMenuItems(False, mnuUndo.Text, pboPlot4)
        End If
    End Sub

    ''' <summary>
    ''' Removes trailing zeros after a period, then removes a period left at the end. Example:
    ''' "12.500" becomes "12.5", and "3.000" becomes "3". Text with no period, including an empty
    ''' string, comes back unchanged, so "1200" keeps its zeros.
    ''' </summary>
    Public Shared Function StripTrailingZeros(ByVal text As String) As String

        Dim intPoint As Integer = text.IndexOf(".")
        If intPoint = -1 Then Return text
        While text.Substring(text.Length - 1, 1) = "0"
            'chop last char off of text
            text = text.Substring(0, text.Length - 1)
        End While
        'if the last character is a decimal chop it off.
        If text.Substring(text.Length - 1, 1) = "." Then
            text = text.Substring(0, text.Length - 1)

        End If

        Return text

    End Function

    ''' <summary>
    ''' Rewrites the caller's string by parsing it to Double and formatting it again, which drops
    ''' extra zeros, for example "1.50" becomes "1.5". Text that does not parse makes CDbl throw.
    ''' </summary>
    Public Shared Sub MakeNumberPretty(ByRef strX As String)
        strX = CDbl(strX).ToString

    End Sub

    ''' <summary>
    ''' Recomputes every plot's numeric bounds, axis labels, range text-box references and variable
    ''' index from the variables chosen in the combos. mblnTimeUsed1 is cleared first, and any call
    ''' that finds "t" sets it again.
    ''' </summary>
    Private Sub UpdateXYMaxAndMin()
        mblnRepaint = True
        Dim strY1, strX1, strY2, strX2, strY3, strX3, strY4, strX4 As String
        strY1 = cboDependentVariable1.SelectedItem.ToString
        strX1 = cboIndependentVariable1.SelectedItem
        strY2 = cboDependentVariable2.SelectedItem.ToString
        strX2 = cboIndependentVariable2.SelectedItem
        strY3 = cboDependentVariable3.SelectedItem.ToString
        strX3 = cboIndependentVariable3.SelectedItem
        strY4 = cboDependentVariable4.SelectedItem.ToString
        strX4 = cboIndependentVariable4.SelectedItem
        mblnTimeUsed1 = False
        ' Dependent axes are handled before btnPlotFT is disabled and the function menu is hidden.
        ' Because of this order, only an independent axis on "t" can turn them back on. The first
        ' range that fails validation stops the update, which leaves the later plots unchanged and
        ' skips SetTimeDirection.
        If Not IdentifyDependentVariables(strY1, global_YMin1, global_YMax1, mtxt_YMin1, mtxt_YMax1, mblnTimeUsed1, mintYIndex1, lblYMinGraph1, lblYMaxGraph1) Then Exit Sub
        If Not IdentifyDependentVariables(strY2, global_YMin2, global_YMax2, mtxt_YMin2, mtxt_YMax2, mblnTimeUsed1, mintYIndex2, lblYMinGraph2, lblYMaxGraph2) Then Exit Sub
        If Not IdentifyDependentVariables(strY3, global_YMin3, global_YMax3, mtxt_YMin3, mtxt_YMax3, mblnTimeUsed1, mintYIndex3, lblYMinGraph2, lblYMaxGraph2) Then Exit Sub
        If Not IdentifyDependentVariables(strY4, global_YMin4, global_YMax4, mtxt_YMin4, mtxt_YMax4, mblnTimeUsed1, mintYIndex4, lblYMinGraph2, lblYMaxGraph2) Then Exit Sub
        btnPlotFT.Enabled = False
        HideContextMenuFunction()
        If Not IdentifyIndependentVariables(strX1, global_XMin1, global_XMax1, mtxt_XMin1, mtxt_XMax1, mblnTimeUsed1, mintXIndex1, lblXMinGraph1, lblXMaxGraph1) Then Exit Sub
        If Not IdentifyIndependentVariables(strX2, global_XMin2, global_XMax2, mtxt_XMin2, mtxt_XMax2, mblnTimeUsed1, mintXIndex2, lblXMinGraph2, lblXMaxGraph2) Then Exit Sub
        If Not IdentifyIndependentVariables(strX3, global_XMin3, global_XMax3, mtxt_XMin3, mtxt_XMax3, mblnTimeUsed1, mintXIndex3, lblXMinGraph1, lblXMaxGraph1) Then Exit Sub
        If Not IdentifyIndependentVariables(strX4, global_XMin4, global_XMax4, mtxt_XMin4, mtxt_XMax4, mblnTimeUsed1, mintXIndex4, lblXMinGraph2, lblXMaxGraph2) Then Exit Sub
        SetTimeDirection()
        ShowContextMenu()
    End Sub
    ''' <summary>
    ''' Maps the name of an axis variable to its min and max text boxes. It validates them with
    ''' LimitsOK and writes the numeric bounds, labels, text-box references and index back through
    ''' ByRef. The indices run from 0 to 5 for u to z, and t is 6. An unknown name sets nothing and
    ''' still returns True.
    ''' </summary>
    Private Function IdentifyIndependentVariables(ByVal strXname As String, ByRef XMin As Double, ByRef XMax As Double, ByRef txt_Xmin As System.Windows.Forms.TextBox, ByRef txt_Xmax As System.Windows.Forms.TextBox, ByRef blnTimeUsed As Boolean, ByRef intXIndex As Integer, ByRef lblXMinGraph As Label, ByRef lblXMaxGraph As Label) As Boolean

        Dim strMin, strMax As String
        Dim strTemp As String
        Select Case strXname
            Case "t"
                If Not LimitsOK(txtTMin, txtTMax, "t min", "t max", strMin, strMax) Then Return False
                ' The t range is the only one that gets reordered, and the sorted values are
                ' written back to the t boxes. Example: "10" and "0" become txtTMin "0" and
                ' txtTMax "10", so XMin = 0 and XMax = 10.
                If CDbl(strMin) > CDbl(strMax) Then
                    strTemp = strMin
                    strMin = strMax
                    strMax = strTemp
                    txtTMin.Text = strMin
                    txtTMax.Text = strMax
                End If
                lblXMinGraph.Text = strMin
                lblXMaxGraph.Text = strMax
                XMin = CDbl(strMin)
                XMax = CDbl(strMax)
                ' Assigning a ByRef TextBox makes the caller's field refer to this shared box.
                ' Later writes through that field land in txtTMin or txtTMax.
                txt_Xmin = txtTMin
                txt_Xmax = txtTMax
                blnTimeUsed = True
                intXIndex = 6
                ' Plotting the function of t is offered only when t is on the horizontal axis and
                ' txtFt holds some text.
                If txtFt.Text.Length <> 0 Then
                    btnPlotFT.Enabled = True
                    ShowContextMenuFunction()
                End If
            Case "u"
                If Not LimitsOK(txtUMin, txtUMax, "u min", "u max", strMin, strMax) Then Return False
                lblXMinGraph.Text = strMin
                lblXMaxGraph.Text = strMax
                XMin = CDbl(strMin)
                XMax = CDbl(strMax)
                txt_Xmin = txtUMin
                txt_Xmax = txtUMax
                intXIndex = 0
            Case "v"
                If Not LimitsOK(txtVMin, txtVMax, "v min", "v max", strMin, strMax) Then Return False
                lblXMinGraph.Text = strMin
                lblXMaxGraph.Text = strMax
                XMin = CDbl(strMin)
                XMax = CDbl(strMax)
                txt_Xmin = txtVMin
                txt_Xmax = txtVMax
                intXIndex = 1
            Case "w"
                If Not LimitsOK(txtWMin, txtWMax, "w min", "w max", strMin, strMax) Then Return False
                lblXMinGraph.Text = strMin
                lblXMaxGraph.Text = strMax
                XMin = CDbl(strMin)
                XMax = CDbl(strMax)
                txt_Xmin = txtWMin
                txt_Xmax = txtWMax
                intXIndex = 2
            Case "x"
                If Not LimitsOK(txtXMin, txtXMax, "x min", "x max", strMin, strMax) Then Return False
                lblXMinGraph.Text = strMin
                lblXMaxGraph.Text = strMax
                XMin = CDbl(strMin)
                XMax = CDbl(strMax)
                txt_Xmin = txtXMin
                txt_Xmax = txtXMax
                intXIndex = 3
            Case "y"
                If Not LimitsOK(txtYmin, txtYMax, "y min", "y max", strMin, strMax) Then Return False
                lblXMinGraph.Text = strMin
                lblXMaxGraph.Text = strMax
                XMin = CDbl(strMin)
                XMax = CDbl(strMax)
                txt_Xmin = txtYmin
                txt_Xmax = txtYMax
                intXIndex = 4
            Case "z"
                If Not LimitsOK(txtZMin, txtZMax, "z min", "z max", strMin, strMax) Then Return False
                lblXMinGraph.Text = strMin
                lblXMaxGraph.Text = strMax
                XMin = CDbl(strMin)
                XMax = CDbl(strMax)
                txt_Xmin = txtZMin
                txt_Xmax = txtZMax
                intXIndex = 5
        End Select
        Return True
    End Function
    ''' <summary>
    ''' Does the same mapping as IdentifyIndependentVariables for the vertical axis, including the
    ''' reordering of the t range. Here, though, t never enables the function-of-t plot.
    ''' </summary>
    Private Function IdentifyDependentVariables(ByVal strYname As String, ByRef YMin As Double, ByRef YMax As Double, ByRef txt_Ymin As System.Windows.Forms.TextBox, ByRef txt_Ymax As System.Windows.Forms.TextBox, ByRef blnTimeUsed As Boolean, ByRef intYIndex As Integer, ByRef lblYMinGraph As Label, ByRef lblYMaxGraph As Label) As Boolean

        Dim strMin, strMax As String
        Dim strTemp As String
        Select Case strYname
            Case "t"
                If Not LimitsOK(txtTMin, txtTMax, "t min", "t max", strMin, strMax) Then Return False
                If CDbl(strMin) > CDbl(strMax) Then
                    strTemp = strMin
                    strMin = strMax
                    strMax = strTemp
                    txtTMin.Text = strMin
                    txtTMax.Text = strMax
                End If
                lblYMinGraph.Text = strMin
                lblYMaxGraph.Text = strMax
                YMin = CDbl(strMin)
                YMax = CDbl(strMax)
                txt_Ymin = txtTMin
                txt_Ymax = txtTMax
                blnTimeUsed = True
                intYIndex = 6
            Case "u"
                If Not LimitsOK(txtUMin, txtUMax, "u min", "u max", strMin, strMax) Then Return False
                lblYMinGraph.Text = strMin
                lblYMaxGraph.Text = strMax
                YMin = CDbl(strMin)
                YMax = CDbl(strMax)
                txt_Ymin = txtUMin
                txt_Ymax = txtUMax
                intYIndex = 0
            Case "v"
                If Not LimitsOK(txtVMin, txtVMax, "v min", "v max", strMin, strMax) Then Return False
                lblYMinGraph.Text = strMin
                lblYMaxGraph.Text = strMax
                YMin = CDbl(strMin)
                YMax = CDbl(strMax)
                txt_Ymin = txtVMin
                txt_Ymax = txtVMax
                intYIndex = 1
            Case "w"
                If Not LimitsOK(txtWMin, txtWMax, "w min", "w max", strMin, strMax) Then Return False
                lblYMinGraph.Text = strMin
                lblYMaxGraph.Text = strMax
                YMin = CDbl(strMin)
                YMax = CDbl(strMax)
                txt_Ymin = txtWMin
                txt_Ymax = txtWMax
                intYIndex = 2
            Case "x"
                If Not LimitsOK(txtXMin, txtXMax, "x min", "x max", strMin, strMax) Then Return False
                lblYMinGraph.Text = strMin
                lblYMaxGraph.Text = strMax
                YMin = CDbl(strMin)
                YMax = CDbl(strMax)
                txt_Ymin = txtXMin
                txt_Ymax = txtXMax
                intYIndex = 3
            Case "y"
                If Not LimitsOK(txtYmin, txtYMax, "y min", "y max", strMin, strMax) Then Return False
                lblYMinGraph.Text = strMin
                lblYMaxGraph.Text = strMax
                YMin = CDbl(strMin)
                YMax = CDbl(strMax)
                txt_Ymin = txtYmin
                txt_Ymax = txtYMax
                intYIndex = 4
            Case "z"
                If Not LimitsOK(txtZMin, txtZMax, "z min", "z max", strMin, strMax) Then Return False
                lblYMinGraph.Text = strMin
                lblYMaxGraph.Text = strMax
                YMin = CDbl(strMin)
                YMax = CDbl(strMax)
                txt_Ymin = txtZMin
                txt_Ymax = txtZMax
                intYIndex = 5
        End Select
        Return True

    End Function
    ''' <summary>
    ''' Copies the six starting-variable boxes, the parameter boxes 0 to 17 except index 4, and the
    ''' start time, end time and step size into mSystem. Parameter 4 keeps its current value in
    ''' mSystem.
    ''' </summary>
    Private Sub UpdateAllQuantities()
        Dim index As Integer
        For index = 0 To 5
            mSystem.init_variables(index) = mtxtVariable(index).Text
        Next
        For index = 0 To 17
            If index <> 4 Then
                mSystem.init_parameters(index) = mtxtParameter(index).Text
            End If
        Next
        mSystem.t_start = txtT0.Text
        mSystem.t_end = txtT1.Text
        mSystem.stepsize = txtS.Text
    End Sub
End Class
