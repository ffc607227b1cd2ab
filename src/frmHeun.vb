''' <summary>
''' Shows the results of Heun's method as a table and turns them into text for print preview, a
''' saved text file or an exported data file. Each output path builds a header from the settings in
''' frmSystems.mSystem, then a column title row from frmNumerics, then one line per step read from
''' the global tables in frmNumerics through MakeLineForPrinting. The form records that it exists in
''' frmNumerics.mblnfrmHeunExists, which is set on load and cleared on cancel or close. The T1-to-T0
''' button moves the time window forward by copying the final values into the variable boxes,
''' shifting the times and having frmNumerics refill F2.
''' </summary>
Public Class frmHeun
    ''' <summary>
    ''' Shared reference to this form's list view, assigned in Load so shared code can reach it
    ''' without an instance; it is Nothing until a form has loaded.
    ''' </summary>
    Public Shared mlvwTable As ListView

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub 'New

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cleared before Close; OnClosing clears it too, so the flag ends False however the form
        ' is closed.
        frmNumerics.mblnfrmHeunExists = False
        Me.Close()
    End Sub

    Private Sub frmHeun_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        frmNumerics.mblnfrmHeunExists = True
        mlvwTable = lvwTable
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Try
            ' The text is the header, the column titles and then the data rows, the same content
            ' btnSave writes to a file.
            Dim s As String = ConstructTitle() ' Text to be printed
            s = s & frmNumerics.MakeTitleForPrinting(1) & vbCrLf
            s = s & ConstructStringFromListView()
            Dim TextToPrint As New TextPrint(s)
            '
            ' set the page setup dialog's settings equal to the print
            ' document settings we want to use
            '
            PageSetupDialog1.PageSettings = TextToPrint.DefaultPageSettings
            '
            ' show the dialog box
            '
            If PageSetupDialog1.ShowDialog() = DialogResult.OK Then
                '
                TextToPrint.DefaultPageSettings = PageSetupDialog1.PageSettings
                ' A fixed-width font keeps the 14-character padded columns aligned on the page.
                TextToPrint.Font = New Font("courier new", 10)
                PrintPreviewDialog1.Document = TextToPrint
                Common.ShowPrintPreview(PrintPreviewDialog1)

            End If
        Catch ex As Exception
            ' Any failure while building the text or showing the preview is reported in a message
            ' box and does not propagate.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Function ConstructTitle() As String
        Dim i As Integer
        Dim s As String
        '
        s = ""
        '
        s = s & "Equations:" & vbCrLf
        '
        For i = 0 To 5
            If frmSystems.mSystem.selected(i) Then
                ' Chr(i + 117) maps indexes 0 to 5 onto the letters u to z, so i = 2 gives a line
                ' such as "w' = ...".
                s = s & Chr(i + 117).ToString & "' = " & frmSystems.mSystem.equation(i) & vbCrLf
            End If
        Next
        '
        '
        s = s & vbCrLf & "Initial Values:" & vbCrLf
        For i = 0 To 5
            If frmSystems.mSystem.variables(i) Then
                s = s & Chr(i + 117).ToString & " = " & frmSystems.mSystem.init_variables(i) & vbCrLf
            End If
        Next
        '
        '
        Dim blnNoParameters As Boolean = False
        s = s & vbCrLf & "Parameters Used:" & vbCrLf
        For i = 0 To 19
            If frmSystems.mSystem.parameters(i) Then
                ' Chr(i + 97) maps parameter indexes 0 to 19 onto the letters a to t.
                s = s & Chr(i + 97).ToString & " = " & frmSystems.mSystem.init_parameters(i) & vbCrLf
                ' Despite its name, this flag becomes True once any parameter is written, so
                ' "None" is added only when no parameter is flagged.
                blnNoParameters = True
            End If
        Next
        If Not blnNoParameters Then
            s = s & "None" & vbCrLf
        End If
        '
        '
        '
        s = s & vbCrLf & "Initial and Final Times:" & vbCrLf
        ' The start time and end time share one line, separated by a comma.
        s = s & "t = " & frmSystems.mSystem.t_start & ", " & frmSystems.mSystem.t_end & vbCrLf
        '

        s = s & vbCrLf & "Step size:" & vbCrLf
        s = s & frmSystems.mSystem.stepsize & vbCrLf
        '
        If frmSystems.mSystem.expressionselected Then
            s = s & vbCrLf & "Expression:" & vbCrLf
            s = s & frmSystems.mSystem.expression & vbCrLf
        End If
        '
        '
        s = s & vbCrLf & "Heun's Method" & vbCrLf
        s = s & vbCrLf
        Return (s)
    End Function
    '--------------------------------------------------------------------------------------
    Public Shared Function MakeLineForPrinting(ByVal intStep As Integer) As String
        Dim i As Integer
        ' The first column is the time at this step, formatted to the number of decimals chosen in
        ' the combo box, so that box needs a selected item.
        Dim m As New FormatNumbers(frmNumerics.mtable_global_times(intStep), CInt(frmNumerics.mcboDecimals.SelectedItem))
        ' 
        ' Only need something if exactly one ODE was selected.
        ' Then need variable to compare later.
        '
        Dim intSelectedVariable As Integer = -1
        Dim strLineOfData As String = m.NumberToString
        ' Every column is right-aligned to 14 characters, so the rows line up under the column
        ' titles.
        strLineOfData = strLineOfData.PadLeft(14)
        For i = 0 To 5
            If frmSystems.mSystem.selected(i) Then
                ' Keeps the index of the first selected variable; when exactly one ODE is
                ' selected, this is the variable compared with the expression below.
                If intSelectedVariable = -1 Then intSelectedVariable = i
                Dim n As New FormatNumbers(frmNumerics.mtable_global_values(i, intStep), CInt(frmNumerics.mcboDecimals.SelectedItem))
                strLineOfData = strLineOfData & n.NumberToString.PadLeft(14)
            End If
        Next
        If frmSystems.mSystem.expressionselected Then
            Dim n As New FormatNumbers(frmNumerics.mtable_global_expression_value(intStep), CInt(frmNumerics.mcboDecimals.SelectedItem))
            strLineOfData = strLineOfData & n.NumberToString.PadLeft(14)
            If frmNumerics.ExactlyOneODE() Then
                ' The error column is the approximate value minus the expression value at the same
                ' step.
                Dim p As New FormatNumbers(frmNumerics.mtable_global_values(intSelectedVariable, intStep) - frmNumerics.mtable_global_expression_value(intStep), CInt(frmNumerics.mcboDecimals.SelectedItem))
                strLineOfData = strLineOfData & p.NumberToString.PadLeft(14)
                If frmNumerics.mtable_global_expression_value(intStep) <> 0 Then
                    ' The percent error is 100 * (approx / expression - 1); for example, approx
                    ' 1.02 against expression 1.00 gives 2.
                    Dim q As New FormatNumbers(100 * ((frmNumerics.mtable_global_values(intSelectedVariable, intStep) / frmNumerics.mtable_global_expression_value(intStep)) - 1), CInt(frmNumerics.mcboDecimals.SelectedItem))
                    strLineOfData = strLineOfData & q.NumberToString.PadLeft(14)
                Else
                    ' A zero expression value would divide by zero, so the column reads
                    ' "Undefined" instead.
                    strLineOfData = strLineOfData & " Undefined".PadLeft(14)
                End If
            End If
        End If
        strLineOfData = strLineOfData & vbCrLf
        Return strLineOfData

    End Function

    Private Function ConstructStringFromListView() As String
        Dim i As Integer
        Dim s As String = ""
        ' The loop runs from 0 to the step count inclusive, so it writes steps + 1 lines, and step
        ' 0 holds the initial time.
        For i = 0 To frmNumerics.mtable_global_number_of_steps
            s = s & MakeLineForPrinting(i)
        Next
        Return s
    End Function

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        Dim f As FileOps = New FileOps( _
           "txt", _
           frmSystems.mstrTITLE, _
           SaveFileDialog1)
        '
        Dim s As String = ConstructTitle()
        '
        s = s & frmNumerics.MakeTitleForPrinting(1) & vbCrLf
        '
        s = s & ConstructStringFromListView()
        ' The saved file holds the header as well as the data, unlike Export.
        f.TextSave = s
        If f.FileSaveText() Then
            ' After a successful save, the window title shows the file name.
            Me.Text = " " & frmNewton.BaseTitle(Me.Text) & " (Saved: " & f.FileName & ")"
        End If
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Dim f As FileOps = New FileOps( _
           "dta", _
           frmSystems.mstrTITLE, _
           SaveFileDialog2)
        '
        Dim s As String = ConstructStringFromListView()
        ' Export writes only the data rows, with no header or column titles.
        f.TextSave = s
        If f.FileSaveText() Then
            Me.Text = " " & frmNewton.BaseTitle(Me.Text) & " (Exported: " & f.FileName & ")"
        End If
    End Sub

    Private Sub btnT1toT0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnT1toT0.Click

        Dim intNewT1 As Double
        Dim t1, t0 As String
        Dim intMaximumNumberOfSteps As Integer

        ' Either time failing validation leaves everything unchanged.
        If Not frmSystems.ValidNumber(frmSystems.mSystem.t_start, t0) Then Exit Sub
        If Not frmSystems.ValidNumber(frmSystems.mSystem.t_end, t1) Then Exit Sub
        ' The new end time is 2*t1 - t0, so the new window has the same length and starts at the
        ' old end; for example, t0 = 0 and t1 = 2 give t0 = 2 and t1 = 4.
        intNewT1 = 2.0 * CDbl(t1) - CDbl(t0)
        ' The old end-time text becomes the new start time.
        frmSystems.mtxtT0.Text = frmSystems.mtxtT1.Text
        frmSystems.mtxtT1.Text = intNewT1.ToString()
        ' 
        ' Reevaluate equations:
        UpdateFinalValues()
        ' This runs after the time boxes and variable boxes hold the new start state.
        frmSystems.UpdateAllQuantities()
        ' If no step count can be obtained, the table is not refilled.
        If Not frmNumerics.GetMaximumNumberOfSteps(intMaximumNumberOfSteps) Then Exit Sub
        Dim intNumberOfRowsInFormA As Integer
        ' More than 11 steps stretches the table form to the full working-area height; otherwise
        ' it uses the standard table window height.
        If intMaximumNumberOfSteps > 11 Then
            intNumberOfRowsInFormA = Screen.PrimaryScreen.WorkingArea.Height
        Else
            intNumberOfRowsInFormA = frmNumerics.mintTableWindowHeight
        End If
        frmNumerics.F2.Height = intNumberOfRowsInFormA
        frmNumerics.FillHeunBox(frmNumerics.F2)
    End Sub
    '
    Private Sub UpdateFinalValues()
        ' 
        ' PURPOSE
        ' Updates the numbers in the boxes of the selected variables
        ' so that they equal the values at the last calculated time,
        ' taken from the last step of the table.
        '
        Dim intLastStep As Integer
        ' Despite its name, this holds each selected variable's value at the last step, not a
        ' time.
        Dim strFinalTime As String
        Dim i As Integer
        ' The last step of the global tables, whatever the frequency of the rows shown.
        intLastStep = frmNumerics.mtable_global_number_of_steps
        For i = 0 To 5
            If frmSystems.mSystem.selected(i) Then
                ' The value is formatted with 15 decimals and then trailing zeros are stripped, so
                ' the box keeps full precision without padding.
                Dim n As New FormatNumbers(frmNumerics.mtable_global_values(i, intLastStep), 15)
                strFinalTime = n.NumberToString
                strFinalTime = frmSystems.StripTrailingZeros(strFinalTime)
                frmSystems.mtxtVariable(i).Text = strFinalTime
            End If
        Next i
    End Sub


    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Clears the existence flag whenever the form closes, including by the window's close box.
        frmNumerics.mblnfrmHeunExists = False
    End Sub
End Class
