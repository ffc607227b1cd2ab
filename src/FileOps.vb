' Drives the common file dialogs to pick, read and write files of a fixed extension, and fills the
' shared model and settings on frmSystems from the chosen file. A constructor fixes the
' extensions, the title and which dialog is used. The open methods set the dialog filter, show it
' and check the chosen name with GetExtension. They then either load the file through LoadFunction
' or LoadEnvFunction, or only record the path. FileSaveText writes whatever was last put into
' TextSave, and each successful call updates FileName for callers to read afterwards.
Imports System.IO

Public Class FileOps
  ''' <summary>
  ''' The extension is given without a leading dot, since the filters put "*." in front of it; for
  ''' example "sys" with title "System" builds the filter "System Files (*.sys)|*.sys".
  ''' </summary>
  Private _FileExtension As String
  Private _FileExtension1 As String
  Private _FileExtension2 As String
  Private _FileExtension4 As String
  Private _Title As String
  ''' <summary>
  ''' Replaced by the dialog passed to either open constructor; with the save constructor it stays
  ''' as this fresh dialog.
  ''' </summary>
  Private _OpenFileDialog As New OpenFileDialog
  ''' <summary>
  ''' Set only by the save constructor, so FileSaveText and GetFileSaveName need an object built
  ''' with a SaveFileDialog; otherwise this is Nothing and its first use throws.
  ''' </summary>
  Private _SaveFileDialog As SaveFileDialog
  Private _TextSave As String
  ''' <summary>
  ''' Set only to an empty string when an open is cancelled or rejected; the loaders put the file's
  ''' contents into frmSystems, not here.
  ''' </summary>
  Private _TextLoad As String
  ''' <summary>
  ''' Holds the bare name without folder or extension after a load or FileSaveText, but the full
  ''' path after GetFileOpenName or GetFileSaveName.
  ''' </summary>
  Private _FileName As String

  Public ReadOnly Property TextLoad() As String
    Get
      Return _TextLoad
    End Get
  End Property

  Public WriteOnly Property TextSave() As String
    Set(ByVal Value As String)
      _TextSave = Value
    End Set
  End Property

  Public ReadOnly Property FileName() As String
    Get
      Return _FileName
    End Get
  End Property

  Public Sub New(ByVal FileExtension As String, ByVal Title As String, ByVal OpenFileDialog As OpenFileDialog)
    _FileExtension = FileExtension
    _Title = Title
    _OpenFileDialog = OpenFileDialog
  End Sub

  ''' <summary>
  ''' Used for environment files: FileOpenAndReadEnvText accepts any of the four extensions, while
  ''' the other open methods look only at FileExtension.
  ''' </summary>
  Public Sub New(ByVal FileExtension As String, ByVal FileExtension1 As String, ByVal FileExtension2 As String, ByVal FileExtension4 As String, ByVal Title As String, ByVal OpenFileDialog As OpenFileDialog)
    _FileExtension = FileExtension
    _FileExtension1 = FileExtension1
    _FileExtension2 = FileExtension2
    _FileExtension4 = FileExtension4
    _Title = Title
    _OpenFileDialog = OpenFileDialog
  End Sub

  Public Sub New(ByVal FileExtension As String, ByVal Title As String, ByVal SaveFileDialog As SaveFileDialog)
    _FileExtension = FileExtension
    _Title = Title
    _SaveFileDialog = SaveFileDialog
  End Sub

  ''' <summary>
  ''' Returns False without loading when the dialog is cancelled, no name is given, or the extension
  ''' differs from FileExtension ignoring case; only a True result means frmSystems was refilled.
  ''' </summary>
  Public Function FileOpenAndReadText() As Boolean
    With _OpenFileDialog
      .DefaultExt = _FileExtension
      .Filter = _Title + " Files (*." + _FileExtension + ")|*." + _FileExtension
      .FilterIndex = 1
    End With
    If _OpenFileDialog.ShowDialog <> DialogResult.OK Then
      _TextLoad = ""
      Return False
    End If
    'if no file specified then exit
    If _OpenFileDialog.FileName.Length = 0 Then
      _TextLoad = ""
      Return False
    End If

    'Make shure we open only files with specified extension
    If StrComp(GetExtension(_OpenFileDialog.FileName), _FileExtension, CompareMethod.Text) <> 0 Then
      MsgBox("Not a valid file.")
      _TextLoad = ""
      Return False
    End If
    ' An exception while reading passes straight out of this method, so a malformed file raises an
    ' error rather than returning False.
    LoadFunction(_OpenFileDialog.FileName)
    _FileName = GetFileName(_OpenFileDialog.FileName)
    Return True
  End Function

  Public Function FileOpenAndReadEnvText() As Boolean
    With _OpenFileDialog
      .DefaultExt = _FileExtension
      ' With extensions "sys", "a", "b" and "c" the filter becomes one entry, "Environment Files
      ' (*.sys; *.a; *.b; *.c)|*.sys;*.a;*.b;*.c;", listing all four patterns.
      .Filter = "Environment Files (*." + _FileExtension + "; *." + _FileExtension1 + "; *." + _FileExtension2 + "; *." + _FileExtension4 + _
        ")|*." + _FileExtension + ";" + "*." + _FileExtension1 + ";" + "*." + _FileExtension2 + ";" + "*." + _FileExtension4 + ";"
      .FilterIndex = 1
    End With
    If _OpenFileDialog.ShowDialog <> DialogResult.OK Then
      _TextLoad = ""
      Return False
    End If
    'if no file specified then exit
    If _OpenFileDialog.FileName.Length = 0 Then
      _TextLoad = ""
      Return False
    End If

    'Make shure we open only files with specified extension
    If StrComp(GetExtension(_OpenFileDialog.FileName), _FileExtension, CompareMethod.Text) <> 0 And _
      StrComp(GetExtension(_OpenFileDialog.FileName), _FileExtension1, CompareMethod.Text) <> 0 And _
      StrComp(GetExtension(_OpenFileDialog.FileName), _FileExtension2, CompareMethod.Text) <> 0 And _
      StrComp(GetExtension(_OpenFileDialog.FileName), _FileExtension4, CompareMethod.Text) <> 0 Then
      ' Reached only when the extension matches none of the four; And evaluates every comparison,
      ' so all four are computed each time.
      MsgBox("Not a valid file.")
      _TextLoad = ""
      Return False
    End If
    ' LoadEnvFunction closes the file even on error, but a line that CBool or CInt cannot convert
    ' still raises its exception out of this method.
    LoadEnvFunction(_OpenFileDialog.FileName)
    _FileName = GetFileName(_OpenFileDialog.FileName)
    Return True
  End Function

  ''' <summary>
  ''' Reads a system file of 37 lines in fixed order: six pairs of equation and initial value,
  ''' twenty parameter values, then start time, end time, expression, comment and step size. Every
  ''' variable, parameter and selection flag is reset to False. exists is set to True even when the
  ''' file is shorter, because ReadLine then returns Nothing.
  ''' </summary>
  Public Sub LoadFunction(ByVal Filename As String)

      Dim fr As System.IO.StreamReader
      Dim i As Integer
      Dim firstTime As Boolean

      fr = New StreamReader(Filename)
      firstTime = True

      For i = 0 To 5
          frmSystems.mSystem.equation(i) = fr.ReadLine()
          frmSystems.mSystem.variables(i) = False
          frmSystems.mSystem.init_variables(i) = fr.ReadLine()
          ' For a String, Visual Basic treats both Nothing and an empty line as equal to Nothing,
          ' so either one becomes "0".
          If frmSystems.mSystem.init_variables(i) = Nothing Then frmSystems.mSystem.init_variables(i) = "0"
          frmSystems.mSystem.selected(i) = False
      Next i
      For i = 0 To 19
          frmSystems.mSystem.parameters(i) = False
          frmSystems.mSystem.init_parameters(i) = fr.ReadLine()
      Next
      frmSystems.mSystem.t_start = fr.ReadLine()
      frmSystems.mSystem.t_end = fr.ReadLine()
      frmSystems.mSystem.expression = fr.ReadLine()
      frmSystems.mSystem.exists = True
      frmSystems.mSystem.comment = fr.ReadLine()
      frmSystems.mSystem.stepsize = fr.ReadLine()
      fr.Close()
      fr = Nothing

      ' Gives the bare name, for example "model" for "C:\a\model.sys".
      _FileName = GetFileName(Filename)
  End Sub

  ''' <summary>
  ''' Reads an environment file that extends the system layout. It starts with a plot-window number,
  ''' then four lines per equation (equation, variable flag, initial value, selection flag) and a
  ''' flag before each parameter. After those come the expression flag, fourteen axis limits, the
  ''' window size, axis index pairs and display settings. The window number decides how many lines
  ''' follow: 101 in all for window 1, 103 for window 2 and 108 for window 4.
  ''' </summary>
  Public Sub LoadEnvFunction(ByVal Filename As String)

    Dim fr As System.IO.StreamReader
    Dim i As Integer
    Dim firstTime As Boolean

    fr = New StreamReader(Filename)
    Try
      firstTime = True
      ' Must be read first, because both Select Case blocks below and the final mcboUp line depend
      ' on it.
      frmSystems.mintWhichPlotWindow = CInt(fr.ReadLine)
      For i = 0 To 5
        frmSystems.mSystem.equation(i) = fr.ReadLine()
        ' CBool accepts text such as "True" or "False"; other text raises InvalidCastException,
        ' which the Finally lets through after closing the file.
        frmSystems.mSystem.variables(i) = CBool(fr.ReadLine())
        frmSystems.mSystem.init_variables(i) = fr.ReadLine()
        If frmSystems.mSystem.init_variables(i) = Nothing Then frmSystems.mSystem.init_variables(i) = "0"
        frmSystems.mSystem.selected(i) = CBool(fr.ReadLine())
      Next i
      For i = 0 To 19
        frmSystems.mSystem.parameters(i) = CBool(fr.ReadLine())
        frmSystems.mSystem.init_parameters(i) = fr.ReadLine()
      Next i
      frmSystems.mSystem.t_start = fr.ReadLine()
      frmSystems.mSystem.t_end = fr.ReadLine()
      frmSystems.mSystem.expression = fr.ReadLine()
      frmSystems.mSystem.exists = True
      frmSystems.mSystem.comment = fr.ReadLine()
      frmSystems.mSystem.stepsize = fr.ReadLine()
      frmSystems.mSystem.expressionselected = CBool(fr.ReadLine())

      ' Fourteen lines, a minimum and maximum for each of the U, V, W, X, Y, Z and T axes, go
      ' straight into the text boxes without checking.
      frmSystems.mtxtUMin.Text = fr.ReadLine
      frmSystems.mtxtUMax.Text = fr.ReadLine
      frmSystems.mtxtVMin.Text = fr.ReadLine
      frmSystems.mtxtVMax.Text = fr.ReadLine
      frmSystems.mtxtWMin.Text = fr.ReadLine
      frmSystems.mtxtWMax.Text = fr.ReadLine
      frmSystems.mtxtXMin.Text = fr.ReadLine
      frmSystems.mtxtXMax.Text = fr.ReadLine
      frmSystems.mtxtYMin.Text = fr.ReadLine
      frmSystems.mtxtYMax.Text = fr.ReadLine
      frmSystems.mtxtZMin.Text = fr.ReadLine
      frmSystems.mtxtZMax.Text = fr.ReadLine
      frmSystems.mtxtTMin.Text = fr.ReadLine
      frmSystems.mtxtTMax.Text = fr.ReadLine

      'these determine the size of the window
      Select Case frmSystems.mintWhichPlotWindow
        Case 1
          frmSystems.mPlot1Width = CInt(fr.ReadLine)
          frmSystems.mPlot1Height = CInt(fr.ReadLine)
        Case 2
          frmSystems.mPlot2Width = CInt(fr.ReadLine)
          frmSystems.mPlot2Height = CInt(fr.ReadLine)
        Case 4
          frmSystems.mPlot4Width = CInt(fr.ReadLine)
          frmSystems.mPlot4Height = CInt(fr.ReadLine)
        ' For any other window number no lines are read here or in the next Select Case, so the
        ' following reads start at the line right after the axis limits.
        Case Else
          MsgBox("Problem in LoadEnvFunction")
      End Select

      'these say who the dependent and independent variables are
      Select Case frmSystems.mintWhichPlotWindow
        Case 1
          frmSystems.mDependentIndex = CInt(fr.ReadLine())
          frmSystems.mInDependentIndex = CInt(fr.ReadLine())
        Case 2
          frmSystems.mDependentIndex1 = CInt(fr.ReadLine())
          frmSystems.mInDependentIndex1 = CInt(fr.ReadLine())
          frmSystems.mDependentIndex2 = CInt(fr.ReadLine())
          frmSystems.mInDependentIndex2 = CInt(fr.ReadLine())
        Case 4
          frmSystems.mDependentIndex1 = CInt(fr.ReadLine())
          frmSystems.mInDependentIndex1 = CInt(fr.ReadLine())
          frmSystems.mDependentIndex2 = CInt(fr.ReadLine())
          frmSystems.mInDependentIndex2 = CInt(fr.ReadLine())
          frmSystems.mDependentIndex3 = CInt(fr.ReadLine())
          frmSystems.mInDependentIndex3 = CInt(fr.ReadLine())
          frmSystems.mDependentIndex4 = CInt(fr.ReadLine())
          frmSystems.mInDependentIndex4 = CInt(fr.ReadLine())
        Case Else
          MsgBox("Problem in LoadEnvFunction")
      End Select


      'switch to these to expand
      frmSystems.mTabIndex = CInt(fr.ReadLine())
      ' This line, the tab index line before it and the ten lines after it are read for every
      ' window; the lines wrapped in CInt must hold whole numbers.
      frmSystems.mchkCoordinatesState = fr.ReadLine
      frmSystems.mcboDecimals = CInt(fr.ReadLine)
      frmSystems.mrbtPlot1box = CInt(fr.ReadLine)
      frmSystems.mcboDirectionFieldX = CInt(fr.ReadLine)
      frmSystems.mcboDirectionFieldY = CInt(fr.ReadLine)
      frmSystems.mcboSolutionsH = CInt(fr.ReadLine)
      frmSystems.mcboSolutionsV = CInt(fr.ReadLine)
      frmSystems.mcboSameLength = fr.ReadLine
      frmSystems.mcboVector = fr.ReadLine
      frmSystems.mcboShowInit = fr.ReadLine
      frmSystems.mcboPlotForwardAndBackward = fr.ReadLine
      ' Only window 4 files carry this extra last line, which makes 108 lines against 101 and 103
      ' for windows 1 and 2.
      If frmSystems.mintWhichPlotWindow = 4 Then frmSystems.mcboUp = fr.ReadLine

    Finally
      ' Runs on success and on any conversion error, so the file is closed either way; after an
      ' error _FileName keeps its old value because the line setting it is never reached.
      fr.Close()
    End Try
    fr = Nothing

    _FileName = GetFileName(Filename)
  End Sub
  ''' <summary>
  ''' Uses the same dialog and checks as FileOpenAndReadText but reads nothing; it stores the full
  ''' chosen path in _FileName for the caller to open.
  ''' </summary>
  Public Function GetFileOpenName() As Boolean
    With _OpenFileDialog
      .DefaultExt = _FileExtension
      .Filter = _Title + " Files (*." + _FileExtension + ")|*." + _FileExtension
      .FilterIndex = 1
    End With
    If _OpenFileDialog.ShowDialog <> DialogResult.OK Then
      _TextLoad = ""
      Return False
    End If
    'if no file specified then exit
    If _OpenFileDialog.FileName.Length = 0 Then
      _TextLoad = ""
      Return False
    End If

    'Make shure we open only files with specified extension
    If StrComp(GetExtension(_OpenFileDialog.FileName), _FileExtension, CompareMethod.Text) <> 0 Then
      MsgBox("Not a valid file.")
      _TextLoad = ""
      Return False
    End If
    _FileName = _OpenFileDialog.FileName
    Return True
  End Function

  ''' <summary>
  ''' Writes _TextSave as one block to the chosen path, replacing any existing file, with no
  ''' extension check; an unset TextSave produces an empty file.
  ''' </summary>
  Public Function FileSaveText() As Boolean
    Dim sw As System.IO.StreamWriter
    With _SaveFileDialog
      .DefaultExt = _FileExtension
      .Filter = _Title + " Files (*." + _FileExtension + ")|*." + _FileExtension
      .FilterIndex = 1
    End With
    ' A cancelled dialog returns False and leaves _FileName unchanged.
    If _SaveFileDialog.ShowDialog() <> DialogResult.OK Then Return False
    If _SaveFileDialog.FileName.Length = 0 Then Return False

    sw = New StreamWriter(_SaveFileDialog.FileName)
    sw.Write(_TextSave)
    sw.Close()
    sw = Nothing
    _FileName = GetFileName(_SaveFileDialog.FileName)
    Return True
  End Function

  ''' <summary>
  ''' Works like FileSaveText but writes nothing, storing the full chosen path for the caller to
  ''' use.
  ''' </summary>
  Public Function GetFileSaveName() As Boolean
    With _SaveFileDialog
      .DefaultExt = _FileExtension
      .Filter = _Title + " Files (*." + _FileExtension + ")|*." + _FileExtension
      .FilterIndex = 1
    End With
    If _SaveFileDialog.ShowDialog() <> DialogResult.OK Then Return False
    If _SaveFileDialog.FileName.Length = 0 Then Return False
    _FileName = _SaveFileDialog.FileName
    Return True
  End Function

  ''' <summary>
  ''' A backslash or the platform's own separator ends the folder part, and the name is cut at the
  ''' first dot. For example, "C:\a\model.v2.sys" and "/a/my.dir/model.v2.sys" give "model".
  ''' </summary>
  Private Function GetFileName(ByVal flname As String) As String
    'Get last slash
    Dim j As Integer = -1
    ' j stays -1 when the name holds no separator, so Substring(j + 1) keeps the whole string.
    For i As Integer = 0 To flname.Length - 1
      If flname.Substring(i, 1) = "\" Or flname.Substring(i, 1) = IO.Path.DirectorySeparatorChar Then j = i
    Next
    'Remove path
    GetFileName = flname.Substring(j + 1)
    'Find first period
    j = GetFileName.IndexOf(".")
    'Make shure there is a dot
    If j <> -1 Then
      GetFileName = GetFileName.Substring(0, j)
    End If
  End Function

  ''' <summary>
  ''' The result is everything after the first dot of the name, the folder part being cut as in
  ''' GetFileName. For example, "C:\a\model.v2.sys" gives "v2.sys", and "/a/my.dir/model" gives "".
  ''' </summary>
  Private Function GetExtension(ByVal flname As String) As String
    'Get last slash
    Dim j As Integer = -1
    For i As Integer = 0 To flname.Length - 1
      If flname.Substring(i, 1) = "\" Or flname.Substring(i, 1) = IO.Path.DirectorySeparatorChar Then j = i
    Next
    'Remove path
    GetExtension = flname.Substring(j + 1)
    'Find first period
    j = GetExtension.IndexOf(".")
    If j <> -1 Then
      'Get extension
      GetExtension = GetExtension.Substring(j + 1)
    Else
      ' A name with no dot gives an empty extension, which does not equal a non-empty
      ' FileExtension, so the open methods reject such files.
      GetExtension = ""
    End If
  End Function
End Class
