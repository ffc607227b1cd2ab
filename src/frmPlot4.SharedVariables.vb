' Holds the shared enums and settings structure for the four-window plot form, plus handlers that
' keep the plot windows' context menus, group boxes and close button in step with the current
' options. Most handlers do nothing until mblnOKNow is True, so setup code can change controls
' without triggering refreshes or menu changes. ClearOtherGraphics asks
' SameVariableIsUsedInPlotWindow which other windows share an axis variable with a given window,
' then clears each of those windows. The remaining helpers test the current axis selections and
' rotate an image a quarter turn. These tests cover function-plot availability, the default layout
' and which window allows slope fields.
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Security.Permissions
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging


Partial Public Class frmPlot4
    Inherits System.Windows.Forms.Form
#Region " Global constants and variables for the class "
    Public Enum captureArea
        Form
        Screen
        Window
    End Enum

    ''' <summary>
    ''' Groups one system's plot settings, with numeric entries such as t_start, t_end, stepsize and
    ''' the initial points kept as text. The array fields are declared without a size, so they stay
    ''' Nothing until a ReDim or an assignment gives them storage.
    ''' </summary>
    Public Structure strSystem
        Public variables() As Boolean   'which variables are selected for plotting
        Public parameters() As Boolean 'which parameters are selected for plotting
        Public equation() As String   'labels for the equations for the variables
        Public selected() As Boolean  'selected equations
        Public t_start As String        'initial t for the solution curves
        Public t_end As String          'final t for the solution curves  
        Public init_variables() As String 'initial variables points, 3 points
        Public init_parameters() As String 'initial parameters points
        Public expression As String     'expression to be plotted when selected
        Public exists As Boolean        'whether expression exists
        Public comment As String
        Public stepsize As String

        Public expressionselected As Boolean  'selected expression
    End Structure

    ''' <summary>
    ''' Passed as the first argument of Plot; ClearOtherGraphics uses Clear to wipe a window.
    ''' </summary>
    Enum PlotType
        Clear
        Dot
        Solution
        Expression
        Slope
        DirectionField
        Labels
    End Enum
    Enum PlotTheDot
        Yes
        No
    End Enum
    Enum MyColor
        Violet
        Brown
    End Enum
    ''' <summary>
    ''' Members take the default values 0 to 4, so one is 0 rather than 1.
    ''' </summary>
    Enum WhichToPlot
        one
        two
        three
        four
        all
    End Enum
    Enum ZoomHow
        Inwards
        Outwards
    End Enum
    Enum RefreshType
        Refresh
        LabelsToFront
        ShowAll
    End Enum

#End Region

#Region "Context menuitem (right click dropdown menu structure) "
    ''' <summary>
    ''' Renaming takes two steps: a number is looked up from strMenu, then the item with that number
    ''' in pbo's context menu is renamed, so the lookup result decides which item changes.
    ''' </summary>
    Private Sub RenameContext2MenuItem(ByVal strMenu As String, ByVal pbo As PictureBox)
        Dim j As Integer
        j = IdentifyContextMenuNumber(strMenu)
        RenameContext2MenuItemByNumber(j, strMenu, pbo)

    End Sub

    ''' <summary>
    ''' Same two-step lookup and rename as above, but against the submenu items of pbo's context
    ''' menu.
    ''' </summary>
    Private Sub RenameContext2SubMenuItem(ByVal strMenu As String, ByVal pbo As PictureBox)
        Dim j As Integer
        j = IdentifyContextSubMenuNumber(strMenu)
        RenameContext2SubMenuItemByNumber(j, strMenu, pbo)

    End Sub
#End Region

#Region "Change Decimals"

    ''' <summary>
    ''' Ignored until mblnOKNow is set. Otherwise RefreshScreen is called four times, each call with
    ''' a different one of its last four flags set, so each of those areas is redrawn after the
    ''' decimal choice changes.
    ''' </summary>
    Private Sub cboDecimals_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDecimals.SelectedIndexChanged
        If mblnOKNow Then
            RefreshScreen(False, True, False, False, False)
            RefreshScreen(False, False, True, False, False)
            RefreshScreen(False, False, False, True, False)
            RefreshScreen(False, False, False, False, True)
        End If
    End Sub

