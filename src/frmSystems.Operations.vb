' Runs the ODE system through its stages on the main form: entering and accepting up to six
' equations, going back to editing, resetting, saving and loading, and opening the numeric and
' plot windows. UpdateData checks the equation boxes. If they pass, it locks them, copies them
' into mSystem and disables btnAccept. StartNumerics treats an enabled btnAccept as a system not
' yet accepted, so it runs UpdateData first and then EveryThingInOrderToUse before any window
' opens. mSystem.exists, mblnNeedToSave and the mblnShow...Button flags are shared state:
' StartNumerics sets a flag to False when it opens a window, and CloseOpenWindows closes each
' window whose flag is False. Loading an environment file fills the system and then opens the plot
' window that the file names.
Imports System.Math
Imports System.IO
Partial Public Class frmSystems
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Validates and accepts the ODEs the user typed. Each check exits at the first failure, so
    ''' later boxes go unchecked and no state changes until every check has passed. On success the
    ''' form moves to accepted mode: equations locked, btnAccept disabled, tabs hidden.
    ''' </summary>
    Private Sub UpdateData()

        ' At least one of the six derivative boxes must hold text. If all six are empty, the user
        ' is told and focus returns to the first box.
        If Not CheckAnythingEntered(txtUDot) And Not CheckAnythingEntered(txtVDot) And _
            Not CheckAnythingEntered(txtWDot) And Not CheckAnythingEntered(txtXDot) And _
            Not CheckAnythingEntered(txtYDot) And Not CheckAnythingEntered(txtZDot) Then
            ShowMessage("Please define an ODE.")
            txtUDot.Focus()
            Exit Sub
        End If
        ' The second argument gives the box's slot, 0 to 5 in the order U, V, W, X, Y, Z, which
        ' matches the mEquation indices set up in InitializeEquation.
        If Not EquationOK(txtUDot, 0) Then Exit Sub
        If Not EquationOK(txtVDot, 1) Then Exit Sub
        If Not EquationOK(txtWDot, 2) Then Exit Sub
        If Not EquationOK(txtXDot, 3) Then Exit Sub
        If Not EquationOK(txtYDot, 4) Then Exit Sub
        If Not EquationOK(txtZDot, 5) Then Exit Sub
        If NoTsDefined() Then Exit Sub
        If Not InitialValuesOK() Then Exit Sub
        If Not ExpressionOK() Then Exit Sub
        If Not AllVariablesOK() Then Exit Sub
        ' From here on the system counts as defined and unsaved, so StartbtnNew_Click and
        ' StartFileOpen will ask before discarding it.
        mSystem.exists = True
        mblnNeedToSave = True
        CheckCHKs()
        InitializeMenus()
        EditODEs(False)
        ' Runs after EditODEs(False), so the copy into mSystem is taken once the boxes are locked
        ' against further edits.
        CopyToMSystem()

        ShowCheckCHKs()
        ' If the user has ticked none of the ODE check boxes, SelectCheckCHKs is called so that
        ' EveryThingInOrderToUse does not stop straight away on its "no box selected" test.
        If AnyBoxesChecked() = False Then SelectCheckCHKs()
        HideFunctionForm()
        ' When no variables are used there are no parameters to enter, so the parameters group is
        ' skipped and numerical operations are enabled at once.
        If NoVariablesUsed() Then
            grpParameters.Enabled = False
            grpNumericalOperations.Enabled = True
            mnuOperations.Enabled = True
        End If
        ShowOperations()
        ' A disabled btnAccept is the marker StartNumerics reads as "system accepted". Enabling it
        ' again sends the next numeric or plot request back through UpdateData.
        btnAccept.Enabled = False
        ShowTabs(False)

        OneODEChecked()

    End Sub

    ''' <summary>
    ''' A False flag means StartNumerics opened that window. Only those windows are closed, through
    ''' the mfrm member of each window's class.
    ''' </summary>
    Private Sub CloseOpenWindows()

        If mblnShowNumericButton = False Then frmNumerics.mfrm.Close()
        If mblnShowPlot1Button = False Then frmPlot1.mfrm.Close()
        If mblnShowPlot2Button = False Then frmPlot2.mfrm.Close()
        If mblnShowPlot4Button = False Then frmPlot4.mfrm.Close()

    End Sub
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click, mnuEditSystem.Click
        Edit()
    End Sub

    ''' <summary>
    ''' Returns an accepted system to edit mode. Open numeric and plot windows are closed first, so
    ''' none of them keeps showing results for equations that are being changed.
    ''' </summary>
    Private Sub Edit()
        CloseOpenWindows()
        ResetEquations()
        EditODEs(True)
        HideCheckCHKs()
        ' InitializeMenus sees exists as False during this one call. The flag goes back to True
        ' straight after, so the rest of the form still treats the system as present while it is
        ' being edited.
        mSystem.exists = False
        InitializeMenus()
        mSystem.exists = True
        ' Enabling btnAccept means StartNumerics will re-validate through UpdateData before it
        ' opens anything.
        btnAccept.Enabled = True
        ShowTabs(True)
        txtUDot.Focus()

    End Sub


    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        StartbtnNew_Click()
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim A As Short
        A = MsgBox("Are you sure you want to exit?", MsgBoxStyle.YesNo, mstrTITLE)
        If A = MsgBoxResult.Yes Then
            Me.Close()
        End If
    End Sub
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Help.ShowHelp(Me, HelpProvider1.HelpNamespace)

    End Sub

    Private Sub btnAcceptParameters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub
    ''' <summary>
    ''' Final gate before a numeric or plot window opens. All the checks run first and return False
    ''' without changing anything. Only after all of them pass is the working data rebuilt: selected
    ''' ODEs, variables from the ODEs, then parameters, variables and derived quantities, in that
    ''' order.
    ''' </summary>
    Private Function EveryThingInOrderToUse() As Boolean
        ' Deal with the parameters
        If AnyBoxesChecked() = False Then
            ShowMessage("Please select the box alongside the ODEs you want to work with.")
            Return False
        End If
        If Not StepSizeHasValue(mtxtS) Then Return False
        If Not EquationsConsistent() Then Return False
        If Not ParametersHaveValues() Then Return False
        If Not CheckAllConstants() Then Return False
        ' update everything
        SelectODEs()

        AddVariablesFromODE()
        CopyParameters()
        CopyVariables()
        UpdateAllQuantities()
        Return True
    End Function
    Private Sub DisableSystemsGroups()
        grpCreate.Enabled = False
        grpNumericalOperations.Enabled = False
        grpParameters.Enabled = False
    End Sub
    Private Sub EnableSystemsGroups()
        grpCreate.Enabled = True
        grpNumericalOperations.Enabled = True
        grpParameters.Enabled = True
    End Sub


    ''' <summary>
    ''' btnName is the caption of the pressed button, accelerator ampersand included, and chooses
    ''' the window to show. An existing window that has not been disposed is restored and brought
    ''' forward. A missing or disposed one is created afresh. Any other caption is just shown in a
    ''' message.
    ''' </summary>
    Private Sub StartNumerics(ByVal btnName As String)
        ' If the system is not yet accepted, UpdateData tries to accept it. If btnAccept is still
        ' enabled afterwards, validation failed and nothing is opened.
        If btnAccept.Enabled = True Then UpdateData()
        If btnAccept.Enabled = True Then Exit Sub
        If Not EveryThingInOrderToUse() Then Exit Sub

        Select Case btnName
            ' depending on the button create appropriate form
            Case "N&umerical"

                ' Clearing the flag marks the numeric window as open, which
                ' btnNumericalOrPlot_Click and CloseOpenWindows both rely on.
                mblnShowNumericButton = False
                If Not IsNothing(F0) Then
                    If Not F0.IsDisposed Then
                        F0.WindowState = FormWindowState.Normal
                        F0.BringToFront()
                    Else
                        F0 = New frmNumerics
                        F0.Text = "Numerics" & ": " & Me.Text
                        F0.Icon = Icon
                        F0.Left = Me.Left
                        ' The new window goes directly under the main form if it fits in the
                        ' working area, otherwise it is pinned to the bottom. With Top 100, Height
                        ' 400 and a 300-high window on a 1040-high area, 800 < 1040, so Top
                        ' becomes 500. With Top 500 instead, 1200 is not below 1040, so Top
                        ' becomes 1040 - 300 = 740.
                        If Me.Top + Me.Height + F0.Height < Screen.PrimaryScreen.WorkingArea.Height Then
                            F0.Top = Me.Top + Me.Height
                        Else
                            F0.Top = Screen.PrimaryScreen.WorkingArea.Height - F0.Height
                        End If
                        F0.Width = Me.Width
                        F0.Show()
                    End If
                Else
                    F0 = New frmNumerics
                    F0.Text = "Numerics" & ": " & Me.Text
                    F0.Icon = Icon
                    F0.Left = Me.Left
                    If Me.Top + Me.Height + F0.Height < Screen.PrimaryScreen.WorkingArea.Height Then
                        F0.Top = Me.Top + Me.Height
                    Else
                        F0.Top = Screen.PrimaryScreen.WorkingArea.Height - F0.Height
                    End If
                    F0.Width = Me.Width
                    F0.Show()
                End If
            ' Plot windows open at the top-left corner. A stored size is used only when its width
            ' is non-zero.
            Case "Plot &1 Window"
                mblnShowPlot1Button = False
                If Not IsNothing(mfrmPlot1) Then
                    If Not mfrmPlot1.IsDisposed Then
                        mfrmPlot1.WindowState = FormWindowState.Normal
                        mfrmPlot1.BringToFront()
                    Else
                        mfrmPlot1 = New frmPlot1
                        mfrmPlot1.Text = "Plot: " & Me.Text
                        mfrmPlot1.Icon = Icon
                        mfrmPlot1.Top = 1
                        mfrmPlot1.Left = 1
                        ' The stored width and height are clamped to the working area. The clamped
                        ' values are written back into mPlot1Width and mPlot1Height, so they stay
                        ' reduced for later openings.
                        If mPlot1Width <> 0 Then
                            If mPlot1Width > Screen.PrimaryScreen.WorkingArea.Width Then
                                mPlot1Width = Screen.PrimaryScreen.WorkingArea.Width
                            End If
                            If mPlot1Height > Screen.PrimaryScreen.WorkingArea.Height Then
                                mPlot1Height = Screen.PrimaryScreen.WorkingArea.Height
                            End If
                            mfrmPlot1.Width = mPlot1Width
                            mfrmPlot1.Height = mPlot1Height
                        End If
                        ' An independent index of -1 means no axis choice was stored, so the
                        ' defaults are item 1 for the dependent axis and item 0 for the
                        ' independent axis.
                        If mInDependentIndex <> -1 Then
                            mfrmPlot1.cboIndependentVariable.SelectedIndex = mInDependentIndex
                            mfrmPlot1.cboDependentVariable.SelectedIndex = mDependentIndex
                        Else
                            mfrmPlot1.cboDependentVariable.SelectedIndex = 1        'x
                            mfrmPlot1.cboIndependentVariable.SelectedIndex = 0      ' t
                        End If
                        If mTabIndex <> -1 Then mfrmPlot1.TabControl1.SelectedIndex = mTabIndex
                        mfrmPlot1.Show()
                    End If
                Else
                    mfrmPlot1 = New frmPlot1
                    mfrmPlot1.Text = "Plot: " & Me.Text
                    mfrmPlot1.Icon = Icon
                    mfrmPlot1.Top = 1
                    mfrmPlot1.Left = 1
                    If mPlot1Width <> 0 Then
                        If mPlot1Width > Screen.PrimaryScreen.WorkingArea.Width Then
                            mPlot1Width = Screen.PrimaryScreen.WorkingArea.Width
                        End If
                        If mPlot1Height > Screen.PrimaryScreen.WorkingArea.Height Then
                            mPlot1Height = Screen.PrimaryScreen.WorkingArea.Height
                        End If
                        mfrmPlot1.Width = mPlot1Width
                        mfrmPlot1.Height = mPlot1Height
                    End If
                    If mInDependentIndex <> -1 Then
                        mfrmPlot1.cboIndependentVariable.SelectedIndex = mInDependentIndex
                        mfrmPlot1.cboDependentVariable.SelectedIndex = mDependentIndex
                    Else
                        mfrmPlot1.cboDependentVariable.SelectedIndex = 1        'x
                        mfrmPlot1.cboIndependentVariable.SelectedIndex = 0      ' t
                    End If
                    mfrmPlot1.Show()
                End If
                ' Runs whether the window was reused or newly created.
                InitializePlot1()
                mnuOperations.Enabled = True

            Case "Plot &2 Windows"
                mblnShowPlot2Button = False
                If Not IsNothing(mfrmPlot2) Then
                    If Not mfrmPlot2.IsDisposed Then
                        mfrmPlot2.WindowState = FormWindowState.Normal
                        mfrmPlot2.BringToFront()
                    Else
                        mfrmPlot2 = New frmPlot2
                        mfrmPlot2.Text = "Plot: " & Me.Text
                        mfrmPlot2.Icon = Icon
                        mfrmPlot2.Top = 1
                        mfrmPlot2.Left = 1

                        If mPlot2Width <> 0 Then
                            If mPlot2Width > Screen.PrimaryScreen.WorkingArea.Width Then
                                mPlot2Width = Screen.PrimaryScreen.WorkingArea.Width
                            End If
                            If mPlot2Height > Screen.PrimaryScreen.WorkingArea.Height Then
                                mPlot2Height = Screen.PrimaryScreen.WorkingArea.Height
                            End If
                            mfrmPlot2.Width = mPlot2Width
                            mfrmPlot2.Height = mPlot2Height
                        End If
                        ' Only mInDependentIndex2 is tested. If it is not -1, all four stored
                        ' indices for both plots are applied together.
                        If mInDependentIndex2 <> -1 Then
                            mfrmPlot2.cboIndependentVariable1.SelectedIndex = mInDependentIndex1
                            mfrmPlot2.cboDependentVariable1.SelectedIndex = mDependentIndex1
                            mfrmPlot2.cboIndependentVariable2.SelectedIndex = mInDependentIndex2
                            mfrmPlot2.cboDependentVariable2.SelectedIndex = mDependentIndex2
                        Else
                            mfrmPlot2.cboDependentVariable1.SelectedIndex = 1       'x
                            mfrmPlot2.cboIndependentVariable1.SelectedIndex = 0     ' t
                            mfrmPlot2.cboDependentVariable2.SelectedIndex = 2       'z
                            mfrmPlot2.cboIndependentVariable2.SelectedIndex = 0     't
                        End If
                        If mTabIndex <> -1 Then mfrmPlot2.TabControl1.SelectedIndex = mTabIndex
                        mfrmPlot2.Show()
                    End If
                Else
                    mfrmPlot2 = New frmPlot2
                    mfrmPlot2.Text = "Plot: " & Me.Text
                    mfrmPlot2.Icon = Icon
                    mfrmPlot2.Top = 1
                    mfrmPlot2.Left = 1
                    If mPlot2Width <> 0 Then
                        If mPlot2Width > Screen.PrimaryScreen.WorkingArea.Width Then
                            mPlot2Width = Screen.PrimaryScreen.WorkingArea.Width
                        End If
                        If mPlot2Height > Screen.PrimaryScreen.WorkingArea.Height Then
                            mPlot2Height = Screen.PrimaryScreen.WorkingArea.Height
                        End If
                        mfrmPlot2.Width = mPlot2Width
                        mfrmPlot2.Height = mPlot2Height
                    End If
                    If mInDependentIndex2 <> -1 Then
                        mfrmPlot2.cboIndependentVariable1.SelectedIndex = mInDependentIndex1
                        mfrmPlot2.cboDependentVariable1.SelectedIndex = mDependentIndex1
                        mfrmPlot2.cboIndependentVariable2.SelectedIndex = mInDependentIndex2
                        mfrmPlot2.cboDependentVariable2.SelectedIndex = mDependentIndex2
                    Else
                        mfrmPlot2.cboDependentVariable1.SelectedIndex = 1       ' x
                        mfrmPlot2.cboIndependentVariable1.SelectedIndex = 0     ' t
                        mfrmPlot2.cboDependentVariable2.SelectedIndex = 2       'z
                        mfrmPlot2.cboIndependentVariable2.SelectedIndex = 0     't
                    End If
                    mfrmPlot2.Show()
                End If
                InitializePlot2()
                mnuOperations.Enabled = True


            Case "Plot &4 Windows"
                mblnShowPlot4Button = False
                If Not IsNothing(mfrmPlot4) Then
                    If Not mfrmPlot4.IsDisposed Then
                        mfrmPlot4.WindowState = FormWindowState.Normal
                        mfrmPlot4.BringToFront()
                    Else
                        mfrmPlot4 = New frmPlot4
                        mfrmPlot4.Text = "Plot: " & Me.Text
                        mfrmPlot4.Icon = Icon
                        mfrmPlot4.Top = 1
                        mfrmPlot4.Left = 1
                        If mPlot4Width <> 0 Then

                            If mPlot4Width > Screen.PrimaryScreen.WorkingArea.Width Then
                                mPlot4Width = Screen.PrimaryScreen.WorkingArea.Width
                            End If
                            If mPlot4Height > Screen.PrimaryScreen.WorkingArea.Height Then
                                mPlot4Height = Screen.PrimaryScreen.WorkingArea.Height
                            End If
                            mfrmPlot4.Width = mPlot4Width
                            mfrmPlot4.Height = mPlot4Height
                        End If
                        ' mInDependentIndex3 alone decides whether all eight stored axis indices
                        ' are applied or the fixed defaults below are used.
                        If mInDependentIndex3 <> -1 Then
                            mfrmPlot4.cboIndependentVariable1.SelectedIndex = mInDependentIndex1
                            mfrmPlot4.cboDependentVariable1.SelectedIndex = mDependentIndex1
                            mfrmPlot4.cboIndependentVariable2.SelectedIndex = mInDependentIndex2
                            mfrmPlot4.cboDependentVariable2.SelectedIndex = mDependentIndex2
                            mfrmPlot4.cboIndependentVariable3.SelectedIndex = mInDependentIndex3
                            mfrmPlot4.cboDependentVariable3.SelectedIndex = mDependentIndex3
                            mfrmPlot4.cboIndependentVariable4.SelectedIndex = mInDependentIndex4
                            mfrmPlot4.cboDependentVariable4.SelectedIndex = mDependentIndex4
                        Else
                            mfrmPlot4.cboDependentVariable1.SelectedIndex = 2
                            mfrmPlot4.cboIndependentVariable1.SelectedIndex = 1
                            mfrmPlot4.cboDependentVariable2.SelectedIndex = 0
                            mfrmPlot4.cboIndependentVariable2.SelectedIndex = 1
                            mfrmPlot4.cboDependentVariable3.SelectedIndex = 2
                            mfrmPlot4.cboIndependentVariable3.SelectedIndex = 0
                            mfrmPlot4.cboDependentVariable4.SelectedIndex = 1
                            mfrmPlot4.cboIndependentVariable4.SelectedIndex = 0
                        End If
                        mfrmPlot4.Show()
                    End If
                Else
                    mfrmPlot4 = New frmPlot4
                    mfrmPlot4.Text = "Plot: " & Me.Text
                    mfrmPlot4.Icon = Icon
                    mfrmPlot4.Top = 1
                    mfrmPlot4.Left = 1
                    If mPlot4Width <> 0 Then

                        If mPlot4Width > Screen.PrimaryScreen.WorkingArea.Width Then
                            mPlot4Width = Screen.PrimaryScreen.WorkingArea.Width
                        End If
                        If mPlot4Height > Screen.PrimaryScreen.WorkingArea.Height Then
                            mPlot4Height = Screen.PrimaryScreen.WorkingArea.Height
                        End If
                        mfrmPlot4.Width = mPlot4Width
                        mfrmPlot4.Height = mPlot4Height
                    End If
                    If mInDependentIndex3 <> -1 Then
                        mfrmPlot4.cboIndependentVariable1.SelectedIndex = mInDependentIndex1
                        mfrmPlot4.cboDependentVariable1.SelectedIndex = mDependentIndex1
                        mfrmPlot4.cboIndependentVariable2.SelectedIndex = mInDependentIndex2
                        mfrmPlot4.cboDependentVariable2.SelectedIndex = mDependentIndex2
                        mfrmPlot4.cboIndependentVariable3.SelectedIndex = mInDependentIndex3
                        mfrmPlot4.cboDependentVariable3.SelectedIndex = mDependentIndex3
                        mfrmPlot4.cboIndependentVariable4.SelectedIndex = mInDependentIndex4
                        mfrmPlot4.cboDependentVariable4.SelectedIndex = mDependentIndex4
                    Else
                        mfrmPlot4.cboDependentVariable1.SelectedIndex = 2
                        mfrmPlot4.cboIndependentVariable1.SelectedIndex = 1
                        mfrmPlot4.cboDependentVariable2.SelectedIndex = 0
                        mfrmPlot4.cboIndependentVariable2.SelectedIndex = 1
                        mfrmPlot4.cboDependentVariable3.SelectedIndex = 2
                        mfrmPlot4.cboIndependentVariable3.SelectedIndex = 0
                        mfrmPlot4.cboDependentVariable4.SelectedIndex = 1
                        mfrmPlot4.cboIndependentVariable4.SelectedIndex = 0
                    End If
                    mfrmPlot4.Show()
                End If
                InitializePlot4()
                mnuOperations.Enabled = True

            ' The Case labels must match the button captions exactly, ampersands included, or the
            ' request lands here.
            Case Else
                ShowMessage(btnName)

        End Select
    End Sub

    ''' <summary>
    ''' One handler serves all four buttons and tells them apart by the sender's caption. Only the
    ''' numeric window gets the single-instance check here. Plot requests go straight to
    ''' StartNumerics, which reuses any plot window still open.
    ''' </summary>
    Private Sub btnNumericalOrPlot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNumerical.Click, btnPlot1.Click, btnPlot2.Click, btnPlot4.Click
        Dim strName = CType(sender, Button).Text
        ' If user tries to create second numeric window show  and exit
        ' else start opeartions
        Select Case strName
            Case "N&umerical"
                ' A False flag means a numeric window is already open. It is restored if minimized
                ' and focused, and no second window is created.
                If mblnShowNumericButton = False Then
                    If frmNumerics.mfrm.WindowState = FormWindowState.Minimized Then
                        frmNumerics.mfrm.WindowState = FormWindowState.Normal
                    End If
                    frmNumerics.mfrm.Focus()
                    Exit Sub
                End If
        End Select
        StartNumerics(strName)


    End Sub

    Private Sub txtS_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtS.KeyPress

    End Sub
    ''' <summary>
    ''' Removes trailing zeros after a decimal point, then a bare trailing point. "1.500" becomes
    ''' "1.5" and "3.000" becomes "3". Text with no point is returned unchanged, so "100" keeps its
    ''' zeros. ".000" reduces to an empty string.
    ''' </summary>
    Public Shared Function StripTrailingZeros(ByVal text As String) As String
        If text.IndexOf(".") = -1 Then
            Return text
        End If

        ' The loop ends at the first non-zero character. The earlier check guarantees a point is
        ' present to stop it.
        While text.Substring(text.Length - 1, 1) = "0"

            text = text.Substring(0, text.Length - 1)
        End While

        If text.Substring(text.Length - 1, 1) = "." Then

            text = text.Substring(0, text.Length - 1)
        End If

        Return text

    End Function
    Public Shared Function RemoveSpaces(ByVal strText As String) As String

        ' Only the ordinary space character is removed. Tabs and other whitespace remain.
        strText = strText.Replace(" ", "")
        Return strText

    End Function
    Private Sub InitializeMyMsgBox()
        myMsgBox.TextFont = New Font("ariel", 9)
        myMsgBox.ButtonFlatStyle = FlatStyle.System
        myMsgBox.ClientBackColor = Color.Ivory
    End Sub

    ''' <summary>
    ''' Does nothing unless a system exists. When one does, the whole form is reset only after the
    ''' user confirms.
    ''' </summary>
    Private Sub StartbtnNew_Click()
        ' Ask the user if we should delete the existing function

        If mSystem.exists Then
            If MsgBox("Are you sure you want to delete the existing ODEs?", _
                MsgBoxStyle.YesNo, mstrTITLE) = MsgBoxResult.Yes Then
                ' all the component labels will be disabled
                ResetEverything()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Serialises the system through Common.ConstructStringToSave and writes it with a save dialog.
    ''' </summary>
    Public Sub StartFileSave()
        Dim strTextToSave As String
        Dim objFile As New FileOps(mstrFileExtension, mstrTITLE, SaveFileDialog1)

        strTextToSave = Common.ConstructStringToSave()

        objFile.TextSave = strTextToSave

        ' The unsaved flag is cleared and the file name shown in the title only when the save
        ' succeeds. A cancelled or failed save leaves both as they were.
        If objFile.FileSaveText Then
            mblnNeedToSave = False
            Me.Text = " " & mstrTITLE & " (File: " & objFile.FileName & ")"
        End If
    End Sub

    ''' <summary>
    ''' Returns the form to the empty starting state. exists is cleared first, so the later menu
    ''' setup and form filling see no system. Open windows are closed, the system is refilled, the
    ''' form goes into edit mode, and all three plot setups are re-initialised.
    ''' </summary>
    Private Sub ResetEverything()
        mSystem.exists = False
        grpNumericalOperations.Enabled = False
        CloseOpenWindows()
        ResetEquations()
        InitializeSystem()
        InitializeMenus()
        FillSystem()

        EditODEs(True)
        HideCheckCHKs()
        HideParameters()

        btnAccept.Enabled = True
        ShowTabs(True)
        Me.Text = " " & mstrTITLE
        InitializePlot1()
        InitializePlot2()
        InitializePlot4()

    End Sub
    ''' <summary>
    ''' Loads an ODE system into edit mode. A non-empty strFileName is loaded directly. Otherwise
    ''' the open dialog is used, and cancelling it leaves the form as it was.
    ''' </summary>
    Public Sub StartFileOpen(Optional ByVal strFileName As String = "")

        Dim strTextOpen As String
        Dim A As Short
        Dim objFile As New FileOps(mstrFileExtension, mstrTITLE, OpenFileDialog1)

        ' If a system exists, answering No abandons the load before anything is touched. Yes
        ' resets everything before the new file is read.
        If AnyFunctionsExist() Then
            A = MsgBox("A system of ODEs already exist.  Do you want to delete it before loading the new one?", _
                MsgBoxStyle.YesNo)
            If A = MsgBoxResult.Yes Then
                ResetEverything()
            Else
                Exit Sub
            End If
        End If
        If strFileName <> "" Then
            objFile.LoadFunction(strFileName)
        ElseIf Not objFile.FileOpenAndReadText Then
            Exit Sub
        End If

        InitializeMenus()
        FillSystem()
        HideCheckCHKs()
        ' The loaded equations stay editable and btnAccept is enabled, so the user must accept
        ' them before numerics or plots can run.
        EditODEs(True)
        Me.Text = " " & mstrTITLE & " (File: " & objFile.FileName & ")"
        btnAccept.Enabled = True
        ShowTabs(True)

    End Sub

    ''' <summary>
    ''' Loads an environment file, which carries the system plus plot-window settings. Unlike
    ''' StartFileOpen, it leaves the equations locked and accepted and then opens the plot window
    ''' the file names.
    ''' </summary>
    Public Sub StartEnvFileOpen(Optional ByVal strFileName As String = "")
        ' This FileOps constructor takes the environment extension plus the three per-plot-window
        ' extensions.
        Dim objFile As New FileOps(mstrFileExtensionEnv, mstrFileExtensionEnv1, mstrFileExtensionEnv2, mstrFileExtensionEnv4, mstrTITLE, OpenFileDialog1)
        Dim A As Short
        If AnyFunctionsExist() Then
            A = MsgBox("A system of ODEs already exist.  Do you want to delete it before loading the new one?", _
                MsgBoxStyle.YesNo)
            If A = MsgBoxResult.Yes Then
                ResetEverything()
            Else
                Exit Sub
            End If
        End If
        If strFileName <> "" Then
            objFile.LoadEnvFunction(strFileName)
        ElseIf Not objFile.FileOpenAndReadEnvText Then
            Exit Sub
        End If

        InitializeMenus()
        FillSystem()
        SelectCheckCHKs()
        EditODEs(False)
        Me.Text = " " & mstrTITLE & " (File: " & objFile.FileName & ")"
        ' A disabled btnAccept lets StartNumerics skip UpdateData and go straight to
        ' EveryThingInOrderToUse.
        btnAccept.Enabled = False
        ShowTabs(True)
        ' mintWhichPlotWindow is expected to be 1, 2 or 4. Any other value only shows a message,
        ' and the system loaded above stays in place.
        Select Case mintWhichPlotWindow

            Case 1
                ' The plot window is opened first and then set up from the loaded settings. This
                ' setup call runs even if StartNumerics returned early because a check failed.
                StartNumerics("Plot &1 Window")

                InitializePlot1WithoutWindows()
            Case 2
                StartNumerics("Plot &2 Windows")
                InitializePlot2WithoutWindows()
            Case 4
                StartNumerics("Plot &4 Windows")
                InitializePlot4WithoutWindows()
            Case Else
                MsgBox("Not an environment file")
        End Select
    End Sub

    ''' <summary>
    ''' Registers single-letter variable names with one parser. Letters a to d (x 0 to 3) are added,
    ''' e (x 4) is skipped, then f to r (x 5 to 17) and t. When all is True, the letters from
    ''' NO_PARAMETERS to z are added as well. A failed registration shows the parser's message, and
    ''' the remaining names are still added.
    ''' </summary>
    Public Shared Sub InitializeEquation(ByVal eqn As Systems.EQParser, ByVal all As Boolean)
        ' adds an equation to the parser
        Dim x As Integer
        For x = 0 To 3
            ' Chr(x + 97) turns x into a lowercase letter: 0 gives "a" and 17 gives "r".
            If Not eqn.AddVariable(Chr(x + 97).ToString) Then
                MsgBox(eqn.GetErrorMessage)
            End If

        Next
        For x = 5 To 17
            If Not eqn.AddVariable(Chr(x + 97).ToString) Then
                MsgBox(eqn.GetErrorMessage)
            End If

        Next

        If Not eqn.AddVariable("t"c.ToString) Then
            MsgBox(eqn.GetErrorMessage)
        End If
        If all Then

            For x = NO_PARAMETERS To 25
                If Not eqn.AddVariable(Chr(x + 97).ToString) Then
                    MsgBox(eqn.GetErrorMessage)
                End If

            Next

        End If

    End Sub


    ''' <summary>
    ''' Sets up the shared parsers. Each of the six mEquation entries, index 0 to 5, gets a to d, f
    ''' to r and s to z, so t is included through the last range. mExpression gets only a to d, f to
    ''' r and t.
    ''' </summary>
    Public Shared Sub InitializeEquation()
        ' adds an equation to the parser
        Dim x, y As Integer
        For y = 0 To 5
            For x = 0 To 3
                If Not mEquation(y).AddVariable(Chr(x + 97).ToString) Then
                    MsgBox(mEquation(y).GetErrorMessage)
                End If

            Next
            For x = 5 To 17
                If Not mEquation(y).AddVariable(Chr(x + 97).ToString) Then
                    MsgBox(mEquation(y).GetErrorMessage)
                End If

            Next

            ' x 18 to 25 gives "s" to "z".
            For x = 18 To 25
                If Not mEquation(y).AddVariable(Chr(x + 97).ToString) Then
                    MsgBox(mEquation(y).GetErrorMessage)
                End If

            Next

        Next
        For x = 0 To 3
            If Not mExpression.AddVariable(Chr(x + 97).ToString) Then
                MsgBox(mExpression.GetErrorMessage)
            End If

        Next
        For x = 5 To 17
            If Not mExpression.AddVariable(Chr(x + 97).ToString) Then
                MsgBox(mExpression.GetErrorMessage)
            End If

        Next
        ' Adding t is the last step, so the Exit Sub on failure skips nothing further.
        If Not mExpression.AddVariable("t") Then
            MsgBox(mExpression.GetErrorMessage)
            Exit Sub
        End If

    End Sub

End Class
