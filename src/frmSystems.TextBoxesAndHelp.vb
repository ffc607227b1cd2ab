' Handles the text boxes, tooltips and help menus of the systems form, and copies validated
' entries into the mSystem record. Lost-focus handlers remove spaces, require a value and check it
' through ValidNumber, which parses it with EQParser. They then store the value in mSystem,
' mapping the box's letter to an array index by character code. ShowTooltips fills the tooltips
' and HideTooltips blanks them, while the derivative, initial-value and time boxes get their tips
' on mouse entry, gated by the Hide Tooltips menu. Help goes to a local compiled help file or to a
' web page depending on the check mark of the web-help menu item, and an optional webpage.ini
' beside the executable enables a Webpage menu entry.
Imports System.IO
Imports SPB

Partial Public Class frmSystems
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Values 0 to 6 follow declaration order: the first four entries name solution methods and the
    ''' last three name plot window layouts; code that keeps these as integers depends on the values
    ''' shown.
    ''' </summary>
    Enum MenuType
        EULER = 0
        HEUN = 1
        RK4 = 2
        ARK4 = 3
        WINDOW1 = 4
        WINDOW2 = 5
        WINDOW4 = 6
    End Enum
    ''' <summary>
    ''' Holds one system as the user entered it, mostly as text, so values stay as typed until they
    ''' are evaluated elsewhere. The arrays are declared without bounds, so they must be sized with
    ''' ReDim before the lost-focus handlers index them.
    ''' </summary>
    Structure strSystem
        ''' <summary>
        ''' One flag per dependent variable, indexed u=0 through z=5 by txtU_LostFocus; set only
        ''' when that variable's derivative box has text.
        ''' </summary>
        Dim variables() As Boolean
        ''' <summary>
        ''' One flag per parameter, indexed by the letter's distance from 'a', so r lands at 17; set
        ''' once a valid value is entered.
        ''' </summary>
        Dim parameters() As Boolean
        Dim equation() As String
        Dim selected() As Boolean
        Dim t_start As String
        Dim t_end As String
        ''' <summary>
        ''' Initial values stored as the validated text, not as numbers; same indexing as
        ''' variables().
        ''' </summary>
        Dim init_variables() As String
        ''' <summary>
        ''' Parameter values stored as the validated text, with the same indexing as parameters().
        ''' </summary>
        Dim init_parameters() As String
        Dim expression As String
        Dim exists As Boolean
        Dim comment As String
        Dim stepsize As String
        ''' <summary>
        ''' Mirrors the Checked state of chkF.
        ''' </summary>
        Dim expressionselected As Boolean
    End Structure

    ''' <summary>
    ''' Sets descriptive tooltips on the check boxes, parameter boxes and buttons. The derivative,
    ''' initial-value and time boxes are not set here because txtUDot_MouseEnter fills them each
    ''' time the pointer enters.
    ''' </summary>
    Private Sub ShowTooltips()
        Me.ToolTip1.SetToolTip(
        Me.chkZ, "Select to use z' in numerical or plot operations")
        Me.ToolTip1.SetToolTip(
        Me.chkY, "Select to use y' in numerical or plot operations")
        Me.ToolTip1.SetToolTip(
        Me.chkX, "Select to use x' in numerical or plot operations")
        Me.ToolTip1.SetToolTip(
        Me.chkW, "Select to use w' in numerical or plot operations")
        Me.ToolTip1.SetToolTip(
        Me.chkV, "Select to use v' in numerical or plot operations")
        Me.ToolTip1.SetToolTip(
        Me.chkU, "Select to use u' in numerical or plot operations")
        ToolTip1.SetToolTip(Me.btnViewRecognizedFunctions, _
               "Allows you to see, and 'cut and paste' functions")
        ToolTip1.SetToolTip(Me.btnAccept, _
               "Accepts and checks that system is consistent")
        ToolTip1.SetToolTip(Me.btnEdit, _
               "Edit an existing system")
        ToolTip1.SetToolTip(Me.txtR, _
               "Value of parameter r")
        ToolTip1.SetToolTip(Me.txtQ, _
              "Value of parameter q")
        ToolTip1.SetToolTip(Me.txtJ, _
              "Value of parameter j")
        ToolTip1.SetToolTip(Me.txtI, _
              "Value of parameter i")
        ToolTip1.SetToolTip(Me.txtH, _
              "Value of parameter h")
        ToolTip1.SetToolTip(Me.txtP, _
              "Value of parameter p")
        ToolTip1.SetToolTip(Me.txtO, _
              "Value of parameter o")
        ToolTip1.SetToolTip(Me.txtN, _
              "Value of parameter n")
        ToolTip1.SetToolTip(Me.txtM, _
               "Value of parameter m")
        ToolTip1.SetToolTip(Me.txtL, _
               "Value of parameter l")
        ToolTip1.SetToolTip(Me.txtK, _
               "Value of parameter k")
        ToolTip1.SetToolTip(Me.txtG, _
               "Value of parameter g")
        ToolTip1.SetToolTip(Me.txtF, _
               "Value of parameter f")
        ToolTip1.SetToolTip(Me.txtD, _
               "Value of parameter d")
        ToolTip1.SetToolTip(Me.txtC, _
               "Value of parameter c")
        ToolTip1.SetToolTip(Me.txtB, _
               "Value of parameter b")
        ToolTip1.SetToolTip(Me.txtA, _
               "Value of parameter a")
        ' The numerics button has two roles depending on mblnShowNumericButton, so its tooltip
        ' wording follows the same flag.
        If mblnShowNumericButton Then
            ToolTip1.SetToolTip(Me.btnNumerical, _
               "Uses various methods to generate numerical results")
        Else
            ToolTip1.SetToolTip(Me.btnNumerical, _
               "Brings the Numerics window to the top")
        End If
        ToolTip1.SetToolTip(Me.btnPlot1, _
               "Plots solution in one window")
        ToolTip1.SetToolTip(Me.txtS, _
               "The step size used in numerical calculations")
        ToolTip1.SetToolTip(Me.btnNew, _
               "Creates a new system")
        ToolTip1.SetToolTip(Me.btnPlot2, _
               "Plots solution in two windows")
        ToolTip1.SetToolTip(Me.btnPlot4, _
               "Plots solution in four windows")
    End Sub
    ''' <summary>
    ''' Blanks every tooltip ShowTooltips sets, plus those txtUDot_MouseEnter sets, so switching
    ''' tips off also clears text left from earlier mouse entries.
    ''' </summary>
    Private Sub HideTooltips()
        ToolTip1.SetToolTip(Me.chkZ, "")
        ToolTip1.SetToolTip(Me.chkY, "")
        ToolTip1.SetToolTip(Me.chkX, "")
        ToolTip1.SetToolTip(Me.chkW, "")
        ToolTip1.SetToolTip(Me.chkV, "")
        ToolTip1.SetToolTip(Me.chkU, "")
        ToolTip1.SetToolTip(Me.txtFt, "")
        ToolTip1.SetToolTip(Me.txtT1, "")
        ToolTip1.SetToolTip(Me.txtT0, "")

        ToolTip1.SetToolTip(Me.btnViewRecognizedFunctions, "")
        ToolTip1.SetToolTip(Me.btnAccept, "")
        ToolTip1.SetToolTip(Me.txtZ, "")
        ToolTip1.SetToolTip(Me.txtZDot, "")

        ToolTip1.SetToolTip(Me.txtY, "")
        ToolTip1.SetToolTip(Me.txtYDot, "")

        ToolTip1.SetToolTip(Me.txtX, "")
        ToolTip1.SetToolTip(Me.txtXDot, "")

        ToolTip1.SetToolTip(Me.txtW, "")
        ToolTip1.SetToolTip(Me.txtWDot, "")

        ToolTip1.SetToolTip(Me.txtV, "")
        ToolTip1.SetToolTip(Me.txtVDot, "")

        ToolTip1.SetToolTip(Me.txtU, "")
        ToolTip1.SetToolTip(Me.txtUDot, "")

        ToolTip1.SetToolTip(Me.btnEdit, "")
        ToolTip1.SetToolTip(Me.txtR, "")
        ToolTip1.SetToolTip(Me.txtQ, "")
        ToolTip1.SetToolTip(Me.txtJ, "")
        ToolTip1.SetToolTip(Me.txtI, "")
        ToolTip1.SetToolTip(Me.txtH, "")
        ToolTip1.SetToolTip(Me.txtP, "")
        ToolTip1.SetToolTip(Me.txtO, "")
        ToolTip1.SetToolTip(Me.txtN, "")
        ToolTip1.SetToolTip(Me.txtM, "")
        ToolTip1.SetToolTip(Me.txtL, "")
        ToolTip1.SetToolTip(Me.txtK, "")
        ToolTip1.SetToolTip(Me.txtG, "")
        ToolTip1.SetToolTip(Me.txtF, "")
        ToolTip1.SetToolTip(Me.txtD, "")
        ToolTip1.SetToolTip(Me.txtC, "")
        ToolTip1.SetToolTip(Me.txtB, "")
        ToolTip1.SetToolTip(Me.txtA, "")

        ToolTip1.SetToolTip(Me.btnNumerical, "")
        ToolTip1.SetToolTip(Me.txtS, "")
        ToolTip1.SetToolTip(Me.btnNew, "")
        ToolTip1.SetToolTip(Me.btnPlot1, "")
        ToolTip1.SetToolTip(Me.btnPlot2, "")
        ToolTip1.SetToolTip(Me.btnPlot4, "")
    End Sub
    ''' <summary>
    ''' Gives each of the six equation parsers, indices 0 to 5, and the expression parser an empty
    ''' equation, so none keeps a formula from the previous system.
    ''' </summary>
    Private Sub ResetEquations()
        Dim i As Integer

        For i = 0 To 5
            mEquation(i).SetEquation("")
        Next
        mExpression.SetEquation("")
    End Sub
#Region " Handle Textbox Events "
    ''' <summary>
    ''' Shared lost-focus handler for the six initial-value boxes. A blank or invalid entry returns
    ''' focus to the box and stores nothing; ValidNumber shows its own message, so only the blank
    ''' case needs one here.
    ''' </summary>
    Private Sub txtU_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtU.LostFocus, txtZ.LostFocus, txtY.LostFocus, txtX.LostFocus, txtW.LostFocus, txtV.LostFocus
        Dim txtSender As TextBox
        Dim functnum As Integer

        Dim strNumber As String
        txtSender = CType(sender, TextBox)
        ' Spaces are removed before the length test, so a box holding only spaces counts as blank.
        txtSender.Text = RemoveSpaces(txtSender.Text)
        If txtSender.Text.Length = 0 Then
            ' The box name without "txt", lower-cased, gives the variable letter for the message,
            ' e.g. txtW becomes "w".
            strNumber = txtSender.Name.Replace("txt", "").ToLower
            ShowMessage("Please enter an initial value for '" & strNumber & "'.")
            txtSender.Focus()
            Exit Sub
        End If
        If Not ValidNumber(txtSender.Text) Then
            txtSender.Focus()
            Exit Sub
        End If
        strNumber = txtSender.Name.Replace("txt", "").ToLower
        ' Character codes map u..z to 0..5. Because 'u' is 117, txtX gives Asc("x") = 120, minus
        ' 117 = 3. A box whose letter fell outside u..z would index outside that range.
        functnum = Asc(strNumber.Chars(0)) - 117
        ' The variable is marked in use only when its derivative box has text, and this handler
        ' never clears the mark. The initial value below is stored either way.
        If FunctionIsDefined(functnum) Then
            mSystem.variables(functnum) = True
        End If
        mSystem.init_variables(functnum) = txtSender.Text
    End Sub
    ''' <summary>
    ''' Only strips spaces from the derivative boxes; their text is not copied into mSystem here.
    ''' </summary>
    Private Sub txtUDot_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUDot.LostFocus, txtZDot.LostFocus, txtYDot.LostFocus, txtXDot.LostFocus, txtWDot.LostFocus, txtVDot.LostFocus
        Dim txtSender As TextBox
        txtSender = CType(sender, TextBox)
        txtSender.Text = RemoveSpaces(txtSender.Text)
    End Sub
    ''' <summary>
    ''' Tells whether the derivative box for index 0 (u) to 5 (z) holds any text. Any other number
    ''' reaches End Function and yields False, the Boolean default.
    ''' </summary>
    Private Function FunctionIsDefined(ByVal intNumber As Integer) As Boolean
        Select Case intNumber
            Case 0
                If txtUDot.Text.Length <> 0 Then Return True
                Return False
            Case 1
                If txtVDot.Text.Length <> 0 Then Return True
                Return False
            Case 2
                If txtWDot.Text.Length <> 0 Then Return True
                Return False
            Case 3
                If txtXDot.Text.Length <> 0 Then Return True
                Return False
            Case 4
                If txtYDot.Text.Length <> 0 Then Return True
                Return False
            Case 5
                If txtZDot.Text.Length <> 0 Then Return True
                Return False
        End Select
    End Function
    ''' <summary>
    ''' Accepts a string when EQParser can parse it, so an expression such as 2*3 passes as well as
    ''' a literal. On failure the user is told here, so callers only refocus. It is Shared, so other
    ''' forms can call it without an instance.
    ''' </summary>
    Public Shared Function ValidNumber(ByVal strEqn As String) As Boolean
        Dim temp As New EQParser
        If Not temp.SetEquation(strEqn) Then
            MsgBox("'" & strEqn & "' is not a valid number.")
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Same check as the one-argument overload, but on success it also evaluates the parsed text
    ''' and returns the result through Number as a string, e.g. "2*3" gives "6". Number is left
    ''' untouched on failure.
    ''' </summary>
    Public Shared Function ValidNumber(ByVal strEqn As String, ByRef Number As String) As Boolean
        Dim temp As New EQParser
        If Not temp.SetEquation(strEqn) Then
            MsgBox("'" & strEqn & "' is not a valid number.")
            Return False
        End If
        Number = temp.EvaluateEquation.ToString
        Return True
    End Function
    ''' <summary>
    ''' Handles both time bounds; the lower-cased name, "t0" or "t1", decides whether the value goes
    ''' to t_start or t_end. A blank or invalid entry refocuses the box and leaves the stored bound
    ''' unchanged.
    ''' </summary>
    Private Sub txtT0_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtT0.LostFocus, txtT1.LostFocus
        Dim txtSender As TextBox
        Dim strName As String

        txtSender = CType(sender, TextBox)
        strName = txtSender.Name.Replace("txt", "").ToLower
        txtSender.Text = RemoveSpaces(txtSender.Text)
        If txtSender.Text.Length = 0 Then
            ShowMessage("Please enter a value for '" & strName & "'.")
            txtSender.Focus()
        Else
            If Not ValidNumber(txtSender.Text) Then
                txtSender.Focus()
                Exit Sub
            End If
            If strName = "t0" Then
                mSystem.t_start = txtSender.Text
            Else
                mSystem.t_end = txtSender.Text
            End If
        End If
    End Sub
    ''' <summary>
    ''' All step-size checking is done by StepSizeHasValue on mtxtS.
    ''' </summary>
    Private Sub txtS_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtS.LostFocus
        StepSizeHasValue(mtxtS)
    End Sub
#End Region
    ''' <summary>
    ''' Shared lost-focus handler for the seventeen parameter boxes a to r, which skip e. Blank or
    ''' invalid input refocuses the box and stores nothing.
    ''' </summary>
    Private Sub txtA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtA.LostFocus, txtB.LostFocus, txtC.LostFocus, txtD.LostFocus, txtF.LostFocus, txtG.LostFocus, txtK.LostFocus, txtL.LostFocus, txtM.LostFocus, txtN.LostFocus, txtO.LostFocus, txtP.LostFocus, txtH.LostFocus, txtI.LostFocus, txtJ.LostFocus, txtQ.LostFocus, txtR.LostFocus
        Dim strNumber As String
        Dim intParameterNumber As Integer
        Dim txtSender As TextBox
        txtSender = CType(sender, TextBox)
        strNumber = txtSender.Name.Replace("txt", "").ToLower
        txtSender.Text = RemoveSpaces(txtSender.Text)
        If txtSender.Text.Length = 0 Then
            ShowMessage("Please give the parameter '" & strNumber & "' a value.")
            txtSender.Focus()
            Exit Sub
        End If
        If Not ValidNumber(txtSender.Text) Then
            txtSender.Focus()
            Exit Sub
        End If
        ' The character code minus 97 ('a') gives the index. txtK gives 107 - 97 = 10 and txtR
        ' gives 17, so parameters() and init_parameters() need at least 18 slots. Index 4 has no
        ' box.
        intParameterNumber = Asc(strNumber.Chars(0)) - 97
        mSystem.parameters(intParameterNumber) = True
        mSystem.init_parameters(intParameterNumber) = txtSender.Text
    End Sub
    Private Sub Form1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        'This subroutine, in effect, checks if the numerics window is closed
        'before closing this window. If so, the group boxes are showing
        'numerical steps and plot must not be shown.
        If grpNumericalOperations.Enabled Then
            ' While the group is enabled, the numerics button and its menu item are re-enabled
            ' when mblnShowNumericButton is set.
            If mblnShowNumericButton Then
                btnNumerical.Enabled = True
                mnuNumerical.Enabled = True
            End If
        Else
            ' With the group disabled, either flag being False unlocks the time boxes, the
            ' parameters group and the variables again.
            If Not mblnShowNumericButton Then
                grpNumericalOperations.Enabled = True
                txtT0.ReadOnly = False
                txtT1.ReadOnly = False
                grpParameters.Enabled = True
                HideAllParameters(False)
                ExposeVariables()
            End If
            If Not mblnShowPlot1Button Then
                grpNumericalOperations.Enabled = True
                txtT0.ReadOnly = False
                txtT1.ReadOnly = False
                grpParameters.Enabled = True
                HideAllParameters(False)
                ExposeVariables()
            End If
        End If
    End Sub
    ''' <summary>
    ''' The caption-style string, ampersand included, is what StartNumerics receives to pick the
    ''' operation.
    ''' </summary>
    Private Sub mnuNumerical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNumerical.Click
        StartNumerics("N&umerical")
    End Sub
    Private Sub chkF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkF.CheckedChanged
        If chkF.Checked Then
            mSystem.expressionselected = True
        Else
            mSystem.expressionselected = False
        End If
    End Sub
    ''' <summary>
    ''' With how False, Tab skips the six derivative boxes; True puts them back in the tab order.
    ''' </summary>
    Private Sub ShowTabs(ByVal how As Boolean)
        txtUDot.TabStop = how
        txtVDot.TabStop = how
        txtWDot.TabStop = how
        txtXDot.TabStop = how
        txtYDot.TabStop = how
        txtZDot.TabStop = how
    End Sub
    ''' <summary>
    ''' Chooses each box's tooltip on entry. When the text measures narrower than the box, the
    ''' tooltip describes the field; otherwise it shows the whole text so overflowing content can be
    ''' read. For example, text measuring 150 pixels in a box 120 wide gets its own text as the tip.
    ''' </summary>
    Private Sub txtUDot_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUDot.MouseEnter, txtVDot.MouseEnter, txtWDot.MouseEnter, txtXDot.MouseEnter, txtYDot.MouseEnter, txtZDot.MouseEnter, txtU.MouseEnter, txtV.MouseEnter, txtW.MouseEnter, txtX.MouseEnter, txtY.MouseEnter, txtZ.MouseEnter, txtT0.MouseEnter, txtT1.MouseEnter, txtFt.MouseEnter
        Dim intWidthOfFunctionControls As Integer = 22
        Dim intWidthOfInitValueControls As Integer = 5
        Dim txtSender As TextBox
        Dim strName As String
        ' The tooltips below are set only while Hide Tooltips is unticked.
        If mnuHideTooltips.Checked Then Exit Sub
        txtSender = CType(sender, TextBox)
        strName = txtSender.Name
        ' Matched on the control's Name, so a renamed box no longer gets a tooltip here.
        Select Case strName
            Case "txtUDot"
                If GetTextWidth(txtSender.Text, txtSender.Font) < _
                                                 txtSender.Width Then
                    ToolTip1.SetToolTip(txtSender, "The expression for u'")
                Else
                    ToolTip1.SetToolTip(txtSender, txtSender.Text)
                End If
            Case "txtVDot"
                If GetTextWidth(txtSender.Text, txtSender.Font) < _
                                                 txtSender.Width Then
                    ToolTip1.SetToolTip(txtSender, "The expression for v'")
                Else
                    ToolTip1.SetToolTip(txtSender, txtSender.Text)
                End If
            Case "txtWDot"
                If GetTextWidth(txtSender.Text, txtSender.Font) < _
                                                 txtSender.Width Then
                    ToolTip1.SetToolTip(txtSender, "The expression for w'")
                Else
                    ToolTip1.SetToolTip(txtSender, txtSender.Text)
                End If
            Case "txtXDot"
                If GetTextWidth(txtSender.Text, txtSender.Font) < _
                                                 txtSender.Width Then
                    ToolTip1.SetToolTip(txtSender, "The expression for x'")
                Else
                    ToolTip1.SetToolTip(txtSender, txtSender.Text)
                End If
            Case "txtYDot"
                If GetTextWidth(txtSender.Text, txtSender.Font) < _
                                                 txtSender.Width Then
                    ToolTip1.SetToolTip(txtSender, "The expression for y'")
                Else
                    ToolTip1.SetToolTip(txtSender, txtSender.Text)
                End If
            Case "txtZDot"
                If GetTextWidth(txtSender.Text, txtSender.Font) < _
                                                 txtSender.Width Then
                    ToolTip1.SetToolTip(txtSender, "The expression for z'")
                Else
                    ToolTip1.SetToolTip(txtSender, txtSender.Text)
                End If
            Case "txtFt"
                If GetTextWidth(txtSender.Text, txtSender.Font) < _
                                                 txtSender.Width Then
                    ToolTip1.SetToolTip(txtSender, "An optional function of t that can be plotted")
                Else
                    ToolTip1.SetToolTip(txtSender, txtSender.Text)
                End If

            Case "txtU"
                If GetTextWidth(txtSender.Text, txtSender.Font) < _
                                                 txtSender.Width Then
                    ToolTip1.SetToolTip(txtSender, "Initial u value")
                Else
                    ToolTip1.SetToolTip(txtSender, txtSender.Text)
                End If
            Case "txtV"
                If GetTextWidth(txtSender.Text, txtSender.Font) < _
                                                 txtSender.Width Then
                    ToolTip1.SetToolTip(txtSender, "Initial v value")
                Else
                    ToolTip1.SetToolTip(txtSender, txtSender.Text)
                End If
            Case "txtW"
                If GetTextWidth(txtSender.Text, txtSender.Font) < _
                                                 txtSender.Width Then
                    ToolTip1.SetToolTip(txtSender, "Initial w value")
                Else
                    ToolTip1.SetToolTip(txtSender, txtSender.Text)
                End If
            Case "txtX"
                If GetTextWidth(txtSender.Text, txtSender.Font) < _
                                                 txtSender.Width Then
                    ToolTip1.SetToolTip(txtSender, "Initial x value")
                Else
                    ToolTip1.SetToolTip(txtSender, txtSender.Text)
                End If
            Case "txtY"
                If GetTextWidth(txtSender.Text, txtSender.Font) < _
                                                 txtSender.Width Then
                    ToolTip1.SetToolTip(txtSender, "Initial y value")
                Else
                    ToolTip1.SetToolTip(txtSender, txtSender.Text)
                End If
            Case "txtZ"
                If GetTextWidth(txtSender.Text, txtSender.Font) < _
                                                 txtSender.Width Then
                    ToolTip1.SetToolTip(txtSender, "Initial z value")
                Else
                    ToolTip1.SetToolTip(txtSender, txtSender.Text)
                End If

            Case "txtT0"
                If GetTextWidth(txtSender.Text, txtSender.Font) < _
                                                 txtSender.Width Then
                    ToolTip1.SetToolTip(txtSender, "Initial value of t")
                Else
                    ToolTip1.SetToolTip(txtSender, txtSender.Text)
                End If
            Case "txtT1"
                If GetTextWidth(txtSender.Text, txtSender.Font) < _
                                                 txtSender.Width Then
                    ToolTip1.SetToolTip(txtSender, "Final value of t")
                Else
                    ToolTip1.SetToolTip(txtSender, txtSender.Text)
                End If
        End Select
    End Sub
    Private Sub txtUDot_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUDot.Click, txtVDot.DoubleClick, txtWDot.DoubleClick, txtXDot.DoubleClick, txtYDot.DoubleClick, txtZDot.DoubleClick, txtFt.DoubleClick
    End Sub

    ''' <summary>
    ''' Measures text on a Graphics taken from a 1x1 bitmap, so no visible control or paint event is
    ''' needed; only the width, in whole pixels, is returned. Both objects are disposed to release
    ''' their GDI resources.
    ''' </summary>
    Public Function GetTextWidth(ByVal dataText As String, ByVal dataFont As Font) As Integer
        Dim my_graphics As Graphics
        Dim my_bitmap As New Bitmap(1, 1)
        Dim text_size As Size
        my_graphics = Graphics.FromImage(my_bitmap)
        text_size = my_graphics.MeasureString(dataText, _
             dataFont).ToSize()
        my_graphics.Dispose()
        my_bitmap.Dispose()
        Return text_size.Width
    End Function
    ''' <summary>
    ''' Information box with a single OK button, titled with mstrTITLE.
    ''' </summary>
    Private Sub ShowMessage(ByVal Message As String)
        MsgBox(Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Information,
               Me.mstrTITLE)
    End Sub
    Private Sub mnuOpenEnvironment_Click(sender As System.Object, e As System.EventArgs) Handles mnuOpenEnvironment.Click
        StartEnvFileOpen()
    End Sub
    Private Sub btnHelp_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ShowMainHelp()
    End Sub
    Private Sub mnuHelpHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpHelp.Click
        ShowMainHelp()
    End Sub
    ''' <summary>
    ''' Only flips the check mark; ShowMainHelp and mnuCredits_Click read it to choose between the
    ''' local help file and the web help.
    ''' </summary>
    Private Sub mnuHelpWeb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpWeb.Click
        If mnuHelpWeb.Checked Then
            mnuHelpWeb.Checked = False
        Else
            mnuHelpWeb.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' When the item is unchecked, this opens the main page of systems.chm in mHelpDirectory, which
    ''' is joined by plain concatenation and so must end with a path separator. When it is checked,
    ''' the online contents page opens instead.
    ''' </summary>
    Private Sub ShowMainHelp()
        If Not mnuHelpWeb.Checked Then
            Help.ShowHelp(Me.btnHelp, mHelpDirectory & "systems.chm", "main.htm")
        Else
            Common.OpenWebPage("http://odehelp.example/help/toc.htm")
        End If
    End Sub
    ''' <summary>
    ''' Same local-or-web choice as ShowMainHelp, applied to the credits page.
    ''' </summary>
    Private Sub mnuCredits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCredits.Click
        If Not mnuHelpWeb.Checked Then
            Help.ShowHelp(Me.btnHelp, mHelpDirectory & "systems.chm", "credits.htm")
        Else
            Common.OpenWebPage("http://odehelp.example/help/credits.htm")
        End If
    End Sub
    ''' <summary>
    ''' Ctrl+1, Ctrl+2 and Ctrl+4 start a one-, two- or four-window plot, but only when the matching
    ''' menu item is enabled.
    ''' </summary>
    Private Sub frmSystems_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        ' When the Operations menu is disabled, no shortcut works, whatever the individual items
        ' show.
        If Not mnuOperations.Enabled Then Exit Sub
        If e.Control And e.KeyCode = Keys.D1 And mnu1.Enabled Then
            StartNumerics("Plot &1 Window")
        End If
        If e.Control And e.KeyCode = Keys.D2 And mnu2.Enabled Then
            StartNumerics("Plot &2 Windows")
        End If
        If e.Control And e.KeyCode = Keys.D4 And mnu4.Enabled Then
            StartNumerics("Plot &4 Windows")
        End If
    End Sub
    ''' <summary>
    ''' Opens the font-size dialog modally with this form as owner, giving it a fixed title and this
    ''' form's icon.
    ''' </summary>
    Private Sub mnuFontSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFontSize.Click
        Dim dlgFontSize As New frmFontSize
        dlgFontSize.Text = "Systems of ODEs"
        dlgFontSize.Icon = Me.Icon
        dlgFontSize.ShowDialog(Me)
        If dlgFontSize.DialogResult <> System.Windows.Forms.DialogResult.OK Then Exit Sub
    End Sub
    Private Sub mnuWebpage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWebpage.Click
        Common.OpenWebPage(mstrWebpage)
    End Sub
    ''' <summary>
    ''' Reads webpage.ini, when present, to make the Webpage menu item usable. Without the file, the
    ''' item's visibility is left as it was.
    ''' </summary>
    Private Sub CheckWebPageFileExists()
        Const MAX_NO_CHARACTERS_IN_TEXT_FOR_MNU_ITEM As Integer = frmSystems.NO_PARAMETERS
        Dim stwWebPageFile As StreamReader
        Dim strLine As String
        ' The file sits beside the executable. Line one holds the URL, and an optional line two
        ' holds a label for the menu.
        Dim strIniFile As String = Path.Combine(System.Windows.Forms.Application.StartupPath, "webpage.ini")
        If File.Exists(strIniFile) Then
            stwWebPageFile = New StreamReader(strIniFile)
            strLine = stwWebPageFile.ReadLine
            ' In VB, comparing a String with Nothing also matches an empty string, so both an
            ' empty file and a blank first line hide the item.
            If strLine = Nothing Then
                mnuWebpage.Visible = False
                stwWebPageFile.Close()
            Else
                ' Quotes are stripped first so that a URL written in quotes can pass the CheckURL
                ' test.
                strLine = RemoveQuotes(strLine)
                ' On a rejected URL the user is told, mstrWebpage is not set and the item's
                ' visibility is not changed here.
                If Not CheckExpression.CheckURL(strLine) Then
                    MsgBox("The first line of Webpage.ini" & vbCr & vbCr & strLine & _
                           vbCr & vbCr & "does not seem to be a URL." & vbCr & vbCr & _
                           "Thus the menu item, Webpage, will be disabled, but all " & _
                           "other options are available.", _
                           MsgBoxStyle.Information, Nothing)
                    stwWebPageFile.Close()
                Else
                    mstrWebpage = strLine
                    strLine = stwWebPageFile.ReadLine
                    ' An optional second line becomes a label: menu text "Webpage" with label
                    ' "Course site" becomes "Webpage (Course site)". The label is cut to
                    ' NO_PARAMETERS characters by Mid, which counts from 1.
                    If strLine <> Nothing Then
                        If strLine.Length > MAX_NO_CHARACTERS_IN_TEXT_FOR_MNU_ITEM Then
                            strLine = Mid(strLine, 1, MAX_NO_CHARACTERS_IN_TEXT_FOR_MNU_ITEM)
                        End If
                        mnuWebpage.Text = mnuWebpage.Text & " (" & strLine & ")"
                    End If
                    stwWebPageFile.Close()
                    stwWebPageFile = Nothing
                    mnuWebpage.Visible = True
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Removes every double-quote character, not just those at the ends, so a quoted value such as
    ''' "abc" comes back as abc.
    ''' </summary>
    Private Function RemoveQuotes(ByVal strInputText As String) As String
        Return strInputText.Replace("""", "")
    End Function
    ''' <summary>
    ''' Being Shared, it works only through shared fields: the six check boxes in mchkBox and the
    ''' plot controls mbtnPlot2, mbtnPlot4, mmnu2 and mmnu4.
    ''' </summary>
    Public Shared Sub OneODEChecked()
        'This subroutine hides the 'Plot 2 Windows' and 'Plot 4 Windows'
        'buttons and menus when exactly one ODE is checked off, and shows
        'them otherwise.
        Dim I As Integer
        Dim intNoODEschecked As Integer = 0
        For I = 0 To 5
            If mchkBox(I).Checked Then
                intNoODEschecked = intNoODEschecked + 1
            End If
        Next
        ' No ticked box, or two or more, shows the controls; for example, ticking u and x gives a
        ' count of 2 and shows both.
        If intNoODEschecked = 1 Then
            HideControls.HideButtons(mbtnPlot2, mbtnPlot4)
            HideControls.HideMenus(mmnu2, mmnu4)
        Else
            HideControls.ShowButtons(mbtnPlot2, mbtnPlot4)
            HideControls.ShowMenus(mmnu2, mmnu4)
        End If
    End Sub

    Private Sub HidePlot2And4()

    End Sub
End Class
