' Shows and outputs a table of a numerical solution held in frmNumerics' shared global arrays, for
' the system described by frmSystems.mSystem. Printing and saving build one text: ConstructTitle's
' heading block, a column header from frmNumerics, then one fixed-width row per step from
' MakeLineForPrinting. Export writes only the rows. A flag on frmNumerics is set when the form
' loads and cleared on cancel or closing. The T1-to-T0 button moves the time interval forward,
' copies the last computed values into frmSystems' inputs and has frmNumerics refill its table
' form.
Option Strict On
Option Explicit On 

Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Math

Public Class frmNewton
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared, and set on each Load, so it refers to the list view of the most recently loaded
    ''' instance, where code outside this form can reach it.
    ''' </summary>
    Public Shared mlvwTable As ListView
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        frmNumerics.mblnfrmNewtonExists = False
        Me.Close()
    End Sub

    Private Sub frmNewton_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        frmNumerics.mblnfrmNewtonExists = True
        mlvwTable = lvwTable
    End Sub

    ''' <summary>
    ''' Any exception while building the text or showing the dialogs is reported in a message box
    ''' instead of escaping the handler.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click

        Try

            Dim strOutput As String = ConstructTitle()
            Dim strLeft As String
            strLeft = frmNumerics.MakeTitleForPrinting(1) & vbCrLf
            strOutput += strLeft
            strOutput += ConstructStringFromListView()

            Dim to_print As TextPrint = New TextPrint(strOutput)
            ' The dialog starts from the document's current settings, and they are copied back
            ' only when the user presses OK.
            PageSetupDialog1.PageSettings = to_print.DefaultPageSettings
            If PageSetupDialog1.ShowDialog() = DialogResult.OK Then
                to_print.DefaultPageSettings = PageSetupDialog1.PageSettings
                ' A monospaced font keeps the 14-character columns built by MakeLineForPrinting
                ' aligned.
                to_print.Font = New Font("courier new", 10.0!)
                PrintPreviewDialog1.Document = to_print
                Common.ShowPrintPreview(PrintPreviewDialog1)
            End If
        Catch ex As Exception

            MessageBox.Show(ex.Message)

        End Try


    End Sub
    ''' <summary>
    ''' Variables are lettered from their index by character code, so equations and initial values
    ''' run u through z for indexes 0 to 5, and parameters run a through t for 0 to 19. Only entries
    ''' whose flags are set are listed. Concatenating onto the unassigned string works because VB
    ''' treats Nothing as empty in string concatenation.
    ''' </summary>
    Private Function ConstructTitle() As String
        Dim strOutput As String
        Dim i As Integer
        Dim blnHasParameters As Boolean
        strOutput += "Equations:" & vbCrLf

        For i = 0 To 5
            If frmSystems.mSystem.selected(i) Then
                strOutput += Chr(i + 117).ToString & "' = " & frmSystems.mSystem.equation(i) & vbCrLf
            End If
        Next

        strOutput += vbCrLf & "Initial Values:" & vbCrLf

        For i = 0 To 5
            If frmSystems.mSystem.variables(i) Then
                strOutput += Chr(i + 117).ToString & " = " & frmSystems.mSystem.init_variables(i) & vbCrLf
            End If
        Next

        strOutput += vbCrLf & "Parameters Used:" & vbCrLf
        blnHasParameters = False

        For i = 0 To 19
            If frmSystems.mSystem.parameters(i) Then
                strOutput += Chr(i + 97).ToString & " = " & frmSystems.mSystem.init_parameters(i) & vbCrLf
                blnHasParameters = True
            End If
        Next

        ' The heading says None when no parameter flag among the twenty is set, so the section is
        ' never left blank.
        If Not blnHasParameters Then
            strOutput += "None" & vbCrLf
        End If

        strOutput += vbCrLf & "Initial and Final Times:" & vbCrLf
        strOutput += "t = " & frmSystems.mSystem.t_start & ", " & frmSystems.mSystem.t_end & vbCrLf

        strOutput += vbCrLf & "Step size:" & vbCrLf
        strOutput += frmSystems.mSystem.stepsize & vbCrLf

        If frmSystems.mSystem.expressionselected Then
            strOutput += vbCrLf & "Expression:" & vbCrLf
            strOutput += frmSystems.mSystem.expression & vbCrLf
        End If
        strOutput += vbCrLf & "Euler's Method" & vbCrLf & vbCrLf
        Return strOutput
    End Function
    ''' <summary>
    ''' Builds one row for step intStep: the time, then each selected variable, then the expression
    ''' value when one is chosen. Every field is right-aligned in 14 characters, using the decimals
    ''' chosen in the shared combo box.
    ''' </summary>
    Public Shared Function MakeLineForPrinting(ByVal intStep As Integer) As String
        Dim MyNumber, MyError, MyPercentError As FormatNumbers
        Dim strLine As String

        MyNumber = New FormatNumbers(frmNumerics.mtable_global_times(intStep), CType(frmNumerics.mcboDecimals.SelectedItem, Integer))
        Dim first_dynamic_variable As Integer = -1
        strLine = MyNumber.NumberToString
        strLine = strLine.PadLeft(14)
        Dim i As Integer

        For i = 0 To 5
            If frmSystems.mSystem.selected(i) Then
                ' Records the lowest selected index, the only column compared against the
                ' expression. The comparison needs a selected equation, because otherwise the
                ' index stays -1.
                If (first_dynamic_variable = -1) Then
                    first_dynamic_variable = i
                End If
                MyNumber = New FormatNumbers(frmNumerics.mtable_global_values(i, intStep), CType(frmNumerics.mcboDecimals.SelectedItem, Integer))
                strLine += MyNumber.NumberToString.PadLeft(14)
            End If
        Next

        'Print the expression if there is one.
        If frmSystems.mSystem.expressionselected Then
            MyNumber = New FormatNumbers(frmNumerics.mtable_global_expression_value(intStep), CType(frmNumerics.mcboDecimals.SelectedItem, Integer))
            strLine += MyNumber.NumberToString.PadLeft(14)

            'If there is exactly one ode, print the error and the percent error
            If frmNumerics.ExactlyOneODE() Then
                MyError = New FormatNumbers(frmNumerics.mtable_global_values(first_dynamic_variable, intStep) - frmNumerics.mtable_global_expression_value(intStep), CType(frmNumerics.mcboDecimals.SelectedItem, Integer))
                strLine += MyError.NumberToString.PadLeft(14)
                If frmNumerics.mtable_global_expression_value(intStep) <> 0 Then
                    ' Percent error is 100 times the ratio minus one. With a value of 2.1 and an
                    ' expression of 2.0, the error is 0.1 and the percent is 100*(1.05-1) = 5.
                    MyPercentError = New FormatNumbers(100 * ((frmNumerics.mtable_global_values(first_dynamic_variable, intStep) / frmNumerics.mtable_global_expression_value(intStep)) - 1), CType(frmNumerics.mcboDecimals.SelectedItem, Integer))
                    strLine += MyPercentError.NumberToString.PadLeft(14)
                Else
                    ' A zero expression value would make the ratio divide by zero, so the text is
                    ' printed instead of a number.
                    strLine += " Undefined".PadLeft(14)
                End If
            End If
        End If

        strLine &= vbCrLf
        Return strLine

    End Function

    Private Function ConstructStringFromListView() As String
        Dim j As Integer
        Dim strOutput As String
        strOutput = ""

        ' The bound is inclusive, so N steps give N+1 rows, with row 0 at the start time.
        For j = 0 To frmNumerics.mtable_global_number_of_steps
            strOutput += MakeLineForPrinting(j)
        Next

        Return strOutput

    End Function

    ''' <summary>
    ''' The saved text carries the full heading and column header. Export, below, writes only the
    ''' bare rows.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim FTData As FileOps = New FileOps("txt", frmSystems.mstrTITLE, SaveFileDialog1)
        Dim strText As String
        strText = ConstructTitle()

        strText &= frmNumerics.MakeTitleForPrinting(1) & vbCrLf

        strText &= ConstructStringFromListView()
        FTData.TextSave = strText
        If FTData.FileSaveText() Then
            ' BaseTitle strips any earlier note first, so repeated saves don't stack notes in the
            ' caption.
            Me.Text = " " & BaseTitle(Me.Text) & " (Saved: " & FTData.FileName & ")"
        End If

    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Dim FTData As FileOps = New FileOps("dta", frmSystems.mstrTITLE, SaveFileDialog2)
        Dim strText As String
        strText = ConstructStringFromListView()
        FTData.TextSave = strText
        If FTData.FileSaveText() Then
            Me.Text = " " & BaseTitle(Me.Text) & " (Exported: " & FTData.FileName & ")"
        End If
    End Sub

    ''' <summary>
    ''' The caption without its leading spaces and any earlier saved or exported note, so that
    ''' only the latest file is named. The Heun and RK4 tables use it too.
    ''' </summary>
    Friend Shared Function BaseTitle(ByVal strTitle As String) As String
        ' Example: " Table (Saved: a.txt)" becomes "Table". The saved note is cut before the
        ' exported one, so a caption holding both loses everything from the first note onward.
        strTitle = strTitle.TrimStart()
        Dim intPos As Integer = strTitle.IndexOf(" (Saved: ")
        If intPos >= 0 Then strTitle = strTitle.Substring(0, intPos)
        intPos = strTitle.IndexOf(" (Exported: ")
        If intPos >= 0 Then strTitle = strTitle.Substring(0, intPos)
        Return strTitle
    End Function

    Private Sub btnT1toT0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnT1toT0.Click
        Dim t0 As String
        ' Either time failing validation leaves every box unchanged.
        If Not frmSystems.ValidNumber(frmSystems.mSystem.t_start, t0) Then Exit Sub
        Dim t1 As String
        If Not frmSystems.ValidNumber(frmSystems.mSystem.t_end, t1) Then Exit Sub
        ' Moves the interval forward by its own length. With t0 = 0 and t1 = 5, the new values are
        ' t0 = 5 and t1 = 10. The old t1 text is copied as typed into the T0 box.
        Dim new_t1 As Double = (2 * CDbl(t1)) - CDbl(t0)
        frmSystems.mtxtT0.Text = frmSystems.mtxtT1.Text
        frmSystems.mtxtT1.Text = new_t1.ToString
        ' Writes the values reached at the old final time into the initial-value boxes, so the
        ' next interval continues from where this one ended.
        UpdateFinalValues()
        frmSystems.UpdateAllQuantities()
        Dim intNumberOfSteps As Integer
        If Not frmNumerics.GetMaximumNumberOfSteps(intNumberOfSteps) Then 'get max # of steps
            Exit Sub
        End If
        ' Tables with more than 11 steps get a window the height of the screen's working area.
        ' Shorter ones use the stored default height.
        If intNumberOfSteps > 11 Then
            frmNumerics.F1.Height = Screen.PrimaryScreen.WorkingArea.Height
        Else
            frmNumerics.F1.Height = frmNumerics.mintTableWindowHeight
        End If
        frmNumerics.FillEulerBox(frmNumerics.F1)

    End Sub
    Private Sub UpdateFinalValues()
        Dim j As Integer
        Dim FN As FormatNumbers
        Dim strX As String
        Dim intStepCount As Integer
        ' The last step of the global tables, whatever the frequency of the rows shown.
        intStepCount = frmNumerics.mtable_global_number_of_steps
        For j = 0 To 5
            If frmSystems.mSystem.selected(j) Then
                ' Uses 15 decimals and strips trailing zeros, so the input box keeps nearly full
                ' precision without padding. Only selected variables are overwritten.
                FN = New FormatNumbers(frmNumerics.mtable_global_values(j, intStepCount), 15)
                strX = FN.NumberToString
                strX = frmSystems.StripTrailingZeros(strX)
                frmSystems.mtxtVariable(j).Text = strX
            End If
        Next j
    End Sub
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Clears the same flag as Cancel, so closing the window by any means marks the form as
        ' gone.
        frmNumerics.mblnfrmNewtonExists = False
    End Sub
End Class
