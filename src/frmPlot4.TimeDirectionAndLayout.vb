Option Strict On

Imports System
Imports System.Drawing
Imports System.Drawing.Graphics
Imports System.ComponentModel
Imports System.Threading

Partial Public Class frmPlot4
    Inherits System.Windows.Forms.Form

#Region " Past Code (duplicated) "
    ' From Frmplot3
    Private Sub Translate(ByVal blnInPlot1 As Boolean, ByVal blnInPlot2 As Boolean, ByVal blnInPlot3 As Boolean, ByVal blnInPlot4 As Boolean) ' MOVE

        ' Number of decimals passed to FormatNumber. The padding it adds is removed again by
        ' StripTrailingZeros.
        Dim intX As Integer = 8 ' Precision 

        Dim Dx As Single ' In world coordinates
        Dim Dy As Single ' In world coordinates
        Dim X0 As Single ' Pixel coordinates
        Dim Y0 As Single ' Pixel coordinates

        Dim Xn0 As TextBox = New TextBox
        Dim Xnmax As TextBox = New TextBox
        Dim Yn0 As TextBox = New TextBox
        Dim Ynmax As TextBox = New TextBox

        Dim dblXNow As String
        Dim dblYNow As String
        Dim dblXMax As String
        Dim dblYMax As String

        ' Select Case True takes the first flag that is set. The MouseEnter handlers keep exactly
        ' one of the four flags true.
        Select Case True
            Case blnInPlot1
                Xn0 = mtxt_XMin1
                Xnmax = mtxt_XMax1
                Yn0 = mtxt_YMin1
                Ynmax = mtxt_YMax1
            Case blnInPlot2
                Xn0 = mtxt_XMin2
                Xnmax = mtxt_XMax2
                Yn0 = mtxt_YMin2
                Ynmax = mtxt_YMax2
            Case blnInPlot3
                Xn0 = mtxt_XMin3
                Xnmax = mtxt_XMax3
                Yn0 = mtxt_YMin3
                Ynmax = mtxt_YMax3
            Case blnInPlot4
                Xn0 = mtxt_XMin4
                Xnmax = mtxt_XMax4
                Yn0 = mtxt_YMin4
                Ynmax = mtxt_YMax4
            Case Else
                MsgBox("Problem in Translate")
        End Select

        ' All four boxes are validated before anything is pushed or changed. One bad entry leaves
        ' the range and the stack untouched.
        If Not (frmSystems.ValidNumber(Xn0.Text, dblXNow)) Then ShowMessage("Invalid entry") : Exit Sub
        If Not (frmSystems.ValidNumber(Xnmax.Text, dblXMax)) Then ShowMessage("Invalid entry") : Exit Sub
        If Not (frmSystems.ValidNumber(Yn0.Text, dblYNow)) Then ShowMessage("Invalid entry") : Exit Sub
        If Not (frmSystems.ValidNumber(Ynmax.Text, dblYMax)) Then ShowMessage("Invalid entry") : Exit Sub

        Select Case True

            Case blnInPlot1

                ' Pushes the range before it is overwritten below, so the stack always holds the
                ' pre-pan values. It must stay ahead of the text assignments.
                AddToStack1(Xn0.Text, Xnmax.Text, Yn0.Text, Ynmax.Text)
                ConvertWorldToPixels(CType(mstrXMouseCoordinate1, Double), CType(mstrYMouseCoordinate1, Double), X0, Y0, global_XMin1, global_XMax1, global_YMin1, global_YMax1)

            Case blnInPlot2

                AddToStack2(Xn0.Text, Xnmax.Text, Yn0.Text, Ynmax.Text)
                ConvertWorldToPixels(CType(mstrXMouseCoordinate2, Double), CType(mstrYMouseCoordinate2, Double), X0, Y0, global_XMin2, global_XMax2, global_YMin2, global_YMax2)

            Case blnInPlot3

                AddToStack3(Xn0.Text, Xnmax.Text, Yn0.Text, Ynmax.Text)
                ConvertWorldToPixels(CType(mstrXMouseCoordinate3, Double), CType(mstrYMouseCoordinate3, Double), X0, Y0, global_XMin3, global_XMax3, global_YMin3, global_YMax3)

            Case blnInPlot4

                AddToStack4(Xn0.Text, Xnmax.Text, Yn0.Text, Ynmax.Text)
                ConvertWorldToPixels(CType(mstrXMouseCoordinate4, Double), CType(mstrYMouseCoordinate4, Double), X0, Y0, global_XMin4, global_XMax4, global_YMin4, global_YMax4)

        End Select

        ' Converts the clicked pixel to world coordinates: XMin + (XMax - XMin) * X0 / width. For
        ' a range of 0 to 10 on a 200 pixel wide plot, a click at X0 = 50 gives Dx = 2.5.
        Dx = CType((CType(dblXMax, Double) - CType(dblXNow, Double)) * X0 / mintPlotWidth + CType(dblXNow, Double), Single) ' Dx is in world coordinates
        ' Pixel Y grows downward, so Y is measured down from YMax. For a range of 0 to 10 on a 100
        ' pixel high plot, a click at Y0 = 25 gives Dy = 7.5.
        Dy = CType(-(CType(dblYMax, Double) - CType(dblYNow, Double)) * Y0 / mintPlotHeight + CType(dblYMax, Double), Single)
        Dim dblY0 As Double
        Dim dblX0 As Double
        ' Centre of the current range, from the validated strings rather than from the XMin/YMax
        ' fields.
        dblY0 = (CType(dblYMax, Double) + CType(dblYNow, Double)) * 0.5
        dblX0 = (CType(dblXMax, Double) + CType(dblXNow, Double)) * 0.5

        ' Shifts both ends by (clicked point - old centre), so the clicked point becomes the new
        ' centre and the width of the range is kept. A range of 0 to 10 clicked at 2.5 becomes
        ' -2.5 to 7.5.
        Xn0.Text = FormatNumber((CType(dblXNow, Double) + Dx - dblX0).ToString, intX, , , TriState.False)
        Xnmax.Text = FormatNumber((CType(dblXMax, Double) + Dx - dblX0).ToString, intX, , , TriState.False)

        Yn0.Text = FormatNumber((CType(dblYNow, Double) + Dy - dblY0).ToString, intX, , , TriState.False)
        Ynmax.Text = FormatNumber((CType(dblYMax, Double) + Dy - dblY0).ToString, intX, , , TriState.False)

        Xn0.Text = StripTrailingZeros(Xn0.Text)
        Xnmax.Text = StripTrailingZeros(Xnmax.Text)
        Yn0.Text = StripTrailingZeros(Yn0.Text)
        Ynmax.Text = StripTrailingZeros(Ynmax.Text)

        ' Runs only after all four boxes hold the new text, so it sees the panned range.
        UpdateXYMaxAndMin()

        ClearGraphics(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
        Plot(PlotType.Clear, blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)
        ClearOtherGraphics(blnInPlot1, blnInPlot2, blnInPlot3, blnInPlot4)

        ' Puts the cursor back on the plot that was panned.
        Select Case True
            Case blnInPlot1
                MoveCursorToControl(pboPlot1)
            Case blnInPlot2
                MoveCursorToControl(pboPlot2)
            Case blnInPlot3
                MoveCursorToControl(pboPlot3)
            Case blnInPlot4
                MoveCursorToControl(pboPlot4)
        End Select

    End Sub

#Region " Forward and Back Fonts "
    Private Sub GetForwardAndBackFonts()

        ' Check to see if the two arrows that we need are available,
        ' if they are then list them on the label.  Then when someone wants
        ' to change the direction then there is no confusion.  
        ' Problem is not all will have this font so label needs to be different
        ' from colour font to give same information

        Dim fontFamily As System.Drawing.FontFamily
        Dim InstalledFonts As New System.Drawing.Text.InstalledFontCollection
        Dim f As Integer
        ' Get the array of Fonts.
        Dim arrayFamilies() As System.Drawing.FontFamily = InstalledFonts.Families()

        ' The LENGTH property of the array holds the number of font families.

        For f = 0 To arrayFamilies.Length - 1

            fontFamily = arrayFamilies(f)
            ' Once Wingdings 3 is found, the loop exits with its letters. Until then every
            ' non-matching family resets the plain-character fallback, so the fallback survives
            ' when the font is absent.
            If fontFamily.Name = "Wingdings 3" Then

                ' The label font changes only in this branch. The letters set below are meant to
                ' be shown in this font.
                lblTimeDirection.Font = New Font("Wingdings 3", 9.75F, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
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

        Dim dblTo As String
        Dim dblT1 As String
        If Not (frmSystems.ValidNumber(txtT0.Text, dblTo)) Then Exit Sub
        If Not (frmSystems.ValidNumber(txtT1.Text, dblT1)) Then Exit Sub

        ' Equal times fall to the Backwards branch. If either time is invalid, the labels are left
        ' as they were.
        If CType(dblTo, Double) < CType(dblT1, Double) Then

            lblTimeDirection.Text = mstrForward
            btnBackwards.Text = "&Backwards"
            btnBackwards1.Text = "&Backwards"
            mnuBackwards.Text = "&Backwards"
            ' Reads mnuBackwards.Text, so it must come after that text is set. Only the pboPlot2
            ' context menu is renamed.
            RenameContext2MenuItem(mnuBackwards.Text, pboPlot2)

        Else

            lblTimeDirection.Text = mstrBackward
            btnBackwards.Text = "&Forwards"
            btnBackwards1.Text = "&Forwards"
            mnuBackwards.Text = "&Forwards"
            RenameContext2MenuItem(mnuBackwards.Text, pboPlot2)

        End If

    End Sub
#End Region

    Private Sub mnuSelectAndPlotBothWays_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectAndPlotBothWays.Click
        SelectAndPlotBothWays(mblnInPlot1, mblnInPlot2, mblnInPlot3, mblnInPlot4)
    End Sub

#Region " Progress Bar "

    Private Sub SmoothProgressBar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SmoothProgressBar1.Click
    End Sub
    Private Sub btnAbort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbort.Click
        ' If we want to change the global variables from here and return them to the TrajectorySimulation then
        ' we can.

        mblnCancelCalculating = True
        ' Only raises the cancel flag and hides the button. Nothing is stopped here.
        btnAbort.Visible = False

    End Sub
    Private Sub ShowProgressBar(ByVal intMaximum As Integer)

        SmoothProgressBar1.Visible = True

        SmoothProgressBar1.Minimum = 0
        ' Leaves one step of headroom: intMaximum = 100 gives a range of 0 to 101, so 101 calls to
        ' PerformStep stay in range.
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

    ' Lack of attention to correct code on part of VB designers with respect to Initialize Components
    ' means that we have to write handlers with same name in each partial section
    Private Sub btnTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTransfer.Click
        ChangeTMaxIfT1Changed()
    End Sub
    Private Sub btnTransfer1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTransfer1.Click
        ' One call per plot, each with exactly one flag set.
        ChangeT1IfTMaxChanged(True, False, False, False)
        ChangeT1IfTMaxChanged(False, True, False, False)
        ChangeT1IfTMaxChanged(False, False, True, False)
        ChangeT1IfTMaxChanged(False, False, False, True)
    End Sub
#End Region

#Region "Form events"

    Private Sub pboPlot_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pboPlot1.MouseLeave, pboPlot2.MouseLeave
        lblCoordinates.Hide()
    End Sub
    Private Sub pboPlot_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pboPlot1.MouseEnter
        ' Each MouseEnter sets exactly one plot flag, which Translate and SelectAndPlotBothWays
        ' use to pick the plot.
        mblnInPlot1 = True
        mblnInPlot2 = False
        mblnInPlot3 = False
        mblnInPlot4 = False
        lblCoordinates.Show()
    End Sub
    Private Sub pboPlot2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pboPlot2.MouseEnter
        mblnInPlot1 = False
        mblnInPlot2 = True
        mblnInPlot3 = False
        mblnInPlot4 = False
        lblCoordinates.Show()
    End Sub
    Private Sub pboPlot3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pboPlot3.MouseEnter
        mblnInPlot1 = False
        mblnInPlot2 = False
        mblnInPlot3 = True
        mblnInPlot4 = False
        lblCoordinates.Show()
    End Sub
    Private Sub pboPlot4_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pboPlot4.MouseEnter
        mblnInPlot1 = False
        mblnInPlot2 = False
        mblnInPlot3 = False
        mblnInPlot4 = True
        lblCoordinates.Show()
    End Sub
    Private Sub chkFont_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFont.CheckedChanged

        If chkFont.Checked Then

            lblCoordinates.Font = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))

        Else

            lblCoordinates.Font = New Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

        End If

    End Sub
    Protected Overrides Sub OnClosing(ByVal e As CancelEventArgs) ' From Closing
        ' Here We reset variables in other forms. We
        ' do not want to change a variable in this form and then return it to another form.

        mblnCancelCalculating = True

        If btnAbort.Visible Then
            ' Dont kill the thread, make a switch
        End If
        ' The flag is set before the window goes, so a running calculation sees the cancel whether
        ' or not the abort button was showing.
        btnAbort.Visible = False

        ' Restores the buttons, menus and numerical group on frmSystems that stay hidden or
        ' disabled while this form is open.
        HideControls.ShowButtons(frmSystems.mbtnPlot1, frmSystems.mbtnPlot2)
        HideControls.ShowMenus(frmSystems.mmnu1, frmSystems.mmnu2)
        frmSystems.mgrpNumericalOperations.Enabled = True

    End Sub

    Private Sub pnlMain_Layout(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles pnlMain.Layout
        ' Resize the plot boxes

        pnlBottom.Height = CType(pnlMain.Height / 2, Integer)
        pnlBottom.Width = pnlMain.Width
        pnlTop.Width = pnlMain.Width
        ' CType rounds half to even: a width of 301 gives 150 and 303 gives 152.
        pnlPlot3.Width = CType(pnlTop.Width / 2, Integer)
        pnlPlot1.Width = CType(pnlTop.Width / 2, Integer)
        pnlPlot2.Width = CType(pnlBottom.Width / 2, Integer)
        pnlPlot4.Width = CType(pnlBottom.Width / 2, Integer)

        ' The plot size is cached here for Translate and for label drawing. The width comes from
        ' pnlPlot3, which is half of the panel width.
        mintPlotHeight = pboPlot2.Height
        mintPlotWidth = pnlPlot3.Width

    End Sub

#End Region

#Region "Picture Box"

    Private Sub RepaintPictureBoxes(ByVal how As RefreshType)
    
        ' Temporary for porting
        Dim G1 As System.Drawing.Graphics
        Dim G2 As System.Drawing.Graphics
        Dim G3 As System.Drawing.Graphics
        Dim G4 As System.Drawing.Graphics
        Dim fmt As StringFormat

        fmt = New StringFormat

        fmt.FormatFlags = StringFormatFlags.DirectionVertical

        ' Refresh the picture boxes
        If how = RefreshType.Refresh Or how = RefreshType.ShowAll Then ' PicBox paints its own backcolour See Note of 
            '(1) at bottom of form
            pnlPlot2.Refresh() 'Ensure everything behind the views is painted
        End If

        ' : The repaint occurs in the following sequence, WM_ERASEGROUND, WM_PAINT
        ' so in order that the backcolor of the picbox(s) is drawn before the
        ' labels I have first erased the background

        Dim str1Upper As String = "Top left 1"
        Dim str1Lower As String = "Bottom Right 1"
        Dim str2Upper As String = "Top left 2"
        Dim str2Lower As String = "Bottom Right 2"
        Dim fntFont As Font = Me.Font

        G1 = pboPlot1.CreateGraphics
        G2 = pboPlot2.CreateGraphics
        G3 = pboPlot3.CreateGraphics
        G4 = pboPlot4.CreateGraphics

        If how = RefreshType.ShowAll Then
            G2.Clear(pboPlot2.BackColor)
            G3.Clear(pboPlot3.BackColor)
            G4.Clear(pboPlot4.BackColor)
        End If

        ' Plots 2 and 4 sit in the bottom panel, so a 2 pixel line at y = 1 marks the boundary
        ' with the top row. ShowAll clears only plots 2 to 4 before drawing it.
        Using penBorder As New System.Drawing.Pen(System.Drawing.Color.Black, 2)
            G2.DrawLine(penBorder, 0, 1, mintPlotWidth, 1)
            G4.DrawLine(penBorder, 0, 1, mintPlotWidth, 1)
        End Using

        G1.Dispose()
        G2.Dispose()
        G3.Dispose()
        G4.Dispose()

    End Sub
    Private Sub AddLabels(ByVal G1 As Graphics, ByVal G2 As Graphics, ByVal G3 As Graphics, ByVal G4 As Graphics)

        ' Draw the Axes and number them
        Dim str As String

        ' Axes along top
        str = LabelGenerate.ConstructLabelString(global_XMin1, global_XMax1, cboIndependentVariable1.SelectedItem.ToString, cboDecimals.SelectedIndex + 1)
        ' A cboDecimals index of 0 means one decimal place. Every variable combo must have a
        ' selected item here.
        LabelGenerate.DrawTextLowerMiddle(G1, str, mintPlotWidth, mintPlotHeight)
        str = LabelGenerate.ConstructLabelString(global_YMin1, global_YMax1, cboDependentVariable1.SelectedItem.ToString, cboDecimals.SelectedIndex + 1)
        LabelGenerate.DrawTextLeftMiddleUp(G1, str, mintPlotHeight)

        ' Axes going up
        str = LabelGenerate.ConstructLabelString(global_XMin2, global_XMax2, cboIndependentVariable2.SelectedItem.ToString, cboDecimals.SelectedIndex + 1)
        LabelGenerate.DrawTextLowerMiddle(G2, str, mintPlotWidth, mintPlotHeight)
        str = LabelGenerate.ConstructLabelString(global_YMin2, global_YMax2, cboDependentVariable2.SelectedItem.ToString, cboDecimals.SelectedIndex + 1)
        ' Only plot 2 can draw its Y label downward, depending on LabelGenerate.mblnUP.
        If LabelGenerate.mblnUP Then
            LabelGenerate.DrawTextLeftMiddleUp(G2, str, mintPlotHeight)
        Else
            LabelGenerate.DrawTextLeftMiddleDown(G2, str, mintPlotHeight)
        End If

        ' Axes going down
        str = LabelGenerate.ConstructLabelString(global_XMin3, global_XMax3, cboIndependentVariable3.SelectedItem.ToString, cboDecimals.SelectedIndex + 1)
        LabelGenerate.DrawTextLowerMiddle(G3, str, mintPlotWidth, mintPlotHeight)
        str = LabelGenerate.ConstructLabelString(global_YMin3, global_YMax3, cboDependentVariable3.SelectedItem.ToString, cboDecimals.SelectedIndex + 1)
        LabelGenerate.DrawTextLeftMiddleUp(G3, str, mintPlotHeight)

        ' Axes going down
        str = LabelGenerate.ConstructLabelString(global_XMin4, global_XMax4, cboIndependentVariable4.SelectedItem.ToString, cboDecimals.SelectedIndex + 1)
        LabelGenerate.DrawTextLowerMiddle(G4, str, mintPlotWidth, mintPlotHeight)
        str = LabelGenerate.ConstructLabelString(global_YMin4, global_YMax4, cboDependentVariable4.SelectedItem.ToString, cboDecimals.SelectedIndex + 1)
        LabelGenerate.DrawTextLeftMiddleUp(G4, str, mintPlotHeight)

    End Sub
#End Region

#Region "Form menus"
    Private Sub NameMenuItems()

        btnMultipleSolutionsH.Text = Names.mstrBtnHorizontal
        btnMultipleSolutions.Text = Names.mstrBtnVertical

        mnuMultipleSolutionsH.Text = Names.mstrMnuHorizontal
        mnuMultipleSolutions.Text = Names.mstrMnuVertical

    End Sub
#End Region

#Region "Context Menu"

    Private Sub CloneContextMenu()

        ' Idea of cloning the contextmenu abandoned since clone must be set by user events
        '(I suspect that our design time contextmenu needs reprogramming, and we may do so in the near future)

        Dim i As Integer
        Dim Con As New ContextMenu
        Dim Con2 As New ContextMenu
        Dim Con3 As New ContextMenu

        i = 0
        ' Each plot gets its own copies, because a MenuItem can belong to only one menu. pboPlot1
        ' is not given a clone here.
        For Each m As MenuItem In ContextMenu1.MenuItems
            Con.MenuItems.Add(m.CloneMenu)
            Con2.MenuItems.Add(m.CloneMenu)
            Con3.MenuItems.Add(m.CloneMenu)
            i += 1
        Next

        pboPlot2.ContextMenu = Con
        pboPlot3.ContextMenu = Con2
        pboPlot4.ContextMenu = Con3
    End Sub

    Private Sub UpdateContextMenu() ' Disables menu items which are foreign to type of graph 


        ' The two menu item need to be identical - 
        ' Watch out if you write new code which changes the names of menu items 

        ' First, search through the context menu, if a main menu item has been disabled to
        ' reflect that the current plot is in 2 dimensions or 3 dimensions, then we have to
        ' disable them from the context menu as well. On clicking the disabled
        ' item in the context menu, we check the main menu item and find it enabled! (Due to closing the
        ' contextmenu then the main menu)

        Dim i As Integer
        Dim j As Integer
        Dim arrMenu() As String
        Dim Con As New ContextMenu
        Dim m As MenuItem
        i = 0
        ' Determine how many items you need to disable

        ReDim arrMenu(Me.ContextMenu1.MenuItems.Count)

        For Each m In ContextMenu1.MenuItems
            If Not m.Enabled Then
                arrMenu(i) = m.Text
                i += 1
            End If
        Next

        ' If nothing is disabled, j = -1 and the loops below do not run.
        j = i - 1

        For i = 0 To j
            For Each m In pboPlot2.ContextMenu.MenuItems
                ' Items are matched by text. Renaming an item in one menu but not in the clones
                ' breaks the match, and this code only disables items, never enables them again.
                If m.Text = arrMenu(i) Then m.Enabled = False
            Next
        Next
        For i = 0 To j
            For Each m In pboPlot3.ContextMenu.MenuItems
                If m.Text = arrMenu(i) Then m.Enabled = False
            Next
        Next
        For i = 0 To j
            For Each m In pboPlot4.ContextMenu.MenuItems
                If m.Text = arrMenu(i) Then m.Enabled = False
            Next
        Next

        ' Foreach submenu, if disabled then disable the same submenu item in the context menu

        i = 0
        ' Determine how many items you need to disable
        ReDim arrMenu(CType(Me.mnuCommands.MenuItems.Count, Integer))
        For Each m In mnuCommands.MenuItems

            If Not m.Enabled Then
                arrMenu(i) = m.Text
                i += 1
            End If
        Next
        j = i - 1


        For i = 0 To j
            ' Assumes the first context menu item is the submenu that mirrors mnuCommands, in
            ' every clone.
            For Each m In pboPlot2.ContextMenu.MenuItems(0).MenuItems ' First submenu
                If m.Text = arrMenu(i) Then m.Enabled = False
            Next
        Next
        For i = 0 To j
            For Each m In pboPlot3.ContextMenu.MenuItems(0).MenuItems ' First submenu
                If m.Text = arrMenu(i) Then m.Enabled = False
            Next
        Next
        For i = 0 To j
            For Each m In pboPlot4.ContextMenu.MenuItems(0).MenuItems ' First submenu
                If m.Text = arrMenu(i) Then m.Enabled = False
            Next
        Next

        ShowContextMenuFunction() ' From mnus.vb

    End Sub

    Private Sub ShowContext2MenuItems(ByVal How As Boolean, ByVal strMenu As String, ByVal pbo As PictureBox)

        Dim m As MenuItem
        For Each m In pbo.ContextMenu.MenuItems

            ' Only the first item with a matching text is changed.
            If m.Text = strMenu Then
                m.Enabled = How
                Exit Sub
            End If

        Next

    End Sub
    Private Sub ShowContext2SubMenuItems(ByVal How As Boolean, ByVal strMenu As String, ByVal pbo As PictureBox)

        Dim m As MenuItem
        For Each m In pbo.ContextMenu.MenuItems(0).MenuItems

            If m.Text = strMenu Then
                m.Enabled = How
                Exit Sub
            End If

        Next

    End Sub
    Private Function IdentifyContextMenuNumber(ByVal strMenu As String) As Integer

        Dim i As Integer
        Dim Con As New ContextMenu
        Dim m As MenuItem
        i = 0

        For Each m In ContextMenu1.MenuItems
            If m.Text = strMenu Then
                Return i
            End If
            i += 1
        Next

        ' -1 means not found. Passed to the rename-by-number methods, it changes nothing, because
        ' the index never equals -1.
        Return -1
    End Function
    Private Function IdentifyContextSubMenuNumber(ByVal strMenu As String) As Integer

        Dim i As Integer
        Dim Con As New ContextMenu
        Dim m As MenuItem
        i = 0

        For Each m In Me.ContextMenu1.MenuItems(0).MenuItems
            If m.Text = strMenu Then
                Return i
            End If
            i += 1
        Next

        Return -1
    End Function
    Private Sub RenameContext2MenuItemByNumber(ByVal intMenuNumber As Integer, ByVal strMenu As String, ByVal pbo As PictureBox)

        Dim i As Integer = 0
        Dim m As MenuItem
        For Each m In pbo.ContextMenu.MenuItems
            ' Counts by position, so it relies on the clone keeping ContextMenu1's item order. An
            ' index past the end does nothing.
            If i = intMenuNumber Then
                m.Text = strMenu
                Exit Sub
            End If
            i += 1
        Next

    End Sub
    Private Sub RenameContext2SubMenuItemByNumber(ByVal intMenuNumber As Integer, ByVal strMenu As String, ByVal pbo As PictureBox)

        Dim i As Integer = 0
        Dim m As MenuItem
        For Each m In pbo.ContextMenu.MenuItems(0).MenuItems
            If i = intMenuNumber Then
                m.Text = strMenu
                Exit Sub
            End If
            i += 1
        Next

    End Sub

#End Region

End Class
'<doc>
'<para>(1) Reduce Flicker</para>
'<para>    This can be done in several ways.  The easiest is: </para>
'<para></para>
'<para>    Set .ContainerControl.BackColor = "wherevericanseethroughthepicturebox"</para>
'<para>    And "make picture boxes transparent ... by not setting their BACKCOLOR property ... and by painting their backcolor</para>
'<para>    in their OnPaint event handler as part of painting their contents. We achieve this by deleting the backcolor of the</para>
'<para>    pictureboxes and setting that of the pnlPlot2. You then &quot;see&quot; everything through the pictureboxes.</para>
'<para>    (&quot;When you change the backgroundcolor of a control, the entire control must be redrawn because the new color affects all the contained controls.</para>
'<para>    Even on forms where the area outside the controls is visible, changing the form BACKCOLOR will cause the entire area of the form to be redrawn.&quot;)</para>
'</doc>
