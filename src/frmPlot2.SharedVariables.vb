' Holds shared enums, a setup structure and helpers for a form with two plot windows, each with an
' independent and a dependent variable combo box. ClearOtherGraphics asks
' SameVariableIsUsedInPlotWindow whether the window just changed shares a selected item with the
' other window and, if so, clears and replots that other window. TisAVariable tests the per-window
' axis indices, which ShowContextMenuFunction uses to set the mnuPlotFt entries for each window.
Partial Public Class frmPlot2
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    Public Enum captureArea
        Form
        Screen
        Window
    End Enum
    Public Enum WhichToPlot
        one
        two
        three
        four
        all
    End Enum
    Public Enum RefreshType
        Refresh
        LabelsToFront
        ShowAll
    End Enum
    Public Enum ZoomHow
        Inwards
        Outwards
    End Enum
    Public Enum MyColor
        Violet
        Brown
    End Enum
    Public Enum PlotType
        Clear
        Dot
        Solution
        Expression
        Slope
        DirectionField
    End Enum
    Public Enum PlotTheDot
        Yes
        No
    End Enum

#Region " Windows Form Designer generated code "
#Region " my code "
#End Region


#End Region

    ''' <summary>
    ''' Times, step size and initial values are held as text while variables and parameters are flag
    ''' arrays; the arrays start as Nothing until sized.
    ''' </summary>
    Public Structure strSystem
        Dim variables() As Boolean
        Dim parameters() As Boolean
        Dim equation() As String
        Dim selected() As Boolean
        Dim t_start As String
        Dim t_end As String
        Dim init_variables() As String
        Dim init_parameters() As String
        Dim expression As String
        Dim exists As Boolean
        Dim comment As String
        Dim stepsize As String
        Dim expressionselected As Boolean
    End Structure

    ''' <summary>
    ''' Compares with Is, so a match means both combo boxes hold the very same item object, and two
    ''' empty selections also match. Returns the other window's number on a match, else 0, including
    ''' for inputs other than 1 or 2.
    ''' </summary>
    Private Function SameVariableIsUsedInPlotWindow(ByVal intInput As Integer) As Integer
        'intinput refers to plot number in which reference to variable selection can be found - 
        'if a variable is the same in both plot windows then return the answer here
        Select Case intInput
            Case 1
                If cboIndependentVariable1.SelectedItem Is cboIndependentVariable2.SelectedItem Then Return 2
                If cboIndependentVariable1.SelectedItem Is cboDependentVariable2.SelectedItem Then Return 2
                If cboDependentVariable1.SelectedItem Is cboIndependentVariable2.SelectedItem Then Return 2
                If cboDependentVariable1.SelectedItem Is cboDependentVariable2.SelectedItem Then Return 2
            Case 2
                If cboIndependentVariable2.SelectedItem Is cboIndependentVariable1.SelectedItem Then Return 1
                If cboIndependentVariable2.SelectedItem Is cboDependentVariable1.SelectedItem Then Return 1
                If cboDependentVariable2.SelectedItem Is cboIndependentVariable1.SelectedItem Then Return 1
                If cboDependentVariable2.SelectedItem Is cboDependentVariable1.SelectedItem Then Return 1
        End Select
        Return 0
    End Function
    Private Sub ClearOtherGraphics(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean)
        Dim intAnswer As Integer
        ' Select Case True runs only the first true branch, so when both flags are set only window
        ' 1 is tested.
        Select Case True
            Case blnInPlot1 'if a variable is selected in plot1
                'test variable in plot 1 for no. of times used
                intAnswer = SameVariableIsUsedInPlotWindow(1)
                If intAnswer > 0 Then
                    Select Case intAnswer
                        Case 2
                            ' The False, True pair follows the blnInPlot1/blnInPlot2 order, so
                            ' only window 2 is cleared and plotted with PlotType.Clear.
                            ClearGraphics(False, True)
                            Plot(frmPlot2.PlotType.Clear, False, True)
                    End Select
                End If
            Case blnInPlot2
                intAnswer = SameVariableIsUsedInPlotWindow(2)
                If intAnswer > 0 Then
                    Select Case intAnswer
                        Case 1
                            ' Here window 2 shares a selection with window 1, so window 1 is the
                            ' one cleared.
                            ClearGraphics(True, False)
                            Plot(frmPlot2.PlotType.Clear, True, False)
                    End Select
                End If
        End Select
    End Sub
    Private Sub DisableCloseButton()
        CloseButton.Disable(Me)
    End Sub
    Private Sub EnableCloseButton()
        CloseButton.Enable(Me)
    End Sub
    Private Sub PlaceControls()
        ' Right-aligns the label to pnlMain's right edge: with pnlMain at X=10, width 500 and a
        ' label 120 wide, X becomes 390; Y is unchanged.
        lblCoordinates.Location = New Point(pnlMain.Location.X + pnlMain.Width - lblCoordinates.Size.Width, lblCoordinates.Location.Y)
        lblTimeDirection.Location = New Point(pnlMain.Location.X + pnlMain.Width - lblTimeDirection.Size.Width, lblTimeDirection.Location.Y)
        ' Sits 45 pixels left of lblTimeDirection, so it must be placed after that label moves.
        lblTime.Location = New Point(lblTimeDirection.Location.X - 45, lblTimeDirection.Location.Y)
    End Sub
    Private Function TisAVariable(ByVal intWhichWindow As Integer) As Boolean
        Select Case intWhichWindow
            Case 1
                ' True when either axis index equals 6; a window number other than 1 or 2 returns
                ' without a value, giving the Boolean default False.
                If mintXIndex1 = 6 Or mintYIndex1 = 6 Then Return True Else Return False
            Case 2
                If mintXIndex2 = 6 Or mintYIndex2 = 6 Then Return True Else Return False
        End Select
    End Function
    Private Sub ShowContextMenuFunction()
        'add menu(s) to contextmenu1 of pboplot2
        If txtFt.Text.Length = 0 Then Exit Sub
        If TisAVariable(1) Then
            mnuPlotFt.Enabled = True
        Else
            mnuPlotFt.Enabled = False
        End If
        If TisAVariable(2) Then
            ShowContext2SubMenuItems(True, Me.mnuPlotFt.Text, pboPlot2)
        Else
            ShowContext2SubMenuItems(False, Me.mnuPlotFt.Text, pboPlot2)

        End If
    End Sub
    Private Sub HideContextMenuFunction()
        ' Runs whatever txtFt holds, turning off both windows' entries.
        Me.mnuPlotFt.Enabled = False
        ShowContext2SubMenuItems(False, Me.mnuPlotFt.Text, pboPlot2)
    End Sub
End Class