#End Region

#Region "Show Group Boxes"
    ''' <summary>
    ''' A single flag switches the tab panel and both command group boxes together and shows or
    ''' hides the plot windows' context-menu items. The form's close button is then enabled or
    ''' disabled to match.
    ''' </summary>
    Private Sub ShowGroupBoxes(ByVal how As Boolean)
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
#End Region

#Region "Show context menu item"
    ''' <summary>
    ''' Order matters here. Every window's items are set first, and ShowContextMenu runs only when
    ''' showing. Window 2's items are then hidden last whenever cboUp is unchecked, which overrides
    ''' the show done a few lines earlier.
    ''' </summary>
    Private Sub ShowBothContextMenuItems(ByVal how As Boolean)
        ShowSingleContextMenuItems(how, pboPlot1)
        ShowSingleContextMenuItems(how, pboPlot2)
        ShowSingleContextMenuItems(how, pboPlot3)
        ShowSingleContextMenuItems(how, pboPlot4)
        If how Then ShowContextMenu()
        If cboUp.Checked = False Then ShowSingleContextMenuItems(False, pboPlot2)
    End Sub

    ''' <summary>
    ''' Does nothing before mblnOKNow is set. The picture box must have a ContextMenu attached,
    ''' because its MenuItems are read directly; only the menu's direct items are visited and each
    ''' gets the same visibility.
    ''' </summary>
    Private Sub ShowSingleContextMenuItems(ByVal how As Boolean, ByVal pboPlot As PictureBox)
        Dim z As MenuItem
        If mblnOKNow Then
            For Each z In pboPlot.ContextMenu.MenuItems
                z.Visible = how
            Next
        End If
    End Sub
#End Region

#Region "pboPlo"

    ''' <summary>
    ''' Fills intWhichVariable with the numbers of the other plot windows whose X or Y selection is
    ''' the same object as window intInput's X or Y selection. Each matching window takes one slot
    ''' even when several of its four pairings match, and the list ends at the first -1. Example: if
    ''' window 1's Y is window 3's X and nothing else matches, the result is {3, -1, -1, -1}. Items
    ''' are compared with Is, so two combos with nothing selected also count as a match.
    ''' </summary>
    Private Sub SameVariableIsUsedInPlotWindow(ByVal intInput As Integer, ByRef intWhichVariable() As Integer)
        Dim intCard As Integer
        ' The caller's array needs at least four elements; any slots past index 3 keep their old
        ' values.
        For intCard = 0 To 3  'the maximum number of same variables is 4 because we have 2 equations
            intWhichVariable(intCard) = -1
        Next
        intCard = 0
        Dim blnExitForLoop As Boolean  'an event occurs at which time we need to exit for loop
        blnExitForLoop = False
        ' Each case tests the other three windows in a fixed order. All four pairings for one
        ' window write the same number into the current slot, so no window is listed twice.
        Select Case intInput
            Case 1
                'comparing the variable in window 1 with each variable in window 2, 3, 4
                'the variables in window 1 is labeled X1, Y1
                'the second window is tab 1, Tab 2 is 3, Tab 3 is 3
                'first compare the same.
                If cboIndependentVariable1.SelectedItem Is cboIndependentVariable2.SelectedItem Then
                    intWhichVariable(intCard) = 2
                    blnExitForLoop = True
                End If
                If cboIndependentVariable1.SelectedItem Is cboDependentVariable2.SelectedItem Then
                    intWhichVariable(intCard) = 2
                    blnExitForLoop = True
                End If
                If cboDependentVariable1.SelectedItem Is cboIndependentVariable2.SelectedItem Then
                    intWhichVariable(intCard) = 2
                    blnExitForLoop = True
                End If
                If cboDependentVariable1.SelectedItem Is cboDependentVariable2.SelectedItem Then
                    intWhichVariable(intCard) = 2
                    blnExitForLoop = True
                End If
                ' The slot advances only after a window matched, so matches are packed from index
                ' 0 with no -1 gaps between them.
                If blnExitForLoop Then
                    intCard = intCard + 1
                    blnExitForLoop = False
                End If

                ' If window 2 did not match, intCard is still 0 and window 3's result goes into
                ' the first slot.
                If cboIndependentVariable1.SelectedItem Is cboIndependentVariable3.SelectedItem Then
                    intWhichVariable(intCard) = 3
                    blnExitForLoop = True
                End If
                If cboIndependentVariable1.SelectedItem Is cboDependentVariable3.SelectedItem Then
                    intWhichVariable(intCard) = 3
                    blnExitForLoop = True
                End If
                If cboDependentVariable1.SelectedItem Is cboIndependentVariable3.SelectedItem Then
                    intWhichVariable(intCard) = 3
                    blnExitForLoop = True
                End If
                If cboDependentVariable1.SelectedItem Is cboDependentVariable3.SelectedItem Then
                    intWhichVariable(intCard) = 3
                    blnExitForLoop = True
                End If
                If blnExitForLoop Then
                    intCard = intCard + 1
                    blnExitForLoop = False
                End If
                ' Window 4 is the last test in this case, so the slot is not advanced afterwards;
                ' the following slot still holds -1 and ends the list.
                If cboIndependentVariable1.SelectedItem Is cboIndependentVariable4.SelectedItem Then
                    intWhichVariable(intCard) = 4
                    blnExitForLoop = True
                End If
                If cboIndependentVariable1.SelectedItem Is cboDependentVariable4.SelectedItem Then
                    intWhichVariable(intCard) = 4
                    blnExitForLoop = True
                End If
                If cboDependentVariable1.SelectedItem Is cboIndependentVariable4.SelectedItem Then
                    intWhichVariable(intCard) = 4
                    blnExitForLoop = True
                End If
                If cboDependentVariable1.SelectedItem Is cboDependentVariable4.SelectedItem Then
                    intWhichVariable(intCard) = 4
                    blnExitForLoop = True
                End If
            Case 2
                'comparing the variable in window 2 with each variable in window 1, 3, 4
                'the variables in window 2 is labeled X2, Y2
                If cboIndependentVariable2.SelectedItem Is cboIndependentVariable1.SelectedItem Then
                    intWhichVariable(intCard) = 1
                    blnExitForLoop = True
                End If
                If cboIndependentVariable2.SelectedItem Is cboDependentVariable1.SelectedItem Then
                    intWhichVariable(intCard) = 1
                    blnExitForLoop = True
                End If
                If cboDependentVariable2.SelectedItem Is cboIndependentVariable1.SelectedItem Then
                    intWhichVariable(intCard) = 1
                    blnExitForLoop = True
                End If
                If cboDependentVariable2.SelectedItem Is cboDependentVariable1.SelectedItem Then
                    intWhichVariable(intCard) = 1
                    blnExitForLoop = True
                End If
                If blnExitForLoop Then
                    intCard = intCard + 1
                    blnExitForLoop = False
                End If

                If cboIndependentVariable2.SelectedItem Is cboIndependentVariable3.SelectedItem Then
                    intWhichVariable(intCard) = 3
                    blnExitForLoop = True
                End If
                If cboIndependentVariable2.SelectedItem Is cboDependentVariable3.SelectedItem Then
                    intWhichVariable(intCard) = 3
                    blnExitForLoop = True
                End If
                If cboDependentVariable2.SelectedItem Is cboIndependentVariable3.SelectedItem Then
                    intWhichVariable(intCard) = 3
                    blnExitForLoop = True
                End If
                If cboDependentVariable2.SelectedItem Is cboDependentVariable3.SelectedItem Then
                    intWhichVariable(intCard) = 3
                    blnExitForLoop = True
                End If
                If blnExitForLoop Then
                    intCard = intCard + 1
                    blnExitForLoop = False
                End If

                If cboIndependentVariable2.SelectedItem Is cboIndependentVariable4.SelectedItem Then
                    intWhichVariable(intCard) = 4
                    blnExitForLoop = True
                End If
                If cboIndependentVariable2.SelectedItem Is cboDependentVariable4.SelectedItem Then
                    intWhichVariable(intCard) = 4
                    blnExitForLoop = True
                End If
                If cboDependentVariable2.SelectedItem Is cboIndependentVariable4.SelectedItem Then
                    intWhichVariable(intCard) = 4
                    blnExitForLoop = True
                End If
                If cboDependentVariable2.SelectedItem Is cboDependentVariable4.SelectedItem Then
                    intWhichVariable(intCard) = 4
                    blnExitForLoop = True
                End If
                If blnExitForLoop Then
                    intCard = intCard + 1
                    blnExitForLoop = False
                End If
            ' Window 2 is tested before window 1 here, so when both match the list reads {2, 1,
            ' ...}.
            Case 3
                'comparing the variable in window 3 with each variable in window 2,1, 4
                'the variables in window 3 is labeled X3, Y3
                If cboIndependentVariable3.SelectedItem Is cboIndependentVariable2.SelectedItem Then
                    intWhichVariable(intCard) = 2
                    blnExitForLoop = True
                End If
                If cboIndependentVariable3.SelectedItem Is cboDependentVariable2.SelectedItem Then
                    intWhichVariable(intCard) = 2
                    blnExitForLoop = True
                End If
                If cboDependentVariable3.SelectedItem Is cboIndependentVariable2.SelectedItem Then
                    intWhichVariable(intCard) = 2
                    blnExitForLoop = True
                End If
                If cboDependentVariable3.SelectedItem Is cboDependentVariable2.SelectedItem Then
                    intWhichVariable(intCard) = 2
                    blnExitForLoop = True
                End If
                If blnExitForLoop Then
                    intCard = intCard + 1
                    blnExitForLoop = False
                End If

                If cboIndependentVariable3.SelectedItem Is cboIndependentVariable1.SelectedItem Then
                    intWhichVariable(intCard) = 1
                    blnExitForLoop = True
                End If
                If cboIndependentVariable3.SelectedItem Is cboDependentVariable1.SelectedItem Then
                    intWhichVariable(intCard) = 1
                    blnExitForLoop = True
                End If
                If cboDependentVariable3.SelectedItem Is cboIndependentVariable1.SelectedItem Then
                    intWhichVariable(intCard) = 1
                    blnExitForLoop = True
                End If
                If cboDependentVariable3.SelectedItem Is cboDependentVariable1.SelectedItem Then
                    intWhichVariable(intCard) = 1
                    blnExitForLoop = True
                End If
                If blnExitForLoop Then
                    intCard = intCard + 1
                    blnExitForLoop = False
                End If

                If cboIndependentVariable3.SelectedItem Is cboIndependentVariable4.SelectedItem Then
                    intWhichVariable(intCard) = 4
                    blnExitForLoop = True
                End If
                If cboIndependentVariable3.SelectedItem Is cboDependentVariable4.SelectedItem Then
                    intWhichVariable(intCard) = 4
                    blnExitForLoop = True
                End If
                If cboDependentVariable3.SelectedItem Is cboIndependentVariable4.SelectedItem Then
                    intWhichVariable(intCard) = 4
                    blnExitForLoop = True
                End If
                If cboDependentVariable3.SelectedItem Is cboDependentVariable4.SelectedItem Then
                    intWhichVariable(intCard) = 4
                    blnExitForLoop = True
                End If
            ' Windows are tested in the order 1, 3, 2, which is also the order they appear in the
            ' result.
            Case 4
                'comparing the variable in window 4 with each variable in window 2,3, 1
                'the variables in window 4 is labeled X4, Y4
                If cboIndependentVariable4.SelectedItem Is cboIndependentVariable1.SelectedItem Then
                    intWhichVariable(intCard) = 1
                    blnExitForLoop = True
                End If
                If cboIndependentVariable4.SelectedItem Is cboDependentVariable1.SelectedItem Then
                    intWhichVariable(intCard) = 1
                    blnExitForLoop = True
                End If
                If cboDependentVariable4.SelectedItem Is cboIndependentVariable1.SelectedItem Then
                    intWhichVariable(intCard) = 1
                    blnExitForLoop = True
                End If
                If cboDependentVariable4.SelectedItem Is cboDependentVariable1.SelectedItem Then
                    intWhichVariable(intCard) = 1
                    blnExitForLoop = True
                End If
                If blnExitForLoop Then
                    intCard = intCard + 1
                    blnExitForLoop = False
                End If

                If cboIndependentVariable4.SelectedItem Is cboIndependentVariable3.SelectedItem Then
                    intWhichVariable(intCard) = 3
                    blnExitForLoop = True
                End If
                If cboIndependentVariable4.SelectedItem Is cboDependentVariable3.SelectedItem Then
                    intWhichVariable(intCard) = 3
                    blnExitForLoop = True
                End If
                If cboDependentVariable4.SelectedItem Is cboIndependentVariable3.SelectedItem Then
                    intWhichVariable(intCard) = 3
                    blnExitForLoop = True
                End If
                If cboDependentVariable4.SelectedItem Is cboDependentVariable3.SelectedItem Then
                    intWhichVariable(intCard) = 3
                    blnExitForLoop = True
                End If
                If blnExitForLoop Then
                    intCard = intCard + 1
                    blnExitForLoop = False
                End If

                If cboIndependentVariable4.SelectedItem Is cboIndependentVariable2.SelectedItem Then
                    intWhichVariable(intCard) = 2
                    blnExitForLoop = True
                End If
                If cboIndependentVariable4.SelectedItem Is cboDependentVariable2.SelectedItem Then
                    intWhichVariable(intCard) = 2
                    blnExitForLoop = True
                End If
                If cboDependentVariable4.SelectedItem Is cboIndependentVariable2.SelectedItem Then
                    intWhichVariable(intCard) = 2
                    blnExitForLoop = True
                End If
                If cboDependentVariable4.SelectedItem Is cboDependentVariable2.SelectedItem Then
                    intWhichVariable(intCard) = 2
                    blnExitForLoop = True
                End If
                If blnExitForLoop Then
                    intCard = intCard + 1
                    blnExitForLoop = False
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Only the first True flag, in the order 1, 2, 3, 4, is acted on, because the branches form an
    ''' ElseIf chain. For each window sharing a variable, ClearGraphics runs first and then Plot
    ''' with PlotType.Clear, both flagged for just that window. Example: blnInPlot2 True with
    ''' variables shared by windows 1 and 4 gives {1, 4, -1, -1}. Windows 1 and 4 are then cleared,
    ''' and window 2 itself is left alone.
    ''' </summary>
    Private Sub ClearOtherGraphics(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean)
        Dim i As Integer
        ' Five elements (0 to 4) are allocated, but the loops below read only indices 0 to 3.
        Dim intWhichPlot(0 To 4) As Integer
        If blnInPlot1 = True Then
            SameVariableIsUsedInPlotWindow(1, intWhichPlot)  'i want to know which pic boxes contain the same variable as pboPLot1.  the result is in array with a max of 4
            For i = 0 To 3
                ' The first -1 marks the end of the packed list, so the loop stops there.
                If intWhichPlot(i) = -1 Then Exit For
                Select Case intWhichPlot(i)
                    Case 2
                        ClearGraphics(False, True, False, False)
                        Plot(PlotType.Clear, False, True, False, False)
                    Case 3
                        ClearGraphics(False, False, True, False)
                        Plot(PlotType.Clear, False, False, True, False)
                    Case 4
                        ClearGraphics(False, False, False, True)
                        Plot(PlotType.Clear, False, False, False, True)
                End Select
            Next
        ElseIf blnInPlot2 = True Then
            SameVariableIsUsedInPlotWindow(2, intWhichPlot)  'i want to know which pic boxes contain the same variable  The result is in array with a max of 4
            For i = 0 To 3
                If intWhichPlot(i) = -1 Then Exit For
                Select Case intWhichPlot(i)
                    Case 1
                        ClearGraphics(True, False, False, False)
                        Plot(PlotType.Clear, True, False, False, False)
                    Case 3
                        ClearGraphics(False, False, True, False)
                        Plot(PlotType.Clear, False, False, True, False)
                    Case 4
                        ClearGraphics(False, False, False, True)
                        Plot(PlotType.Clear, False, False, False, True)
                End Select
            Next

        ElseIf blnInPlot3 = True Then
            SameVariableIsUsedInPlotWindow(3, intWhichPlot) 'i want to know which pic boxes contain the same variable
            For i = 0 To 3
                If intWhichPlot(i) = -1 Then Exit For
                Select Case intWhichPlot(i)
                    Case 1
                        ClearGraphics(True, False, False, False)
                        Plot(PlotType.Clear, True, False, False, False)
                    Case 2
                        ClearGraphics(False, True, False, False)
                        Plot(PlotType.Clear, False, True, False, False)
                    Case 4
                        ClearGraphics(False, False, False, True)
                        Plot(PlotType.Clear, False, False, False, True)
                End Select
            Next
        ElseIf blnInPlot4 = True Then
            SameVariableIsUsedInPlotWindow(4, intWhichPlot)  'i want to know which pic boxes contain the same variable
            For i = 0 To 3
                If intWhichPlot(i) = -1 Then Exit For
                Select Case intWhichPlot(i)
                    Case 1
                        ClearGraphics(True, False, False, False)
                        Plot(PlotType.Clear, True, False, False, False)
                    Case 3
                        ClearGraphics(False, False, True, False)
                        Plot(PlotType.Clear, False, False, True, False)
                    Case 2
                        ClearGraphics(False, True, False, False)
                        Plot(PlotType.Clear, False, True, False, False)
                End Select
            Next
        End If
    End Sub
#End Region

#Region "Close button"

    ''' <summary>
    ''' Delegates to CloseButton with this form; ShowGroupBoxes calls it when the controls are
    ''' disabled.
    ''' </summary>
    Private Sub DisableCloseButton()
        CloseButton.Disable(Me)
    End Sub

    Private Sub EnableCloseButton()
        CloseButton.Enable(Me)
    End Sub

#End Region

#Region "Context menuitem (right click dropdown menu structure)"

    ''' <summary>
    ''' Returns True when window intWhichWindow has index 6 selected on its X or its Y axis, read
    ''' from that window's mintXIndex and mintYIndex fields. A window number outside 1 to 4 matches
    ''' no case, so the function returns False, the default for Boolean.
    ''' </summary>
    Private Function TisAVariable(ByVal intWhichWindow As Integer) As Boolean
        Select Case intWhichWindow
            Case 1
                If mintXIndex1 = 6 Or mintYIndex1 = 6 Then
                    Return True
                Else
                    Return False
                End If
            Case 2
                If mintXIndex2 = 6 Or mintYIndex2 = 6 Then
                    Return True
                Else
                    Return False
                End If
            Case 3
                If mintXIndex3 = 6 Or mintYIndex3 = 6 Then
                    Return True
                Else
                    Return False
                End If
            Case 4
                If mintXIndex4 = 6 Or mintYIndex4 = 6 Then
                    Return True
                Else
                    Return False
                End If
        End Select
    End Function

    ''' <summary>
    ''' Acts only when txtFt holds text, because the nonzero length converts to True and an empty
    ''' box leaves every menu state as it was. Window 1's function item is enabled directly through
    ''' mnuPlotFt. For windows 2 to 4, the submenu item matching mnuPlotFt's text is shown or hidden
    ''' according to TisAVariable for that window.
    ''' </summary>
    Private Sub ShowContextMenuFunction()
        If txtFt.Text.Length Then
            'plot function 1
            If TisAVariable(1) Then
                mnuPlotFt.Enabled = True
            Else
                mnuPlotFt.Enabled = False
            End If
            'plot function 2
            If TisAVariable(2) Then
                ShowContext2SubMenuItems(True, mnuPlotFt.Text, pboPlot2)
            Else
                ShowContext2SubMenuItems(False, mnuPlotFt.Text, pboPlot2)
            End If
            'plot function 3
            If TisAVariable(3) Then
                ShowContext2SubMenuItems(True, mnuPlotFt.Text, pboPlot3)
            Else
                ShowContext2SubMenuItems(False, mnuPlotFt.Text, pboPlot3)
            End If
            'plot function 4
            If TisAVariable(4) Then
                ShowContext2SubMenuItems(True, mnuPlotFt.Text, pboPlot4)
            Else
                ShowContext2SubMenuItems(False, mnuPlotFt.Text, pboPlot4)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns the function-plot item off for all four windows, regardless of txtFt or the axis
    ''' selections.
    ''' </summary>
    Private Sub HideContextMenuFunction()
        mnuPlotFt.Enabled = False
        'plot function 2
        ShowContext2SubMenuItems(False, mnuPlotFt.Text, pboPlot2)
        'plot function 3
        ShowContext2SubMenuItems(False, mnuPlotFt.Text, pboPlot3)
        'plot function 4
        ShowContext2SubMenuItems(False, mnuPlotFt.Text, pboPlot4)
    End Sub

