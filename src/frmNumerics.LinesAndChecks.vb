Option Strict On
Option Explicit On 
Imports SPB

Partial Public Class frmNumerics
    Inherits System.Windows.Forms.Form


    Private Sub HideControls(ByVal intTotal As Integer)
        '###############################################################################################################################
        'This subroutine hides controls so that the user gets a progress bar that tells him/her how far along the calculation is.
        '###############################################################################################################################
        SmoothProgressBar1.Visible = True
        SmoothProgressBar1.Minimum = 0
        ' With Step 1, the bar fills after intTotal + 1 calls to advance it.
        SmoothProgressBar1.Maximum = intTotal + 1
        SmoothProgressBar1.Step = 1
        SmoothProgressBar1.Value = 0
        btnAbort.Visible = True
        lblFinished.Visible = True
        lblFinished.Text = ""
        btnApply.Enabled = False
        btnFocus.Enabled = False
        btnCancel.Enabled = False
        btnShowODEs.Enabled = False
        btnCloseTables.Enabled = False
        ' The close button stays disabled until ShowControls runs, so every calculation path,
        ' including an abort, must end by calling ShowControls.
        DisableCloseButton()
    End Sub
    Private Sub ShowControls()
        '###############################################################################################################################
        'This subroutine hides the progress bar and restores the controls once the calculation is done.
        '###############################################################################################################################
        SmoothProgressBar1.Visible = False
        btnAbort.Visible = False
        lblFinished.Visible = False
        lblFinished.Text = ""
        btnApply.Enabled = True
        btnFocus.Enabled = True
        btnCancel.Enabled = True
        btnShowODEs.Enabled = True
        btnCloseTables.Enabled = True
        EnableCloseButton()
    End Sub
    ''' <summary>
    ''' The shared mtable_global arrays and mcboDecimals must be set before this is called. Cells
    ''' are added in the same order as the columns built by MakeTitleForPrinting(Form).
    ''' </summary>
    Public Shared Sub MakeLineForPrinting(ByVal F As Form, ByVal intStep As Integer)
        '###############################################################################################################################
        'This subroutine puts the data in a given step into the listviewitem myLVLine in the Newton, Heun, or RK4 form.
        'It takes the form (F) for input.
        '###############################################################################################################################
        Dim format_t As New FormatNumbers(mtable_global_times(intStep), CType(mcboDecimals.SelectedItem, Integer))
        Dim value As FormatNumbers
        Dim i As Integer
        Dim first_ode_index As Integer = -1
        Dim myLVLine As New ListViewItem

        ' Column 0 of a Windows ListView is always left-aligned. The item's own text therefore
        ' stays empty in the zero-width first column, and every visible value is added as a
        ' right-aligned subitem.
        myLVLine.Text = ""
        Dim str1 As String = format_t.NumberToString
        myLVLine.SubItems.Add(str1)

        'Finally the equation, expression, error, and % error are added as appropriate.
        For i = 0 To 5
            If frmSystems.mSystem.selected(i) Then
                If first_ode_index = -1 Then first_ode_index = i
                value = New FormatNumbers(mtable_global_values(i, intStep), CType(mcboDecimals.SelectedItem, Integer))
                myLVLine.SubItems.Add(value.NumberToString)
            End If
        Next
        If frmSystems.mSystem.expressionselected Then
            Dim sngExpression As New FormatNumbers _
            (mtable_global_expression_value(intStep), CType(mcboDecimals.SelectedItem, Integer))
            myLVLine.SubItems.Add(sngExpression.NumberToString)
            ' ExactlyOneODE guarantees the loop above has set first_ode_index, so the index is
            ' never -1 here.
            If ExactlyOneODE() Then
                Dim sngError As New FormatNumbers _
                    (mtable_global_values(first_ode_index, intStep) - mtable_global_expression_value(intStep), CType(mcboDecimals.SelectedItem, Integer))
                myLVLine.SubItems.Add(sngError.NumberToString)
                ' An f(t) of exactly zero would make the percentage a division by zero, so the
                ' cell shows Undefined instead.
                If mtable_global_expression_value(intStep) <> 0 Then
                    Dim sngPError As New FormatNumbers _
                        (100 * (mtable_global_values(first_ode_index, intStep) / mtable_global_expression_value(intStep) - 1), CType(mcboDecimals.SelectedItem, Integer))
                    myLVLine.SubItems.Add(sngPError.NumberToString)
                Else
                    myLVLine.SubItems.Add("Undefined")
                End If
            End If
        End If
        'MyLVLine has been completed in all cases.
        If F Is F1 Then F1.lvwTable.Items.Add(myLVLine)
        If F Is F2 Then F2.lvwTable.Items.Add(myLVLine)
        If F Is F3 Then F3.lvwTable.Items.Add(myLVLine)
    End Sub
    ''' <summary>
    ''' Builds the single final-results row from row 0 of the result arrays.
    ''' </summary>
    Private Sub MakeNewListViewResultLines()
        Dim previous_error As Double
        '###############################################################################################################################
        'This subroutine puts the numerical results from the last computation into the listview lvwResult.
        '###############################################################################################################################
        Dim first_ode_index As Integer = -1

        Dim myLVLine As New ListViewItem
        myLVLine.Text = ""
        Dim format_t As New FormatNumbers(mresult_global_comparison_times(0), CType(cboDecimals.SelectedItem, Integer))
        myLVLine.SubItems.Add(format_t.NumberToString)

        'Finally the equation, expression, error, and % error are added as appropriate.
        Dim i As Integer
        For i = 0 To 5
            If frmSystems.mSystem.selected(i) Then
                If first_ode_index = -1 Then first_ode_index = i
                Dim value As New FormatNumbers(mresult_global_end_values(i, 0), CType(cboDecimals.SelectedItem, Integer))
                myLVLine.SubItems.Add(value.NumberToString)
            End If
        Next
        If frmSystems.mSystem.expressionselected Then
            Dim sngExpression As New FormatNumbers(mresult_global_final_expression_value, CType(cboDecimals.SelectedItem, Integer))
            myLVLine.SubItems.Add(sngExpression.NumberToString)
            If ExactlyOneODE() Then
                Dim sngError As New FormatNumbers _
                    (-mresult_global_end_values(first_ode_index, 0) + mresult_global_final_expression_value, CType(cboDecimals.SelectedItem, Integer))
                myLVLine.SubItems.Add(sngError.NumberToString)
                If mresult_global_final_expression_value <> 0 Then
                    Dim sngPError As New FormatNumbers _
                        (100 * (1 - mresult_global_end_values(first_ode_index, 0) / mresult_global_final_expression_value), CType(cboDecimals.SelectedItem, Integer))
                    myLVLine.SubItems.Add(sngPError.NumberToString)
                    previous_error = mdblLastErrorValue
                    ' In the results list the error is f(t) minus the computed value, and % error
                    ' is 100 * (1 - value / f(t)). For example, value 1.02 with f(t) 1.0 gives an
                    ' error of -0.02 and a % error of -2.
                    mdblLastErrorValue = 100 * (1 - mresult_global_end_values(first_ode_index, 0) / mresult_global_final_expression_value)
                Else
                    myLVLine.SubItems.Add("Undefined")
                    ' NaN marks that no % error exists, so a following comparison row shows its
                    ' ratio as Undefined.
                    mdblLastErrorValue = Double.NaN
                End If
            End If
        End If
        'MyLVLine has been completed in all cases.
        lvwResult.Items.Add(myLVLine)
    End Sub

    ''' <summary>
    ''' Builds one comparison row for halving level intStep.
    ''' </summary>
    Private Sub MakeListViewComparisonLine(ByVal intStep As Integer)
        Dim previous_error As Double
        'This subroutine lists the last numerical results in the listview lvwComparison form.
        Dim first_ode_index As Integer = -1
        Dim myLVLine As New ListViewItem
        myLVLine.Text = ""
        ' The step size for row intStep is the base step divided by 2^intStep. For example, 0.1 at
        ' intStep 3 gives 0.1 / 8 = 0.0125.
        Dim strStepSize As String = ""
        frmSystems.ValidNumber(frmSystems.mSystem.stepsize, strStepSize)
        Dim format_t As New FormatNumbers(CDbl(strStepSize) / Math.Pow(2, intStep), CType(cboDecimals.SelectedItem, Integer))
        Dim str1 As String = format_t.NumberToString
        myLVLine.SubItems.Add(str1)

        'Finally the equation, expression, error, and % error are added as appropriate.
        Dim i As Integer
        For i = 0 To 5
            If frmSystems.mSystem.selected(i) Then
                If first_ode_index = -1 Then first_ode_index = i
                Dim value As New FormatNumbers _
                    (mcompare_global_end_values(i, intStep), CType(cboDecimals.SelectedItem, Integer))
                myLVLine.SubItems.Add(value.NumberToString)
            End If
        Next
        ' The t1 cell comes after the equation values and before f(t), matching the column order
        ' in MakeListViewComparisonTitle.
        Dim sngt As New FormatNumbers(mcompare_global_comparison_times(intStep), CType(cboDecimals.SelectedItem, Integer))
        myLVLine.SubItems.Add(sngt.NumberToString)
        If frmSystems.mSystem.expressionselected Then
            ' Every comparison row uses the same exact value of f(t), so the rows differ only in
            ' their numerical end values.
            Dim sngExpression As New FormatNumbers(mcompare_global_final_expression_value, CType(cboDecimals.SelectedItem, Integer))
            myLVLine.SubItems.Add(sngExpression.NumberToString)
            If ExactlyOneODE() Then
                Dim sngError As New FormatNumbers _
                    (-mcompare_global_end_values(first_ode_index, intStep) + mcompare_global_final_expression_value, CType(cboDecimals.SelectedItem, Integer))
                myLVLine.SubItems.Add(sngError.NumberToString)
                If mcompare_global_final_expression_value <> 0 Then
                    Dim sngPError As New FormatNumbers _
                        (100 * (1 - mcompare_global_end_values(first_ode_index, intStep) / mcompare_global_final_expression_value), CType(cboDecimals.SelectedItem, Integer))
                    myLVLine.SubItems.Add(sngPError.NumberToString)
                    ' This method and MakeNewListViewResultLines both overwrite
                    ' mdblLastErrorValue. Rows must be built in order from intStep 0 upward, with
                    ' no call to either method in between, or the ratio uses the wrong previous
                    ' error.
                    previous_error = mdblLastErrorValue
                    mdblLastErrorValue = 100 * (1 - mcompare_global_end_values(first_ode_index, intStep) / mcompare_global_final_expression_value)
                Else
                    myLVLine.SubItems.Add("Undefined")
                    mdblLastErrorValue = Double.NaN
                End If
                ' The first row has no coarser step to compare against, so its ratio cell is a
                ' dash.
                If intStep = 0 Then
                    myLVLine.SubItems.Add("-")
                Else

                    ' The ratio divides the previous row's % error by this row's. When the step is
                    ' halved, a method of order p should give a ratio near 2^p, for example about
                    ' 16 for RK4. A NaN on either row gives Undefined, so a zero f(t) makes this
                    ' row and the next one Undefined.
                    If Not Double.IsNaN(previous_error) And Not Double.IsNaN(mdblLastErrorValue) And mdblLastErrorValue <> 0 Then
                        Dim sngRatio As New FormatNumbers _
                        (previous_error / mdblLastErrorValue, CType(cboDecimals.SelectedItem, Integer))
                        myLVLine.SubItems.Add(sngRatio.NumberToString)
                    Else
                        myLVLine.SubItems.Add("Undefined")
                    End If
                End If
            End If
        End If
        'MyLVLine has been completed in all cases.
        lvwComparison.Items.Add(myLVLine)
    End Sub

    Private Sub MakeListViewResultTitle()
        '###############################################################################################################################
        'This subroutine puts the title, if any, at the top of the listview lvwResult form.
        '###############################################################################################################################

        lvwResult.Columns.Add(" ", 0, HorizontalAlignment.Right)
        'Add t column to lvwResult
        Dim thecolumn As String
        thecolumn = "t"
        lvwResult.Columns.Add(thecolumn, 112, HorizontalAlignment.Right)

        Dim i As Integer
        For i = 0 To 5
            If frmSystems.mSystem.selected(i) Then
                thecolumn = ConvertIndexToVariableName(i)
                lvwResult.Columns.Add(thecolumn, 112, HorizontalAlignment.Right)
            End If
        Next i
        If frmSystems.mSystem.expressionselected Then
            thecolumn = "f(t)"
            lvwResult.Columns.Add(thecolumn, 112, HorizontalAlignment.Right)
            If ExactlyOneODE() Then
                thecolumn = "Error"
                lvwResult.Columns.Add(thecolumn, 112, HorizontalAlignment.Right)
                thecolumn = "% Error"
                lvwResult.Columns.Add(thecolumn, 112, HorizontalAlignment.Right)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Error and % error compare one numerical solution against f(t), so every caller shows those
    ''' columns only when this returns True.
    ''' </summary>
    Public Shared Function ExactlyOneODE() As Boolean
        '###############################################################################################################################
        'This function determines whether there is exactly one ode which has been selected, and returns true in this case, and false
        'otherwise.
        '###############################################################################################################################
        Dim NumberOdesGiven As Integer = 0 'Keeps track of how many odes have been selected
        Dim i As Integer
        For i = 0 To 5
            If frmSystems.mSystem.selected(i) Then
                NumberOdesGiven += 1
            End If
        Next
        If NumberOdesGiven = 1 Then Return True Else Return False
    End Function
    Public Shared Function MakeTitleForPrinting() As MyMatrix
        'This function builds a title line from the names of the ODES which have been selected
        'and returns it as a MyMatrix.
        Dim n As Integer = 7
        ' The t field is 8 characters wide and every later field is 14 wide. This overload adds
        ' the error headers whenever an expression is selected, even with more than one equation.
        Dim s As String = "t".PadLeft(n + 1)
        Dim i As Integer
        Dim str As String
        For i = 0 To 5
            If frmSystems.mSystem.selected(i) Then
                str = ConvertIndexToVariableName(i)
                s = s + str.PadLeft(n * 2)
            End If
        Next i
        If frmSystems.mSystem.expressionselected Then
            str = "  f(t)"
            s = s + str.PadLeft(n * 2)
            str = "  error"
            s = s + str.PadLeft(n * 2)
            str = "  % error"
            s = s + str.PadLeft(n * 2)
        End If
        Dim RV As MyMatrix
        RV = New MyMatrix(s)
        Return RV
    End Function
    ''' <summary>
    ''' intDummy is never read. It only selects this overload, which returns a plain string instead
    ''' of a MyMatrix.
    ''' </summary>
    Public Shared Function MakeTitleForPrinting(ByVal intDummy As Integer) As String
        'This function returns a title line with the names of the ODES which have been selected.
        'IF MORE THAN ONE ODE HAS BEEN SELECTED, THE ERROR AND % ERROR
        'ARE NOT SHOWN. The return value has padding on the left according to how many spaces are needed to write in the column.
        Dim s As String = "t".PadLeft(TOTAL_NO_SPACES)
        Dim i As Integer
        Dim str As String
        For i = 0 To 5
            If frmSystems.mSystem.selected(i) Then
                str = ConvertIndexToVariableName(i)
                s = s + str.PadLeft(TOTAL_NO_SPACES)
            End If
        Next i
        If frmSystems.mSystem.expressionselected Then
            str = "  f(t)"
            s = s + str.PadLeft(TOTAL_NO_SPACES)
            If ExactlyOneODE() Then
                str = "  Error"
                s = s + str.PadLeft(TOTAL_NO_SPACES)
                str = "  % Error"
                s = s + str.PadLeft(TOTAL_NO_SPACES)
            End If
        End If
        Return s
    End Function
    Public Shared Sub MakeTitleForPrintingOriginal(ByVal F As Form)
        ''This subroutine puts the title, if any, at the top of the listview form given as an argument to the subroutine.
        'The subroutine accepts a form as an input.
        Dim n As Integer = 7
        Dim nc As Integer = 8
        Dim s As String = "t".PadLeft(n + 1)
        ' The column width is 14 * 8 = 112 pixels, the same width used in lvwResult and
        ' lvwComparison.
        If F Is F1 Then F1.lvwTable.Columns.Add(s, TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
        If F Is F2 Then F2.lvwTable.Columns.Add(s, TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
        If F Is F3 Then F3.lvwTable.Columns.Add(s, TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
        Dim i As Integer
        Dim str As String
        For i = 0 To 5
            If frmSystems.mSystem.selected(i) Then
                str = ConvertIndexToVariableName(i)
                s = str.PadRight(n + 1)
                If F Is F1 Then F1.lvwTable.Columns.Add(s, TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
                If F Is F2 Then F2.lvwTable.Columns.Add(s, TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
                If F Is F3 Then F3.lvwTable.Columns.Add(s, TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
            End If
        Next i
        If frmSystems.mSystem.expressionselected Then
            s = "f(t)".PadRight(n + 1)
            If F Is F1 Then
                F1.lvwTable.Columns.Add(s, TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
                s = "Error".PadRight(n + 2)
                F1.lvwTable.Columns.Add(s, TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
                s = "% Error".PadRight(n + 4)
                F1.lvwTable.Columns.Add(s, TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
            End If
            If F Is F2 Then
                F2.lvwTable.Columns.Add(s, TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
                s = "Error".PadRight(n + 2)
                F2.lvwTable.Columns.Add(s, TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
                s = "% Error".PadRight(n + 4)
                F2.lvwTable.Columns.Add(s, TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
            End If
            If F Is F3 Then
                F3.lvwTable.Columns.Add(s, TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
                s = "Error".PadRight(n + 2)
                F3.lvwTable.Columns.Add(s, TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
                s = "% Error".PadRight(n + 4)
                F3.lvwTable.Columns.Add(s, TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
            End If
        End If
    End Sub
    Public Shared Sub MakeTitleForPrinting(ByVal F As Form)
        ''This subroutine puts the title, if any, at the top of the listview form given as an argument to the subroutine.
        'The subroutine accepts a form as an input and adds column headers to the form F.
        Dim nc As Integer = 8
        If F Is F1 Then F1.lvwTable.Columns.Add(" ", 0, HorizontalAlignment.Right)
        If F Is F1 Then F1.lvwTable.Columns.Add("t", TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
        If F Is F2 Then F2.lvwTable.Columns.Add(" ", 0, HorizontalAlignment.Right)
        If F Is F2 Then F2.lvwTable.Columns.Add("t", TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
        If F Is F3 Then F3.lvwTable.Columns.Add(" ", 0, HorizontalAlignment.Right)
        If F Is F3 Then F3.lvwTable.Columns.Add("t", TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
        Dim i As Integer
        For i = 0 To 5
            If frmSystems.mSystem.selected(i) Then
                Dim str As String = ConvertIndexToVariableName(i)
                Dim thecolumn As String = str
                If F Is F1 Then F1.lvwTable.Columns.Add(thecolumn, TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
                If F Is F2 Then F2.lvwTable.Columns.Add(thecolumn, TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
                If F Is F3 Then F3.lvwTable.Columns.Add(thecolumn, TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)

            End If
        Next i
        If frmSystems.mSystem.expressionselected Then
            Dim thecolumn As String
            thecolumn = "f(t)"
            If F Is F1 Then F1.lvwTable.Columns.Add(thecolumn, TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
            If F Is F1 Then
                If ExactlyOneODE() Then
                    thecolumn = "Error"
                    F1.lvwTable.Columns.Add(thecolumn, TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
                    thecolumn = "% Error"
                    F1.lvwTable.Columns.Add(thecolumn, TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
                End If
            End If
            If F Is F2 Then F2.lvwTable.Columns.Add(thecolumn, TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
            If F Is F2 Then
                If ExactlyOneODE() Then
                    thecolumn = "Error"
                    F2.lvwTable.Columns.Add(thecolumn, TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
                    thecolumn = "% Error"
                    F2.lvwTable.Columns.Add(thecolumn, TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
                End If
            End If
            If F Is F3 Then F3.lvwTable.Columns.Add(thecolumn, TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
            If F Is F3 Then
                If ExactlyOneODE() Then
                    thecolumn = "Error"
                    F3.lvwTable.Columns.Add(thecolumn, TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
                    thecolumn = "% Error"
                    F3.lvwTable.Columns.Add(thecolumn, TOTAL_NO_SPACES * nc, HorizontalAlignment.Right)
                End If
            End If
        End If
    End Sub

    Private Sub MakeListViewComparisonTitle()
        '###############################################################################################################################
        'This subroutine puts the title, if any, at the top of the listview lvwComparison form.
        '###############################################################################################################################
        lvwComparison.Columns.Add(" ", 0, HorizontalAlignment.Right)
        ' The "s" column holds the step size of each comparison row.
        Dim s As String = "s"
        lvwComparison.Columns.Add(s, 112, HorizontalAlignment.Right)
        Dim thecolumn As String
        Dim i As Integer
        For i = 0 To 5
            If frmSystems.mSystem.selected(i) Then
                thecolumn = ConvertIndexToVariableName(i)
                lvwComparison.Columns.Add(thecolumn, 112, HorizontalAlignment.Right)
            End If
        Next i
        ' The t1 header must stay between the equation columns and f(t) so that it lines up with
        ' the cells added in MakeListViewComparisonLine.
        s = "t1"
        lvwComparison.Columns.Add(s, 112, HorizontalAlignment.Right)
        If frmSystems.mSystem.expressionselected Then
            thecolumn = "f(t)"
            lvwComparison.Columns.Add(thecolumn, 112, HorizontalAlignment.Right)
            If ExactlyOneODE() Then
                thecolumn = "Error"
                lvwComparison.Columns.Add(thecolumn, 112, HorizontalAlignment.Right)
                thecolumn = "% Error"
                lvwComparison.Columns.Add(thecolumn, 112, HorizontalAlignment.Right)
                thecolumn = "Ratio"
                lvwComparison.Columns.Add(thecolumn, 112, HorizontalAlignment.Right)
            End If
        End If
    End Sub
    Public Shared Sub FillRK4Box(ByVal F As frmRK4)
        '###############################################################################################################################
        'This subroutine fills the listview lvwTable found in frmRK4.
        '###############################################################################################################################
        Dim i As Integer
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' The table data is computed before the list is cleared and rebuilt from the shared
        ' arrays.
        do_RK4_table()
        F.lvwTable.Clear()
        If mcboBold.Checked = True Then
            ' Courier New is monospaced, so the digits line up in the columns.
            F.lvwTable.Font = New Font("Courier New", CSng(mcboFontSize.SelectedItem), FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
        Else
            F.lvwTable.Font = New Font("Courier New", CSng(mcboFontSize.SelectedItem), FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        End If
        MakeTitleForPrinting(F)
        ' The upper bound is inclusive, so the table arrays need mtable_global_number_of_steps + 1
        ' entries.
        For i = 0 To mtable_global_number_of_steps
            ' Only steps that are multiples of the frequency are listed. For example, frequency 5
            ' over 20 steps lists steps 0, 5, 10, 15 and 20. A frequency of 0 makes Mod throw a
            ' DivideByZeroException.
            If i Mod CType(mcboFrequency.SelectedItem, Integer) = 0 Then
                MakeLineForPrinting(F, i)
            End If
        Next i
        Dim zero_width As Integer = 0
        Dim column As ColumnHeader
        For Each column In F.lvwTable.Columns()
            ' The first column is skipped so that it keeps width 0. Every other column is resized
            ' to its contents with width -1.
            If zero_width <> 0 Then
                column.Width = -1
            Else
                zero_width = 1
            End If
        Next
        System.Windows.Forms.Cursor.Current = Cursors.Arrow
    End Sub
    Private Sub FillARK4Box(ByVal F As frmARK4)
        '###############################################################################################################################
        'This subroutine fills the listbox in the frmARK4 form.
        '###############################################################################################################################
        F.lboTable.Items.Clear()
        F.lboTable.Items.Add("t     x     y")
        F.lboTable.Items.Add("1    1.0   2.0")
        F.lboTable.Items.Add("2    3.0   4.0")
    End Sub
    Public Shared Sub UpdateData()
        Return
    End Sub

    ''' <summary>
    ''' Displays what is currently stored as the differential equations as well
    ''' as any parameters, initial conditions and defined initial
    ''' times.
    ''' </summary>
    ''' <remarks>Violates some MVC principles as the state of the control in
    ''' the view is being used to carryout the logic of the control.</remarks>
    Public Shared Sub ShowODEs()
        '###############################################################################################################################
        'Purpose: Displays what is currently stored as the differential equations as well
        'as any parameters, initial conditions and defined initial
        'times.
        '###############################################################################################################################
        frmSystems.UpdateAllQuantities()
        Dim txt As String
        Dim i As Integer
        'Add the selected equations
        txt = txt + "Equations Selected" + vbCr
        For i = 0 To 5
            If frmSystems.mSystem.selected(i) Then
                ' Chr(i + 117) maps equation indexes 0 to 5 onto the letters u to z.
                txt += Chr(i + 117).ToString + "' = " + frmSystems.mSystem.equation(i) + vbCr
            End If
        Next i

        'Add the variables
        txt = txt + vbCr + "Variables Used and Initial Values" + vbCr
        For i = 0 To 5
            If frmSystems.mSystem.variables(i) Then
                txt += Chr(i + 117).ToString + " = " + frmSystems.mSystem.init_variables(i) + vbCr
            End If
        Next i
        Dim bool_empty As Boolean
        bool_empty = False
        txt = txt + vbCr + "Parameters Used" + vbCr
        'Add parameters
        For i = 0 To 19
            If frmSystems.mSystem.parameters(i) Then
                ' Chr(i + 97) maps parameter indexes 0 to 19 onto the letters a to t.
                txt += Chr(i + 97).ToString + " = " + frmSystems.mSystem.init_parameters(i) + vbCr
                ' bool_empty becomes True once any parameter is listed, and "None" is written only
                ' when none was.
                bool_empty = True
            End If
        Next i

        If Not bool_empty Then txt += "None" + vbCr
        txt += vbCr + "Initial and Final Times" + vbCr
        'Add t1 and t2
        txt += "t = " + frmSystems.mSystem.t_start + ", " + frmSystems.mSystem.t_end + vbCr

        'Add step size
        txt = txt + vbCr + "Step size" + vbCr
        txt = txt + frmSystems.mSystem.stepsize + vbCr
        If frmSystems.mSystem.expressionselected Then
            txt = txt + vbCr + "Expression" + vbCr
            txt = txt + frmSystems.mSystem.expression + vbCr
        End If
        MsgBox(txt)
    End Sub
    Public Shared Sub btnShowODEs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowODEs.Click
        ShowODEs()
    End Sub
    Private Sub btnFocus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFocus.Click
        '###############################################################################################################################
        'This subroutine restores the main form and puts the focus on the first variable in use.
        '###############################################################################################################################
        If frmSystems.mfrm.WindowState = FormWindowState.Minimized Then frmSystems.mfrm.WindowState = FormWindowState.Normal
        Dim i As Integer
        For i = 0 To 5
            ' Only the first variable in use gets the focus. If none is in use, nothing is
            ' focused.
            If frmSystems.mSystem.variables(i) Then
                frmSystems.mtxtVariable(i).Focus()
                Return
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Creates calculator-characterizations of differential equations and
    ''' expressions from their string representations and ensures them
    ''' to be valid and that they have all defined variables and parameters.
    ''' </summary>
    ''' <returns>A truth value that represents whether the equations are valid.</returns>
    ''' <remarks>Does not follow MVC principles</remarks>
    Private Function EquationsConsistent() As Boolean
        'Creates calculator-characterizations of differential equations and
        'expressions from their string representations and ensures them
        'to be valid and that they have all defined variables and parameters.

        Dim mEQParser As EQParser
        mEQParser = New EQParser()
        frmSystems.InitializeEquation(mEQParser, True)
        Dim i As Integer
        For i = 0 To 5
            If frmSystems.mSystem.selected(i) Then
                ' Checking stops at the first selected equation that is not valid. Equations that
                ' are not selected are never parsed.
                If Not frmSystems.EquationValid(frmSystems.mSystem.equation(i), mEQParser) Then Return False

                'Make sure that all the variabs and params used for 
                'each equation have their 
                'CHK checked
                Dim allVariables As String
                allVariables = mEQParser.GetUsedVariables
                frmSystems.GetVariables(allVariables)
                ' CHKsDefined may tick variable check boxes before it returns, so those changes
                ' remain even when this returns False.
                If Not CHKsDefined(allVariables) Then Return False
            End If
        Next i
        Return True
    End Function

    ''' <summary>
    ''' Checks if differential equations have been defined that use
    ''' variables which have not been selected.
    ''' </summary>
    ''' <param name="allVariables">A string used to represent the
    ''' variables in the differential equations.</param>
    ''' <returns>A truth value representing whether all the necessary
    ''' variables have been defined.</returns>
    ''' <remarks>Does not follow MVC principles.</remarks>
    Private Function CHKsDefined(ByVal allVariables As String) As Boolean
        'Check if Differential equations have been defined that do not have VARIABS.

        Dim i As Integer
        For i = 0 To 5
            Dim V As String
            ' IndexOf looks for the single letter anywhere in allVariables, so any occurrence of
            ' it counts as a use.
            V = Chr(i + 117).ToString

            'If V is in allvariables, chk if defined
            If allVariables.IndexOf(V, 0) <> -1 AndAlso _
                Not frmSystems.mSystem.selected(i) Then

                ' If the user declines, checking stops, and letters already accepted earlier in
                ' the loop stay ticked.
                If frmSystems.MessageCheckCHK(V) Then
                    'CHK the defined variable
                    frmSystems.mSystem.variables(i) = True
                    Select Case i
                        Case 0
                            frmSystems.mchkU.Checked = True
                        Case 1
                            frmSystems.mchkV.Checked = True
                        Case 2
                            frmSystems.mchkW.Checked = True
                        Case 3
                            frmSystems.mchkX.Checked = True
                        Case 4
                            frmSystems.mchkY.Checked = True
                        Case 5
                            frmSystems.mchkZ.Checked = True
                    End Select
                Else
                    Return False
                End If
            End If
        Next i
        Return True
    End Function

    Private Sub btnCloseTables_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseTables.Click
        CloseAllTables()
    End Sub
    Private Sub CloseAllTables()
        ' A closed form remains referenced by its shared field, so IsDisposed prevents closing it
        ' a second time.
        If Not IsNothing(F1) Then
            If Not F1.IsDisposed Then F1.Close()
        End If
        If Not IsNothing(F2) Then
            If Not F2.IsDisposed Then F2.Close()
        End If
        If Not IsNothing(F3) Then
            If Not F3.IsDisposed Then F3.Close()
        End If
        If Not IsNothing(F4) Then
            If Not F4.IsDisposed Then F4.Close()
        End If
        btnCloseTables.Enabled = False
    End Sub

    ''' <summary>
    ''' This handles LostFocus, so the step size is checked when the box is left, not on every
    ''' keystroke.
    ''' </summary>
    Private Sub txtS_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtS.LostFocus
        'Checks values of step size.
        frmSystems.StepSizeHasValue(txtS)
    End Sub
    Public Shared Function GetMaximumNumberOfSteps(ByRef n As Integer) As Boolean
        'Computes the largest number of steps that will be taken by comparing t1, t2, and the step size.
        SetSomeEquations()

        Dim intnofsteps As Long
        Dim st As Double
        Dim str As String
        ' If any of the three strings fails ValidNumber, the function returns False before
        ' assigning n, so the caller's n keeps its old value.
        If Not frmSystems.ValidNumber(frmSystems.mSystem.stepsize, str) Then Return False
        st = CDbl(str)
        If Not frmSystems.ValidNumber(frmSystems.mSystem.t_start, str) Then Return False
        Dim tfirst As Double = CDbl(str)
        If Not frmSystems.ValidNumber(frmSystems.mSystem.t_end, str) Then Return False
        Dim tlast As Double = CDbl(str)

        'This code finds the maximum number of steps that the tables can have.  It adds 1/2 before
        'converting to a whole number to account for rounding errors.
        intnofsteps = CLng(((tlast - tfirst) / st) + 0.5)
        ' A negative quotient means t runs backwards. The count is made positive and one is added,
        ' so a quotient of -3.2 becomes CLng(-2.7) = -3, which ends up as n = 4.
        If intnofsteps < 0 Then
            intnofsteps = -intnofsteps + 1
            st = -st
        End If
        n = CInt(Math.Min(intnofsteps, MAXIMUM_NO_OF_STEPS))
        Return True
    End Function

    Private Sub btnAbort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbort.Click
        'Sets a variable that is used to cancel the numerical calculations.
        mblnCancelCalculating = True
        btnAbort.Visible = False
        lblFinished.Visible = False
        lblFinished.Text = ""
    End Sub
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' The local help file is used unless the web help menu item is checked.
        If frmSystems.mmnuHelpWeb.Checked = False Then
            Help.ShowHelp(Me.btnHelp, frmSystems.mHelpDirectory + "systems.chm", "numerics.htm")
        Else
            Common.OpenWebPage("http://help.example/systems/help/numerics.htm")
        End If
    End Sub
    Private Sub cboFontSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFontSize.SelectedIndexChanged
        ResizeAll()
    End Sub
    Private Sub ResizeAll()
        Dim sngFontSize As Single = CType(cboFontSize.SelectedItem, Single)
        ResizeResults()
        ResizeComparison()
        ResizeTables()
    End Sub
End Class
