' Sets up the main systems form and keeps its text boxes in step with the shared mSystem record.
' Load first checks that spb.dll is present and that no other copy of the program is running, and
' ends the process if either check fails. It then resets the plot dialog fields, creates the pens,
' and stores the form's controls in shared fields so that shared methods can reach them. Finally
' it sizes the mSystem arrays, resets them to defaults and copies them into the boxes. The Copy
' routines move dialog text into mSystem and the Fill routines move it back; parameter slot 4 has
' no text box and is skipped everywhere.
Imports System.IO

Partial Public Class frmSystems
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows a critical message and returns True when spb.dll is absent from the executable's
    ''' folder. The caller ends the program on True, so this check must run before any other setup.
    ''' </summary>
    Private Function DLLsMissing() As Boolean
        ' The library is looked for in the folder holding the executable, not in the current
        ' working directory.
        If Not File.Exists(Path.Combine(System.Windows.Forms.Application.StartupPath, "spb.dll")) Then
            MsgBox("Systems is unable to run because the file 'spb.dll' " & _
               "is missing. It should be in the same folder as Systems.exe.", _
               vbCritical)
            Return True
        End If
        Return False
    End Function

    Private Sub frmSystems_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' End stops the whole application at once, so none of the setup below runs when the
        ' library is missing.
        If DLLsMissing() Then End

        mWindow98Height = 541    ' Screen height for Win Ver 98
        mWindow98Width = 792 ' Screen width for Win Ver 98

        'Initialize the window size fields for Plot1.  These fields are
        'located in the Plot1 dialog.

        InitializePlot1()
        ' Each plot initializer ends in InitializeWindowSizes, so the shared min/max boxes are
        ' reset to -10..10 three times. The initializers also share mTabIndex, mcboDecimals,
        ' mchkCoordinatesState and mrbtPlot1box, so whichever runs last sets those fields.
        InitializePlot2()
        InitializePlot4()

        ' The pens are created here, before anything can be drawn with them.
        InitializePenColors()

        msngFontSize = 9
        mblnBold = False
        Dim strMnu As String
        mnu1.ShowShortcut = False
        strMnu = mnu1.Text
        ' ShowShortcut is off so the shortcut is not drawn twice; the text after the tab is shown
        ' as the shortcut column. mnuPlotWindow_Click matches these full captions, so any caption
        ' change must be made there too.
        mnu1.Text = strMnu & vbTab & "Ctrl+1"
        ' The same tab-and-shortcut treatment as mnu1, so mnu2 and mnu4 show Ctrl+2 and Ctrl+4 in
        ' their shortcut column.
        mnu2.ShowShortcut = False
        strMnu = mnu2.Text
        mnu2.Text = strMnu & vbTab & "Ctrl+2"
        mnu4.ShowShortcut = False
        strMnu = mnu4.Text
        mnu4.Text = strMnu & vbTab & "Ctrl+4"

        ' These calls store the form's controls in shared fields. The shared methods
        ' UpdateAllQuantities and CheckAllConstants read the controls only through those fields,
        ' so these calls must come before either of them is used.
        InitializeGlobalTextBoxes()
        InitializeGlobalButtons()
        InitializeGlobalMenus()
        InitializeGlobalCheckBoxes()

        HidePlot2And4()

        ' mfrm keeps a reference to this form instance so that code outside the instance can reach
        ' it.
        mfrm = Me
        mgrpNumericalOperations = grpNumericalOperations

        ' Six parsers, indexes 0 to 5, the same range as the six variable and equation slots used
        ' in this file. mExpression is a separate parser.
        mEquation(0) = New EQParser
        mEquation(1) = New EQParser
        mEquation(2) = New EQParser
        mEquation(3) = New EQParser
        mEquation(4) = New EQParser
        mEquation(5) = New EQParser
        mExpression = New EQParser
        myMsgBox.TextFont = New Font("ariel", 9)
        myMsgBox.ButtonFlatStyle = FlatStyle.System
        myMsgBox.ClientBackColor = Color.Ivory

        Dim currentProcess As Process
        currentProcess = Process.GetCurrentProcess
        Dim currentProcessName As String
        ' ModuleName includes the extension, so "Systems.exe" becomes "Systems" on the next line.
        ' GetProcessesByName matches names without an extension.
        currentProcessName = currentProcess.MainModule.ModuleName()
        currentProcessName = Path.GetFileNameWithoutExtension(currentProcessName)
        Dim myProcesses() As Process
        myProcesses = Process.GetProcessesByName(currentProcessName)
        ' The returned list includes this process itself, so a count above one means another copy
        ' with the same name is already running.
        If myProcesses.Length > 1 Then
            ' The message is shown first, and then End stops this second copy before it finishes
            ' loading.
            ShowMessage(mstrTITLE & " is already running.")
            End
        End If
        ' The help folder is the one that holds the executable, as for spb.dll above, whatever the
        ' working directory.
        mHelpDirectory = System.Windows.Forms.Application.StartupPath & "\"

        'The code above takes the file name, gets rid of the extension,
        'finds out if there are other processes running with the same name,
        'and if so, aborts.

        mmnuHelpWeb = mnuHelpWeb

        ' Without systems.chm in the executable's folder, the help button and the help menu item
        ' are disabled, and mblnHideHelp records that state.
        If Not File.Exists(mHelpDirectory & "systems.chm") Then
            btnHelp.Enabled = False
            mnuHelpHelp.Enabled = False
            mblnHideHelp = True
        End If

        ' The name set on the help component becomes a path in the executable's folder. The prefix
        ' is added on every pass through Load.
        HelpProvider1.HelpNamespace = mHelpDirectory & _
                                        HelpProvider1.HelpNamespace

        CheckWebPageFileExists()

        'version stuff for this project
        Me.Text = " " & mstrTITLE
        ' The ampersand makes A the access key of the About menu item.
        mnuHelpAbout.Text = String.Format("&About {0}", mstrTITLE)

        ' ReDim with an upper bound of 6 gives seven elements, indexes 0 to 6, and discards any
        ' earlier contents. It must run before InitializeSystem and FillSystem, which index into
        ' these arrays. The code in this file uses indexes 0 to 5.
        ReDim mSystem.equation(6)
        ReDim mSystem.variables(6)   ' Marks which variables are in the system.
        ReDim mSystem.selected(6)
        ' Parameters get indexes 0 to 20. InitializeSystem resets indexes 0 to 19, and the text
        ' boxes cover 0 to 17 without 4.
        ReDim mSystem.parameters(20)
        ' Contains the initial value of the variables.
        ReDim mSystem.init_variables(6)
        ReDim mSystem.init_parameters(20)    ' Contains the value of the parameters.

        'Show tooltips on controls
        ShowTooltips()
        HideCheckCHKs()
        ' InitializeSystem sets the defaults and FillSystem then copies them into the boxes. A
        ' fresh form therefore shows "0" for every variable and parameter, "0" and "1" for the
        ' times, and "0.01" for the step size.
        InitializeSystem()
        EQParser.LoadErrorMessages()
        InitializeEquation()
        FillSystem()
        ' mSystem.exists is False right after InitializeSystem, so this call leaves the parameters
        ' group, operations group, edit and save controls disabled.
        InitializeMenus()
        mblnFromOtherWindow = False
        mblnShowNumericButton = True
        mblnShowPlot1Button = True
        mblnShowPlot2Button = True
        mblnShowPlot4Button = True
        ' Places the form one pixel from the top-left corner of the screen.
        Me.Left = 1
        Me.Top = 1
        mblnFunctionListWindowOpen = False

    End Sub

    ''' <summary>
    ''' Every pen is 2 pixels wide except the slope pen, which is 1 pixel wide. The axis and slope
    ''' pens share the same color.
    ''' </summary>
    Private Sub InitializePenColors()
        mPenAxis = New Pen(Color.Brown, 2!)
        mPenDot = New Pen(Color.Purple, 2!)
        mPenEuler = New Pen(Color.Red, 2!)
        mPenHeun = New Pen(Color.Green, 2!)
        mPenRK4 = New Pen(Color.Blue, 2!)
        mPenExpression = New Pen(Color.Magenta, 2!)
        mPenSlope = New Pen(Color.Brown, 1!)
    End Sub

    ''' <summary>
    ''' Zeros the Plot1 size fields, sets its index and selection fields to -1 and clears the
    ''' coordinates state, then sets every axis box to -10..10.
    ''' </summary>
    Private Sub InitializePlot1()

        'Initialize the window size fields for Plot1.  These fields are
        'located in the Plot1 dialog.

        mPlot1Width = 0
        mPlot1Height = 0
        mInDependentIndex = -1
        mDependentIndex = -1
        mTabIndex = -1
        mcboDecimals = -1
        mchkCoordinatesState = ""
        mrbtPlot1box = -1
        InitializeWindowSizes()
    End Sub

    ''' <summary>
    ''' Does the same as InitializePlot1 for the Plot2 size fields, using the two index pairs
    ''' numbered 1 and 2.
    ''' </summary>
    Private Sub InitializePlot2()

        'Initialize the window size fields for Plot2.  These fields are
        'located in the Plot2 dialog.

        mPlot2Width = 0
        mPlot2Height = 0
        mInDependentIndex1 = -1
        mDependentIndex1 = -1
        mInDependentIndex2 = -1
        mDependentIndex2 = -1
        mTabIndex = -1
        mcboDecimals = -1
        mchkCoordinatesState = ""
        mrbtPlot1box = -1
        InitializeWindowSizes()
    End Sub
    ''' <summary>
    ''' Does the same as InitializePlot1 for the Plot4 size fields, using the four index pairs
    ''' numbered 1 to 4.
    ''' </summary>
    Private Sub InitializePlot4()

        'Initialize the window size fields for Plot4.  These fields are
        'located in the Plot4 dialog.

        mPlot4Width = 0
        mPlot4Height = 0
        mInDependentIndex1 = -1
        mDependentIndex1 = -1
        mInDependentIndex2 = -1
        mDependentIndex2 = -1
        mInDependentIndex3 = -1
        mDependentIndex3 = -1
        mInDependentIndex4 = -1
        mDependentIndex4 = -1
        mTabIndex = -1
        mcboDecimals = -1
        mchkCoordinatesState = ""
        mrbtPlot1box = -1
        InitializeWindowSizes()
    End Sub

    ''' <summary>
    ''' Differs from InitializePlot1 only in its last step: the axis boxes take the text held in
    ''' frmPlot1's copy boxes instead of the fixed -10..10.
    ''' </summary>
    Private Sub InitializePlot1WithoutWindows()

        'Initialize the window size fields for Plot1.  These fields are
        'located in the Plot1 dialog but we want them in our dialog.

        mPlot1Width = 0
        mPlot1Height = 0
        mInDependentIndex = -1
        mDependentIndex = -1
        mTabIndex = -1
        mcboDecimals = -1
        mchkCoordinatesState = ""
        mrbtPlot1box = -1
        InitializeWindow1SizesFromEnv()
    End Sub

    ''' <summary>
    ''' Copies each of the seven min/max pairs, U, V, W, X, Y, Z and T, as text from frmPlot1's copy
    ''' boxes into the shared boxes of the same name.
    ''' </summary>
    Private Sub InitializeWindow1SizesFromEnv()

        'Take Plot1 window sizes from Plot1 dialog and put them in
        'Plot? dialogs.
        Dim strUMin As String
        Dim strUMax As String
        strUMin = "-10"
        strUMax = "10"

        mtxtUMin.Text = frmPlot1.mtxtUMinCopy.Text
        mtxtUMax.Text = frmPlot1.mtxtUMaxCopy.Text
        mtxtVMin.Text = frmPlot1.mtxtVMinCopy.Text
        mtxtVMax.Text = frmPlot1.mtxtVMaxCopy.Text
        mtxtWMin.Text = frmPlot1.mtxtWMinCopy.Text
        mtxtWMax.Text = frmPlot1.mtxtWMaxCopy.Text
        mtxtXMin.Text = frmPlot1.mtxtXMinCopy.Text
        mtxtXMax.Text = frmPlot1.mtxtXMaxCopy.Text
        mtxtYMin.Text = frmPlot1.mtxtYMinCopy.Text
        mtxtYMax.Text = frmPlot1.mtxtYMaxCopy.Text
        mtxtZMin.Text = frmPlot1.mtxtZMinCopy.Text
        mtxtZMax.Text = frmPlot1.mtxtZMaxCopy.Text
        mtxtTMin.Text = frmPlot1.mtxtTMinCopy.Text
        mtxtTMax.Text = frmPlot1.mtxtTMaxCopy.Text

    End Sub

    ''' <summary>
    ''' Follows the same steps as InitializePlot1WithoutWindows, but zeros the Plot2 size fields and
    ''' reads the axis text from frmPlot2.
    ''' </summary>
    Private Sub InitializePlot2WithoutWindows()

        'Initialize the window size fields for Plot2.  These fields are
        'located in the Plot2 dialog but we want them in our dialog.

        mPlot2Width = 0
        mPlot2Height = 0
        mInDependentIndex = -1
        mDependentIndex = -1
        mTabIndex = -1
        mcboDecimals = -1
        mchkCoordinatesState = ""
        mrbtPlot1box = -1
        InitializeWindow2SizesFromEnv()

    End Sub

    ''' <summary>
    ''' Follows the same steps as InitializePlot1WithoutWindows, but zeros the Plot4 size fields and
    ''' reads the axis text from frmPlot4.
    ''' </summary>
    Private Sub InitializePlot4WithoutWindows()

        'Initialize the window size fields for Plot4.  These fields are
        'located in the Plot4 dialog but we want them in our dialog.

        mPlot4Width = 0
        mPlot4Height = 0
        mInDependentIndex = -1
        mDependentIndex = -1
        mTabIndex = -1
        mcboDecimals = -1
        mchkCoordinatesState = ""
        mrbtPlot1box = -1
        InitializeWindow4SizesFromEnv()
    End Sub

    ''' <summary>
    ''' Copies the seven min/max pairs from frmPlot2's copy boxes into the shared boxes.
    ''' </summary>
    Private Sub InitializeWindow2SizesFromEnv()

        'Take Plot2 window sizes from Plot2 dialog and put them in
        'Plot? dialogs.
        Dim strUMin As String
        Dim strUMax As String
        strUMin = "-10"
        strUMax = "10"

        mtxtUMin.Text = frmPlot2.mtxtUMinCopy.Text
        mtxtUMax.Text = frmPlot2.mtxtUMaxCopy.Text
        mtxtVMin.Text = frmPlot2.mtxtVMinCopy.Text
        mtxtVMax.Text = frmPlot2.mtxtVMaxCopy.Text
        mtxtWMin.Text = frmPlot2.mtxtWMinCopy.Text
        mtxtWMax.Text = frmPlot2.mtxtWMaxCopy.Text
        mtxtXMin.Text = frmPlot2.mtxtXMinCopy.Text
        mtxtXMax.Text = frmPlot2.mtxtXMaxCopy.Text
        mtxtYMin.Text = frmPlot2.mtxtYMinCopy.Text
        mtxtYMax.Text = frmPlot2.mtxtYMaxCopy.Text
        mtxtZMin.Text = frmPlot2.mtxtZMinCopy.Text
        mtxtZMax.Text = frmPlot2.mtxtZMaxCopy.Text
        mtxtTMin.Text = frmPlot2.mtxtTMinCopy.Text
        mtxtTMax.Text = frmPlot2.mtxtTMaxCopy.Text

    End Sub
    ''' <summary>
    ''' Copies the seven min/max pairs from frmPlot4's copy boxes into the shared boxes.
    ''' </summary>
    Private Sub InitializeWindow4SizesFromEnv()

        'Take Plot4 window sizes from Plot4 dialog and put them in
        'Plot? dialogs.
        Dim strUMin As String
        Dim strUMax As String
        strUMin = "-10"
        strUMax = "10"

        mtxtUMin.Text = frmPlot4.mtxtUMinCopy.Text
        mtxtUMax.Text = frmPlot4.mtxtUMaxCopy.Text
        mtxtVMin.Text = frmPlot4.mtxtVMinCopy.Text
        mtxtVMax.Text = frmPlot4.mtxtVMaxCopy.Text
        mtxtWMin.Text = frmPlot4.mtxtWMinCopy.Text
        mtxtWMax.Text = frmPlot4.mtxtWMaxCopy.Text
        mtxtXMin.Text = frmPlot4.mtxtXMinCopy.Text
        mtxtXMax.Text = frmPlot4.mtxtXMaxCopy.Text
        mtxtYMin.Text = frmPlot4.mtxtYMinCopy.Text
        mtxtYMax.Text = frmPlot4.mtxtYMaxCopy.Text
        mtxtZMin.Text = frmPlot4.mtxtZMinCopy.Text
        mtxtZMax.Text = frmPlot4.mtxtZMaxCopy.Text
        mtxtTMin.Text = frmPlot4.mtxtTMinCopy.Text
        mtxtTMax.Text = frmPlot4.mtxtTMaxCopy.Text
    End Sub

    Private Sub InitializeWindowSizes()

        'Set all the windows sizes to -10 ---> 10 on all axes.
        Dim strUMin As String
        Dim strUMax As String
        strUMin = "-10"
        strUMax = "10"

        ' Every min box gets the same text "-10" and every max box gets "10", across all seven
        ' axes.
        mtxtUMin.Text = strUMin
        mtxtUMax.Text = strUMax
        mtxtVMin.Text = strUMin
        mtxtVMax.Text = strUMax
        mtxtWMin.Text = strUMin
        mtxtWMax.Text = strUMax
        mtxtXMin.Text = strUMin
        mtxtXMax.Text = strUMax
        mtxtYMin.Text = strUMin
        mtxtYMax.Text = strUMax
        mtxtZMin.Text = strUMin
        mtxtZMax.Text = strUMax
        mtxtTMin.Text = strUMin
        mtxtTMax.Text = strUMax

    End Sub

    ''' <summary>
    ''' Copies the box text into mSystem without any validation; CheckAllConstants does the
    ''' validation. It is Shared and reads only the fields set in InitializeGlobalTextBoxes, so it
    ''' works only after Load has run.
    ''' </summary>
    Public Shared Sub UpdateAllQuantities()
        Dim i As Integer
        For i = 0 To 5
            mSystem.init_variables(i) = mtxtVariable(i).Text
        Next i
        For i = 0 To 17
            ' Slot 4 is skipped because InitializeGlobalTextBoxes assigns no box to
            ' mtxtParameter(4).
            If i <> 4 Then mSystem.init_parameters(i) = mtxtParameter(i).Text
        Next i
        mSystem.t_start = mtxtT0.Text
        mSystem.t_end = mtxtT1.Text
        mSystem.stepsize = mtxtS.Text
    End Sub

    ''' <summary>
    ''' Stores the three plot buttons in shared fields so they can be reached without this form's
    ''' instance.
    ''' </summary>
    Private Sub InitializeGlobalButtons()

        mbtnPlot1 = btnPlot1
        mbtnPlot2 = btnPlot2
        mbtnPlot4 = btnPlot4
    End Sub
    ''' <summary>
    ''' Stores the three plot menu items, already renamed with their shortcut text, in shared
    ''' fields.
    ''' </summary>
    Private Sub InitializeGlobalMenus()

        mmnu1 = mnu1
        mmnu2 = mnu2
        mmnu4 = mnu4

    End Sub
    ''' <summary>
    ''' Variable boxes U to Z map to indexes 0 to 5. Parameter boxes map by alphabet position: A is
    ''' 0, D is 3 and F is 5. Slot 4 has no box, and every parameter loop in this file skips it.
    ''' </summary>
    Private Sub InitializeGlobalTextBoxes()

        mtxtVariable(0) = txtU
        mtxtVariable(1) = txtV
        mtxtVariable(2) = txtW
        mtxtVariable(3) = txtX
        mtxtVariable(4) = txtY
        mtxtVariable(5) = txtZ


        mtxtParameter(0) = txtA
        mtxtParameter(1) = txtB
        mtxtParameter(2) = txtC
        mtxtParameter(3) = txtD
        mtxtParameter(5) = txtF
        mtxtParameter(6) = txtG
        mtxtParameter(7) = txtH
        mtxtParameter(8) = txtI
        mtxtParameter(9) = txtJ
        mtxtParameter(10) = txtK
        mtxtParameter(11) = txtL
        mtxtParameter(12) = txtM
        mtxtParameter(13) = txtN
        mtxtParameter(14) = txtO
        mtxtParameter(15) = txtP
        mtxtParameter(16) = txtQ
        mtxtParameter(17) = txtR

        mtxtT0 = txtT0
        mtxtT1 = txtT1
        mtxtS = txtS

        ' Stores the six variable check boxes and the F check box in separate shared fields. The
        ' same six variable boxes are also placed in the mchkBox array.
        mchkU = chkU
        mchkV = chkV
        mchkW = chkW
        mchkX = chkX
        mchkY = chkY
        mchkZ = chkZ
        mchkF = chkF

        mtxtUDot = txtUDot
        mtxtVDot = txtVDot
        mtxtWDot = txtWDot
        mtxtXDot = txtXDot
        mtxtYDot = txtYDot
        mtxtZDot = txtZDot

        mtxtFt = txtFt

    End Sub
    ''' <summary>
    ''' Places the variable check boxes in an array in the same order as mSystem.variables, so index
    ''' i of one matches index i of the other.
    ''' </summary>
    Private Sub InitializeGlobalCheckBoxes()
        mchkBox(0) = chkU
        mchkBox(1) = chkV
        mchkBox(2) = chkW
        mchkBox(3) = chkX
        mchkBox(4) = chkY
        mchkBox(5) = chkZ
    End Sub

    ''' <summary>
    ''' Checks the boxes in a fixed order: variables, then parameters, then t0, t1 and the step
    ''' size. At the first value that fails ValidNumber it focuses that box and returns False. For
    ''' example, U = "1" and V = "abc" focuses txtV and returns False without checking any
    ''' parameter. This function only checks; mSystem is not changed.
    ''' </summary>
    Public Shared Function CheckAllConstants() As Boolean

        'Check that U, V, etc. are numbers, and if so, update initial
        'values in MSystem.

        Dim dig As Integer
        For dig = 0 To 5
            If Not ValidNumber(mtxtVariable(dig).Text) Then
                mtxtVariable(dig).Focus()
                Return False
            End If
        Next dig

        For dig = 0 To 17
            ' Slot 4 is skipped because there is no box assigned to it.
            If dig <> 4 Then
                If Not ValidNumber(mtxtParameter(dig).Text) Then
                    mtxtParameter(dig).Focus()
                    Return False
                End If
            End If
        Next dig

        'Check t0, t1, h.
        If Not ValidNumber(mtxtT0.Text) Then
            mtxtT0.Focus()
            Return False
        End If

        If Not ValidNumber(mtxtT1.Text) Then
            mtxtT1.Focus()
            Return False
        End If

        If Not ValidNumber(mtxtS.Text) Then
            mtxtS.Focus()
            Return False
        End If

        Return True

    End Function

    Private Sub Form1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter

    End Sub

    ''' <summary>
    ''' Sets each of the six check boxes to match the flag at the same index in mSystem.variables.
    ''' Setting Checked can raise the boxes' CheckedChanged events.
    ''' </summary>
    Private Sub UpdateCHKsFromMSystem()
        'Make the dependent variables consistent with mSystem values.

        If mSystem.variables(0) = True Then
            chkU.Checked = True
        Else
            chkU.Checked = False
        End If

        If mSystem.variables(1) = True Then
            chkV.Checked = True
        Else
            chkV.Checked = False
        End If

        If mSystem.variables(2) = True Then
            chkW.Checked = True
        Else
            chkW.Checked = False
        End If
        If mSystem.variables(3) = True Then
            chkX.Checked = True
        Else
            chkX.Checked = False
        End If
        If mSystem.variables(4) = True Then
            chkY.Checked = True
        Else
            chkY.Checked = False
        End If
        If mSystem.variables(5) = True Then
            chkZ.Checked = True
        Else
            chkZ.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Processes queued window messages first, then copies the parameter and variable boxes into
    ''' mSystem. Because CopyParameters also copies the step size and times, moving the mouse out of
    ''' the form stores those values too.
    ''' </summary>
    Private Sub Form1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        System.Windows.Forms.Application.DoEvents()
        CopyParameters()
        CopyVariables()


    End Sub

    ''' <summary>
    ''' Resets the shared system to defaults and clears mblnNeedToSave, so a freshly reset system
    ''' does not count as unsaved. After this, exists is False.
    ''' </summary>
    Private Sub InitializeSystem()

        'Clear all values in the system back to default.
        Dim i As Integer
        For i = 0 To 5
            mSystem.equation(i) = ""
            mSystem.variables(i) = False
            mSystem.init_variables(i) = "0"
            mSystem.selected(i) = False
        Next i
        ' Clears the usage flag and sets the value to "0" for parameter indexes 0 to 19.
        For i = 0 To 19
            mSystem.parameters(i) = False
            mSystem.init_parameters(i) = "0"
        Next i

        mSystem.t_start = "0"
        mSystem.t_end = "1"
        mSystem.expression = ""
        mSystem.exists = False
        mSystem.comment = ""
        mSystem.stepsize = "0.01"
        mSystem.expressionselected = False
        mblnNeedToSave = False

    End Sub

    ''' <summary>
    ''' Copies every part of the dialog into mSystem. CopyParameters and CopyInitial both write
    ''' t_start and t_end from the same boxes, so the result does not depend on their order.
    ''' </summary>
    Private Sub CopyToMSystem()
        CopyEquations()
        CopyVariables()
        CopyParameters()
        CopyInitial()
        CopyExpression()

    End Sub
    Private Sub CopyEquations()

        'Copy equations from dialog into MSystem.
        mSystem.equation(0) = txtUDot.Text
        mSystem.equation(1) = txtVDot.Text
        mSystem.equation(2) = txtWDot.Text
        mSystem.equation(3) = txtXDot.Text
        mSystem.equation(4) = txtYDot.Text
        mSystem.equation(5) = txtZDot.Text
    End Sub
    Private Sub CopyVariables()

        'Copy initial variables from dialog into Msystem.
        mSystem.init_variables(0) = txtU.Text
        mSystem.init_variables(1) = txtV.Text
        mSystem.init_variables(2) = txtW.Text
        mSystem.init_variables(3) = txtX.Text
        mSystem.init_variables(4) = txtY.Text
        mSystem.init_variables(5) = txtZ.Text

    End Sub

    Private Sub CopyParameters()

        'Copy initial parameters into Msystem.
        mSystem.init_parameters(0) = txtA.Text
        mSystem.init_parameters(1) = txtB.Text
        mSystem.init_parameters(2) = txtC.Text
        mSystem.init_parameters(3) = txtD.Text
        mSystem.init_parameters(5) = txtF.Text
        mSystem.init_parameters(6) = txtG.Text
        mSystem.init_parameters(7) = txtH.Text
        mSystem.init_parameters(8) = txtI.Text
        mSystem.init_parameters(9) = txtJ.Text
        mSystem.init_parameters(10) = txtK.Text
        mSystem.init_parameters(11) = txtL.Text
        mSystem.init_parameters(12) = txtM.Text
        mSystem.init_parameters(13) = txtN.Text
        mSystem.init_parameters(14) = txtO.Text
        mSystem.init_parameters(15) = txtP.Text
        mSystem.init_parameters(16) = txtQ.Text
        mSystem.init_parameters(17) = txtR.Text

        ' The step size and time range are copied here as well, so callers of CopyParameters
        ' alone, such as MouseLeave, also store them.
        mSystem.stepsize = txtS.Text
        mSystem.t_start = txtT0.Text
        mSystem.t_end = txtT1.Text


    End Sub


    ''' <summary>
    ''' Copies only the start and end times.
    ''' </summary>
    Private Sub CopyInitial()

        'Copy initial variables into Msystem.

        mSystem.t_start = txtT0.Text
        mSystem.t_end = txtT1.Text

    End Sub

    Private Sub CopyExpression()    ' Copies from dialog to system
        mSystem.expression = txtFt.Text
    End Sub

    ''' <summary>
    ''' Does the reverse of CopyToMSystem: mSystem text goes into the boxes. FillParameters also
    ''' sets the step size and FillInitial sets the times.
    ''' </summary>
    Private Sub FillSystem()

        'Copy system to dialog.
        FillEquations()
        FillVariables()
        FillParameters()
        FillInitial()
        FillExpression()
    End Sub

    Private Sub FillEquations()

        'FillEquations() Copy system equations to dialog.
        txtUDot.Text = mSystem.equation(0)
        txtVDot.Text = mSystem.equation(1)
        txtWDot.Text = mSystem.equation(2)
        txtXDot.Text = mSystem.equation(3)
        txtYDot.Text = mSystem.equation(4)
        txtZDot.Text = mSystem.equation(5)
    End Sub
    Private Sub FillVariables()

        'FillVariables() Copy system variables to dialog.
        txtU.Text = mSystem.init_variables(0)
        txtV.Text = mSystem.init_variables(1)
        txtW.Text = mSystem.init_variables(2)
        txtX.Text = mSystem.init_variables(3)
        txtY.Text = mSystem.init_variables(4)
        txtZ.Text = mSystem.init_variables(5)

    End Sub

    Private Sub FillParameters()

        'FillParameters() Copy system variables to dialog.
        txtA.Text = mSystem.init_parameters(0)
        txtB.Text = mSystem.init_parameters(1)
        txtC.Text = mSystem.init_parameters(2)
        txtD.Text = mSystem.init_parameters(3)
        txtF.Text = mSystem.init_parameters(5)
        txtG.Text = mSystem.init_parameters(6)
        txtH.Text = mSystem.init_parameters(7)
        txtI.Text = mSystem.init_parameters(8)
        txtJ.Text = mSystem.init_parameters(9)
        txtK.Text = mSystem.init_parameters(10)
        txtL.Text = mSystem.init_parameters(11)
        txtM.Text = mSystem.init_parameters(12)
        txtN.Text = mSystem.init_parameters(13)
        txtO.Text = mSystem.init_parameters(14)
        txtP.Text = mSystem.init_parameters(15)
        txtQ.Text = mSystem.init_parameters(16)
        txtR.Text = mSystem.init_parameters(17)

        txtS.Text = mSystem.stepsize

    End Sub

    Private Sub FillInitial()

        'FillInitial() Copy system variables to dialog.

        txtT0.Text = mSystem.t_start
        txtT1.Text = mSystem.t_end


    End Sub

    Private Sub FillExpression()

        'FillExpression() Copy system variables to dialog.
        txtFt.Text = mSystem.expression
    End Sub


    ''' <summary>
    ''' When no system exists, disables the parameters group, the operations group and menu,
    ''' editing, and saving. When a system exists, the parameters group, editing and saving are
    ''' enabled, but the operations group and menu are left as they were; ShowOperations is what
    ''' enables those.
    ''' </summary>
    Private Sub InitializeMenus()
        'If functions don't exist, disable text parameters,
        'numerical operations group, numerical operations entry
        'on Menus.  Then hide check boxes and clear them.
        If Not mSystem.exists Then
            grpParameters.Enabled = False
            grpNumericalOperations.Enabled = False
            mnuOperations.Enabled = False
            btnEdit.Enabled = False
            mnuEditSystem.Enabled = False
            HideCheckCHKs()
            mnuFileSave.Enabled = False
            tbrSave.Enabled = False
        Else

            ' if do exist, show parameters.
            grpParameters.Enabled = True
            btnEdit.Enabled = True
            mnuEditSystem.Enabled = True
            mnuFileSave.Enabled = True
            tbrSave.Enabled = True

            ' Within the now-enabled group, only the boxes whose parameters flag is True become
            ' editable.
            ExposeParameters()

        End If

    End Sub

    ''' <summary>
    ''' Enables both the numerical operations group and its menu entry together.
    ''' </summary>
    Private Sub ShowOperations()
        'Show numerical operations.
        grpNumericalOperations.Enabled = True
        mnuOperations.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns mSystem.exists. OnClosing uses it to decide whether to offer saving.
    ''' </summary>
    Private Function AnyFunctionsExist() As Boolean
        'Check if any functions exist. If yes, return true.
        Return mSystem.exists
    End Function

    ''' <summary>
    ''' Sets each parameter box's Enabled to its flag in mSystem.parameters, for indexes 0 to 17
    ''' except 4. For example, if only parameters(1) is True, only txtB stays enabled. With no
    ''' system it returns early and leaves the boxes unchanged.
    ''' </summary>
    Private Sub ExposeParameters()

        'Expose only those parameters which are being used.

        If mSystem.exists = False Then Exit Sub

        If Not mSystem.parameters(0) Then
            txtA.Enabled = False
        Else
            txtA.Enabled = True
        End If

        If Not mSystem.parameters(1) Then
            txtB.Enabled = False
        Else
            txtB.Enabled = True
        End If

        If Not mSystem.parameters(2) Then
            txtC.Enabled = False
        Else
            txtC.Enabled = True
        End If

        If Not mSystem.parameters(3) Then
            txtD.Enabled = False
        Else
            txtD.Enabled = True
        End If

        If Not mSystem.parameters(5) Then
            txtF.Enabled = False
        Else
            txtF.Enabled = True
        End If

        If Not mSystem.parameters(6) Then
            txtG.Enabled = False
        Else
            txtG.Enabled = True
        End If

        If Not mSystem.parameters(7) Then
            txtH.Enabled = False
        Else
            txtH.Enabled = True
        End If

        If Not mSystem.parameters(8) Then
            txtI.Enabled = False
        Else
            txtI.Enabled = True
        End If

        If Not mSystem.parameters(9) Then
            txtJ.Enabled = False
        Else
            txtJ.Enabled = True
        End If

        If Not mSystem.parameters(10) Then
            txtK.Enabled = False
        Else
            txtK.Enabled = True
        End If

        If Not mSystem.parameters(11) Then
            txtL.Enabled = False
        Else
            txtL.Enabled = True
        End If

        If Not mSystem.parameters(12) Then
            txtM.Enabled = False
        Else
            txtM.Enabled = True
        End If

        If Not mSystem.parameters(13) Then
            txtN.Enabled = False
        Else
            txtN.Enabled = True
        End If

        If Not mSystem.parameters(14) Then
            txtO.Enabled = False
        Else
            txtO.Enabled = True
        End If

        If Not mSystem.parameters(15) Then
            txtP.Enabled = False
        Else
            txtP.Enabled = True
        End If

        If Not mSystem.parameters(16) Then
            txtQ.Enabled = False
        Else
            txtQ.Enabled = True
        End If

        If Not mSystem.parameters(17) Then
            txtR.Enabled = False
        Else
            txtR.Enabled = True
        End If


    End Sub

    ''' <summary>
    ''' Disables all seventeen parameter boxes whatever their flags say. ExposeParameters is what
    ''' re-enables them selectively.
    ''' </summary>
    Private Sub HideParameters()

        'Hide and disable all parameters.

        txtA.Enabled = False
        txtB.Enabled = False
        txtC.Enabled = False
        txtD.Enabled = False
        txtF.Enabled = False
        txtG.Enabled = False
        txtH.Enabled = False
        txtI.Enabled = False
        txtJ.Enabled = False
        txtK.Enabled = False
        txtL.Enabled = False
        txtM.Enabled = False
        txtN.Enabled = False
        txtO.Enabled = False
        txtP.Enabled = False
        txtQ.Enabled = False
        txtR.Enabled = False

    End Sub

    Private Sub ExposeVariables()

    End Sub

    ''' <summary>
    ''' Uses ReadOnly rather than Enabled: True locks the text of every parameter box and False
    ''' unlocks it, while the boxes stay enabled and can take focus.
    ''' </summary>
    Private Sub HideAllParameters(ByVal how As Boolean)

        txtA.ReadOnly = how
        txtB.ReadOnly = how
        txtC.ReadOnly = how
        txtD.ReadOnly = how
        txtF.ReadOnly = how
        txtG.ReadOnly = how
        txtH.ReadOnly = how
        txtI.ReadOnly = how
        txtJ.ReadOnly = how
        txtK.ReadOnly = how
        txtL.ReadOnly = how
        txtM.ReadOnly = how
        txtN.ReadOnly = how
        txtO.ReadOnly = how
        txtP.ReadOnly = how
        txtQ.ReadOnly = how
        txtR.ReadOnly = how

    End Sub

    ''' <summary>
    ''' Offers to save only when a system exists. Yes runs StartFileSave, and either answer lets the
    ''' form close, because e.Cancel is never set here.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        Dim result As Integer
        If AnyFunctionsExist() Then
            result = MsgBox("Do you want to save your ODEs before exiting?", vbYesNo, mstrTITLE)
            If result = vbYes Then StartFileSave()
        End If
    End Sub

    'TOOLBAR
    Private Sub mnuFileExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
        ' Yes calls Close, which runs OnClosing, so a user with a system sees a second prompt
        ' asking about saving.
        Dim result As Integer = MsgBox("Are you sure you want to exit?", vbYesNo, mstrTITLE)
        If result = vbYes Then
            Me.Close()
        Else : Exit Sub
        End If

    End Sub

    Private Sub mnuFileLoad_Click(ByVal sender As Object, _
       ByVal e As System.EventArgs) Handles mnuFileLoad.Click

        StartFileOpen()
    End Sub
    ''' <summary>
    ''' This handler is wired to mnuNewSystem and hands the work to StartbtnNew_Click.
    ''' </summary>
    Private Sub mnuFileNew_Click(ByVal sender As Object, _
       ByVal e As System.EventArgs) Handles mnuNewSystem.Click
        StartbtnNew_Click()
    End Sub

    Private Sub mnuFileSave_Click(ByVal sender As Object, _
       ByVal e As System.EventArgs) Handles mnuFileSave.Click
        StartFileSave()
    End Sub
    'EndToolbar

    Private Sub mnuHelpAbout_Click(ByVal sender As Object, _
       ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
        ' The Using block disposes the About form once its modal dialog returns.
        Using pnlAbout As New frmAbout
            pnlAbout.ShowDialog(Me)
        End Using
    End Sub

    Private Sub mnuPlotWindow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu1.Click, mnu2.Click, mnu4.Click
        Dim sText As String
        ' The cast holds because only mnu1, mnu2 and mnu4 are wired to this handler.
        sText = CType(sender, MenuItem).Text


        ' The captions compared here include the tab and shortcut text added in frmSystems_Load. An
        ' unmatched caption falls through to a message box showing the text.
        Select Case sText

            Case "Plot in &1 Window" & vbTab & "Ctrl+1"
                ' StartNumerics gets the caption of the matching button, not the menu caption.
                StartNumerics("Plot &1 Window")


            Case "Plot in &2 Windows" & vbTab & "Ctrl+2"
                StartNumerics("Plot &2 Windows")

            Case "Plot in &4 Windows" & vbTab & "Ctrl+4"
                StartNumerics("Plot &4 Windows")

            Case Else
                MsgBox(sText)

        End Select
    End Sub

    ''' <summary>
    ''' Checked means the tooltips are hidden. A click on a checked item shows them again and clears
    ''' the check; otherwise it hides them and sets the check.
    ''' </summary>
    Private Sub mnuHideTooltips_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHideTooltips.Click
        If mnuHideTooltips.Checked Then
            ShowTooltips()
            mnuHideTooltips.Checked = False
        Else
            HideTooltips()
            mnuHideTooltips.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' A file named on the command line is opened as File > Open or Open Environment opens it.
    ''' </summary>
    Private Sub frmSystems_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' The extension is lower-cased before comparing, so the extension constants must be lower
        ' case and written without their dot. When glbFileName has no extension, nothing matches
        ' and nothing opens.
        Select Case Path.GetExtension(glbFileName).ToLower
            Case "." & mstrFileExtension
                StartFileOpen(glbFileName)
            Case "." & mstrFileExtensionEnv, "." & mstrFileExtensionEnv1, "." & mstrFileExtensionEnv2, "." & mstrFileExtensionEnv4
                StartEnvFileOpen(glbFileName)
        End Select
    End Sub

    ''' <summary>
    ''' The Accept button hands all of its work to UpdateData.
    ''' </summary>
    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        UpdateData()
    End Sub

End Class