#End Region


    ''' <summary>
    ''' Reacts only after mblnOKNow is set. The box can change only while window 2's dependent
    ''' variable is the item "t", compared by reference with Is. Otherwise the box is forced back to
    ''' checked; this raises the handler once more, which finds it already checked, so no further
    ''' event follows.
    ''' </summary>
    Private Sub cboUp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboUp.CheckedChanged
        If mblnOKNow Then
            If cboDependentVariable2.SelectedItem Is "t" Then
                If cboUp.Checked Then
                    ShowSingleContextMenuItems(True, pboPlot2)
                    ' LabelGenerate.mblnUP mirrors the box, and the refresh below uses
                    ' RefreshScreen's third flag in either case.
                    LabelGenerate.mblnUP = True
                Else
                    ShowSingleContextMenuItems(False, pboPlot2)
                    LabelGenerate.mblnUP = False
                End If
                RefreshScreen(False, False, True, False, False)
            Else
                cboUp.Checked = True
            End If
        End If
    End Sub
    Private Sub pboPlot2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pboPlot2.Click

    End Sub


#Region "To do lists"


    ''' <summary>
    ''' Rotates picIn a quarter turn clockwise into a new bitmap returned through picOut, so the
    ''' width and height swap. Source pixel (x, y) lands at (H - y - 1, x). Example: in a 3-wide,
    ''' 2-high image, (0, 0) goes to (1, 0), the top-right of the new 2-wide, 3-high image. Likewise
    ''' (2, 1) goes to (0, 2), the bottom-left. picIn is only read, and the caller owns picOut.
    ''' </summary>
    Private Sub RotateQuarterTurn(ByVal picIn As System.Drawing.Image, ByRef picOut As System.Drawing.Image)
        Dim bm As Bitmap

        ' Make a bitmap to display the new image.
        bm = New Bitmap(picIn)

        ' Make a bitmap for the result.
        Dim W As Integer = bm.Width
        Dim H As Integer = bm.Height
        Dim bm2 As New Bitmap(H, W)

        ' Transfer the pixels.
        Dim x As Integer
        Dim y As Integer

        ' Every pixel is copied with GetPixel and SetPixel, so the running time grows with the
        ' pixel count.
        For x = 0 To W - 1
            For y = 0 To H - 1
                bm2.SetPixel(H - y - 1, x, bm.GetPixel(x, y))
            Next y
        Next x
        ' Only the working copy is released; bm2 is not disposed because it becomes the output.
        bm.Dispose()

        picOut = bm2

    End Sub

    ''' <summary>
    ''' True only when all eight axis combo boxes sit at one fixed set of indices and cboUp is
    ''' unchecked. And evaluates every comparison, and any other selection, including -1 for an
    ''' empty combo, gives False.
    ''' </summary>
    Private Function DefaultConfiguration() As Boolean
        If cboDependentVariable1.SelectedIndex = 2 And cboIndependentVariable1.SelectedIndex = 1 And _
        cboDependentVariable2.SelectedIndex = 0 And cboIndependentVariable2.SelectedIndex = 1 And _
          cboDependentVariable3.SelectedIndex = 2 And cboIndependentVariable3.SelectedIndex = 0 And _
         cboDependentVariable4.SelectedIndex = 1 And cboIndependentVariable4.SelectedIndex = 0 And cboUp.Checked = False Then
            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Returns the first window, tried in the order 1, 4, 3, 2, that
    ''' CheckToAllowSlopeAndDirectionField accepts, or -1 when none does. When several windows
    ''' qualify, the earlier one in that order wins.
    ''' </summary>
    Private Function PhasePlaneWindow() As Integer
        'this sub is called if dependent1 or dependent2 is t
        If CheckToAllowSlopeAndDirectionField(1) Then Return 1
        If CheckToAllowSlopeAndDirectionField(4) Then Return 4
        If CheckToAllowSlopeAndDirectionField(3) Then Return 3
        If CheckToAllowSlopeAndDirectionField(2) Then Return 2
        Return -1
    End Function

#End Region

End Class
