' Shows, prints, saves and exports a table of RK4 results stored in shared arrays on frmNumerics
' for the system held in frmSystems.mSystem. Print and save build one text from three parts in
' this order: ConstructTitle describes the problem, frmNumerics.MakeTitleForPrinting(1) adds a
' header, and ConstructStringFromListView adds one MakeLineForPrinting row per step. Export writes
' only the rows. Load sets frmNumerics.mblnfrmRK4Exists and publishes the ListView in mlvwTable.
' Cancel and closing clear the flag. btnT1toT0 shifts the time interval forward, copies the final
' values back to the systems window and refills the table.
Partial Public Class frmRK4
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to this form's lvwTable on load, so shared code can reach the ListView without an
    ''' instance of the form.
    ''' </summary>
    Public Shared mlvwTable As System.Windows.Forms.ListView

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' OnClosing clears the same flag, so it is also reset when the window is closed another
        ' way.
        frmNumerics.mblnfrmRK4Exists = False
        Me.Close()
    End Sub

    Private Sub frmRK4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        frmNumerics.mblnfrmRK4Exists = True
        mlvwTable = lvwTable
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Try
            Dim mstrTitle As String
            Dim intReturnCode As Short
            Dim objPrintFont As Font
            Dim objTextPrint As TextPrint

            mstrTitle = ConstructTitle()

            mstrTitle = mstrTitle & frmNumerics.MakeTitleForPrinting(1) & vbCrLf

            ' CONSTRUCT STRING FROM VISIBLE PART OF LISTVIEW CONTROL
            mstrTitle = mstrTitle & ConstructStringFromListView()

            ' The dialog starts from the document's default page settings. Preview only happens if
            ' the user confirms with OK; cancelling does nothing.
            objTextPrint = New TextPrint(mstrTitle)
            PageSetupDialog1.PageSettings = objTextPrint.DefaultPageSettings
            intReturnCode = PageSetupDialog1.ShowDialog()
            If intReturnCode = System.Windows.Forms.DialogResult.OK Then
                objTextPrint.DefaultPageSettings = PageSetupDialog1.PageSettings
                ' A monospaced font keeps the 14-character padded columns from MakeLineForPrinting
                ' lined up.
                objPrintFont = New Font("courier new", 10)
                objTextPrint.Font = objPrintFont

                PrintPreviewDialog1.Document = objTextPrint
                Common.ShowPrintPreview(PrintPreviewDialog1)
            End If
        Catch ex As Exception
            ' Any failure while building or previewing is reported in a message box instead of
            ' being raised.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Function ConstructTitle() As String
        Dim i As Integer
        Dim strODEs As String
        Dim mblnParaUsed As Boolean

        ' INITIAL INFO TO BE PRINTED
        strODEs = ""
        strODEs = strODEs & "Equations:" & vbCrLf

        ' Indexes 0 to 5 map to the letters u to z through Chr(i + Asc("u")). For example, i = 2
        ' prints as w'.
        For i = 0 To 5
            If frmSystems.mSystem.selected(i) = True Then
                strODEs = strODEs & Chr(i + Asc("u")).ToString & "' = " & frmSystems.mSystem.equation(i) & vbCrLf
            End If
        Next i

        strODEs = strODEs & vbCrLf & "Initial Values:" & vbCrLf
        For i = 0 To 5
            If frmSystems.mSystem.variables(i) = True Then
                strODEs = strODEs & Chr(i + Asc("u")).ToString & " = " & frmSystems.mSystem.init_variables(i) & vbCrLf
            End If
        Next i

        mblnParaUsed = False
        strODEs = strODEs & vbCrLf & "Parameters Used:" & vbCrLf
        ' The 20 parameter slots map to the letters a to t. For example, i = 19 gives t.
        For i = 0 To 19
            If frmSystems.mSystem.parameters(i) = True Then
                strODEs = strODEs & Chr(i + Asc("a")).ToString() & " = " & frmSystems.mSystem.init_parameters(i) & vbCrLf
                mblnParaUsed = True
            End If
        Next i
        ' The flag makes sure the section is never left empty.
        If mblnParaUsed = False Then strODEs = strODEs & "None" & vbCrLf

        strODEs = strODEs & vbCrLf & "Initial and Final Times:" & vbCrLf
        strODEs = strODEs & "t = " & frmSystems.mSystem.t_start & ", " & frmSystems.mSystem.t_end & vbCrLf

        strODEs = strODEs & vbCrLf & "Step size:" & vbCrLf
        strODEs = strODEs & frmSystems.mSystem.stepsize & vbCrLf

        If frmSystems.mSystem.expressionselected Then
            strODEs = strODEs & vbCrLf & "Expression:" & vbCrLf
            strODEs = strODEs & frmSystems.mSystem.expression & vbCrLf
        End If

        strODEs = strODEs & vbCrLf & "RK4 Method" & vbCrLf & vbCrLf
        Return strODEs

    End Function

    ''' <summary>
    ''' Builds one row of fixed 14-character columns. The columns are the time, each selected
    ''' variable, and then, if an expression is chosen, its value. When exactly one ODE is used, the
    ''' difference and the percent error follow. All numbers use the decimals picked in
    ''' mcboDecimals.
    ''' </summary>
    Public Shared Function MakeLineForPrinting(ByVal intStep As Integer) As String
        Dim i As Integer
        Dim objFormat As FormatNumbers
        Dim strText As String
        Dim intU_int_row_for_expression_analysis As Integer
        ' -1 means unset. The loop below records the first selected variable, which is the one
        ' compared with the expression.
        intU_int_row_for_expression_analysis = -1

        ' CONSTRUCT STRING FOR PRINTING
        objFormat = New FormatNumbers(frmNumerics.mtable_global_times(intStep), CInt(frmNumerics.mcboDecimals.SelectedItem))
        strText = objFormat.NumberToString()
        strText = strText.PadLeft(14)

        For i = 0 To 5
            If frmSystems.mSystem.selected(i) = True Then
                If intU_int_row_for_expression_analysis = -1 Then
                    intU_int_row_for_expression_analysis = i
                End If
                objFormat = New FormatNumbers(frmNumerics.mtable_global_values(i, intStep), CInt(frmNumerics.mcboDecimals.SelectedItem))
                strText = strText & objFormat.NumberToString.PadLeft(14)
            End If
        Next i

        If frmSystems.mSystem.expressionselected Then
            objFormat = New FormatNumbers(frmNumerics.mtable_global_expression_value(intStep), CInt(frmNumerics.mcboDecimals.SelectedItem))
            strText = strText & objFormat.NumberToString.PadLeft(14)
            If frmNumerics.ExactlyOneODE Then
                ' The difference is the variable minus the expression. For example, 2.02 and 2
                ' give 0.02.
                objFormat = New FormatNumbers(frmNumerics.mtable_global_values(intU_int_row_for_expression_analysis, intStep) - frmNumerics.mtable_global_expression_value(intStep), CInt(frmNumerics.mcboDecimals.SelectedItem))
                strText = strText & objFormat.NumberToString.PadLeft(14)
                ' A zero expression value would divide by zero, so the column shows Undefined
                ' instead. Otherwise 2.02 against 2 gives 100*(1.01-1) = 1 percent.
                If frmNumerics.mtable_global_expression_value(intStep) <> 0 Then
                    objFormat = New FormatNumbers(100 * (frmNumerics.mtable_global_values(intU_int_row_for_expression_analysis, intStep) / frmNumerics.mtable_global_expression_value(intStep) - 1), CInt(frmNumerics.mcboDecimals.SelectedItem))
                    strText = strText & objFormat.NumberToString.PadLeft(14)
                Else
                    strText = strText & " Undefined".PadLeft(14)
                End If
            End If
        End If


        strText = strText & vbCrLf
        Return strText
    End Function

    Private Function ConstructStringFromListView() As String
        Dim strText As String
        Dim intStep As Integer
        strText = ""
        ' The upper bound is inclusive, so N steps produce N+1 rows, starting with step 0.
        For intStep = 0 To frmNumerics.mtable_global_number_of_steps
            strText = strText & MakeLineForPrinting(intStep)
        Next intStep

        Return strText
    End Function

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim mFile As FileOps
        Dim mstrTitle As String

        ' FileOps is given the txt extension, the systems title and this save dialog.
        mFile = New FileOps("txt", frmSystems.mstrTITLE, SaveFileDialog1)

        ' MAKE TITLE FOR TABLE
        mstrTitle = ConstructTitle()

        mstrTitle = mstrTitle & frmNumerics.MakeTitleForPrinting(1) & vbCrLf

        ' CONSTRUCT STRING FROM VISIBLE PART OF LISTVIEW CONTROL
        mstrTitle = mstrTitle & ConstructStringFromListView()


        mFile.TextSave = mstrTitle
        ' The window title changes only when the save reports success.
        If mFile.FileSaveText() Then
            Me.Text = " " & frmNewton.BaseTitle(Me.Text) & " (Saved: " & mFile.FileName & ")"
        End If
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Dim mFile As FileOps
        Dim mstrTitle As String

        ' The export uses its own dialog and the dta extension, and writes the data rows without
        ' any description or header.
        mFile = New FileOps("dta", frmSystems.mstrTITLE, SaveFileDialog2)

        ' CONSTRUCT STRING FROM VISIBLE PART OF LISTVIEW CONTROL
        mstrTitle = ConstructStringFromListView()

        mFile.TextSave = mstrTitle
        If mFile.FileSaveText() Then
            Me.Text = " " & frmNewton.BaseTitle(Me.Text) & " (Exported: " & mFile.FileName & ")"
        End If
    End Sub

    Private Sub btnT1toT0_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles btnT1toT0.Click

        Dim t_new As Double

        Dim t0 As String
        Dim t1 As String
        Dim maxsteps As Integer
        ' ValidNumber returns the checked text in t0 and t1. If either time is invalid, the
        ' handler quits without changing anything.
        If Not frmSystems.ValidNumber(frmSystems.mSystem.t_start, t0) Then Exit Sub
        If Not frmSystems.ValidNumber(frmSystems.mSystem.t_end, t1) Then Exit Sub
        ' The new end time keeps the interval length. For example, t0 = 0 and t1 = 2 give t_new =
        ' 4, so the next run covers 2 to 4.
        t_new = 2 * CDbl(t1) - CDbl(t0)

        ' MAKE SUITABLE ADJUSTMENTS TO THE WINDOW
        frmSystems.mtxtT0.Text = frmSystems.mtxtT1.Text
        frmSystems.mtxtT1.Text = t_new.ToString
        ' The final values are written into the systems window before UpdateAllQuantities runs.
        UpdateFinalValues()
        frmSystems.UpdateAllQuantities()
        If Not frmNumerics.GetMaximumNumberOfSteps(maxsteps) Then Exit Sub

        ' Runs with more than 11 steps get the full working-area height. Shorter runs use the
        ' stored table height.
        If maxsteps > 11 Then
            frmNumerics.F3.Height = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height
        Else
            frmNumerics.F3.Height = frmNumerics.mintTableWindowHeight
        End If
        frmNumerics.FillRK4Box(frmNumerics.F3)

    End Sub

    Private Sub UpdateFinalValues()
        ' TAKES RESULTS FROM TABLE AND IF APPROPRIATE, CHANGES VALUE IN SYSTEMS WINDOW

        Dim i As Integer
        Dim strVal As String
        Dim objDigits As FormatNumbers
        Dim intFinal As Integer

        ' The last step of the global tables, whatever the frequency of the rows shown.
        intFinal = frmNumerics.mtable_global_number_of_steps

        For i = 0 To 5
            If frmSystems.mSystem.selected(i) = True Then
                ' The value is formatted with 15 decimals and then has its trailing zeros
                ' stripped, so the text box keeps full precision without padding.
                objDigits = New FormatNumbers(frmNumerics.mtable_global_values(i, intFinal), 15)
                strVal = objDigits.NumberToString()
                strVal = frmSystems.StripTrailingZeros(strVal)
                frmSystems.mtxtVariable(i).Text = strVal
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Clears the existence flag whenever the form closes, including when closed from the title
    ''' bar.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        frmNumerics.mblnfrmRK4Exists = False
    End Sub

End Class
