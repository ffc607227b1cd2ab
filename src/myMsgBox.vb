' A replacement for the standard message box. The public shared Show overloads mirror
' MessageBox.Show: each stores its own argument in a shared field or applies it straight to one
' shared form instance, then calls the next shorter overload. The chain ends in the private
' parameterless Show, which applies the look-and-feel settings, positions the form, beeps and
' shows it modally. Setting the label text triggers resizing of the label and form and re-centring
' of the buttons. Closing the form resets every shared field and setting, unhooks the click
' handlers of the stored button set, and swaps in a fresh form, so one call must finish before the
' next starts configuring.
Imports System.Drawing
Imports System.Drawing.Text
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports Microsoft.Win32

Partial Friend Class myMsgBox
  Inherits System.Windows.Forms.Form

#Region " Shared variables to reference when displaying and formatting the message box"
   ''' <summary>
   ''' The icon drawn by pnlIcon_Paint. It is created anew for each call that passes an icon and is
   ''' disposed and cleared in OnClosed.
   ''' </summary>
   Private Shared _displayIcon As Icon
   ''' <summary>
   ''' Read by Position for centring on the owner. It is cleared after every display.
   ''' </summary>
   Private Shared _owner As IWin32Window
   Private Shared _text, _caption As String
   ''' <summary>
   ''' The button set of the current call. PositionButtons reads it for layout and OnClosed reads it
   ''' to know which click handlers to remove; 0 is the MessageBoxButtons.OK value.
   ''' </summary>
   Private Shared _buttons As MessageBoxButtons
   Private Shared _icon As MessageBoxIcon
   Private Shared _defaultButton As MessageBoxDefaultButton
   Private Shared _options As MessageBoxOptions
#End Region

#Region " Shared instance variable to access nonstatic members "
   ''' <summary>
   ''' The single form that all shared members configure. OnClosed replaces it after each display,
   ''' because Show disposes the form once ShowDialog returns.
   ''' </summary>
   Private Shared _Instance As New myMsgBox
#End Region

#Region " Shared variables that allow external clients to modify the look and feel of the message box "
   ''' <summary>
   ''' (-1, -1) means no location was chosen. Position checks only X, so any negative X falls back
   ''' to centring whatever Y is.
   ''' </summary>
   Public Shared InitialLocation As New Point(-1, -1)
   ''' <summary>
   ''' Takes effect only when an owner was passed to one of the owner overloads.
   ''' </summary>
   Public Shared CenterOnOwner As Boolean
   Public Shared ClientBackColor As Color
   Public Shared ClientForeColor As Color
   Public Shared ButtonFlatStyle As FlatStyle = FlatStyle.Standard
   Public Shared BlinkText As Boolean
   ''' <summary>
   ''' Milliseconds the text stays visible while blinking; the hidden phase lasts a quarter of it,
   ''' so 1000 gives 250 ms hidden.
   ''' </summary>
   Public Shared BlinkInterval As Integer = 1000
   Public Shared ButtonColor As Color
   ''' <summary>
   ''' Copied into a new Font for the label rather than assigned directly; Show disposes that copy
   ''' after the dialog closes.
   ''' </summary>
   Public Shared TextFont As Font
#End Region

#Region " Shared Show methods --- one for each possible set of input parameters "
   ''' <summary>
   ''' The last step of every overload chain. By this point text, buttons, icon and default button
   ''' are already on _Instance, and this method adds only colours, style, blinking and position.
   ''' </summary>
   Private Shared Function Show() As DialogResult
      'Here we perform all of the displaying and formatting of the message box
      If Not IsNothing(ButtonColor) Then
         _Instance.btn1.BackColor = ButtonColor
         _Instance.btn2.BackColor = ButtonColor
         _Instance.btn3.BackColor = ButtonColor
      End If
      If Not IsNothing(ClientBackColor) Then _Instance.BackColor = ClientBackColor
      If Not IsNothing(ClientForeColor) Then _Instance.ForeColor = ClientForeColor
      _Instance.btn1.FlatStyle = ButtonFlatStyle
      _Instance.btn2.FlatStyle = ButtonFlatStyle
      _Instance.btn3.FlatStyle = ButtonFlatStyle
      ' Only enabled here. OnClosed resets BlinkText to False, so blinking must be requested again
      ' before each call.
      If BlinkText = True Then _Instance.tmrBlinkText.Enabled = True
      ' Runs after the label text has resized the form, so centring uses the final width and
      ' height.
      Position()
      Beep()
      Dim dlg As myMsgBox = _Instance
      ' Captured before ShowDialog because OnClosed sets TextFont to Nothing while the dialog
      ' closes.
      Dim textFontSet As Boolean = Not IsNothing(TextFont)
      Dim result As DialogResult = dlg.ShowDialog
      ' The label font is read before the form is disposed. It is disposed only when it is the
      ' copy made in Show(text), never the font the label inherits from the form.
      Dim labelFont As Font = dlg.lblText.Font
      ' OnClosed has already put a new form in _Instance, so this releases only the form that was
      ' just shown.
      dlg.Dispose()
      If textFontSet Then labelFont.Dispose()
      Return result
   End Function
   ''' <summary>
   ''' The innermost public overload, which every other overload reaches. It assigns the text last,
   ''' so lblText_TextChanged measures with the font, button set and icon width that the outer
   ''' overloads already applied.
   ''' </summary>
   Public Shared Function Show(ByVal text As String) As DialogResult
      'Here we assign the incoming arguments to the appropriate class-level variables for storage and display (or processing)
      With _Instance
         ' Baseline button tops before the text-change handler moves them. PositionButtons later
         ' sets the final tops from the form height.
         .btn1.Top = 80
         .btn2.Top = 80
         .btn3.Top = 80
      End With
      ' Multi-line text is left-aligned and a single line is centred. lblText_TextChanged may
      ' still switch to MiddleLeft when the text is taller than the label.
      If text.IndexOf(Environment.NewLine) > -1 Then
         _Instance.lblText.TextAlign = ContentAlignment.MiddleLeft
      Else
         _Instance.lblText.TextAlign = ContentAlignment.MiddleCenter
      End If
      ' The font is set before the text so the measurement in lblText_TextChanged uses it.
      If Not IsNothing(TextFont) Then
         _Instance.lblText.Font = New Font(TextFont, TextFont.Style)
         _Instance.CustomizeButtons(_buttons)
      End If
      ' Overloads without a buttons argument leave _buttons at 0, which is the OK value, so a
      ' single OK button is laid out here. When CustomizeButtons runs again for the same set, its
      ' remove-then-add keeps one handler per button.
      If IsNothing(_buttons) Or _buttons = 0 Then
         _buttons = 0
         _Instance.CustomizeButtons(_buttons)
      End If
      ' Assigning lblText.Text raises TextChanged, which sizes the label and form and places the
      ' buttons.
      _text = text
      _Instance.lblText.Text = text
      'Here we display the message box with the properties just assigned
      Return Show()
   End Function
   ''' <summary>
   ''' Stores the owner for Position. The form's Owner is set only when the window is a Form; for
   ''' any other IWin32Window it becomes Nothing.
   ''' </summary>
   Public Shared Function Show(ByVal owner As IWin32Window, ByVal text As String) As DialogResult
      'Here we assign the incoming arguments to the appropriate class-level variables for storage and display (or processing)
      _owner = owner
      _Instance.Owner = TryCast(owner, Form)
      'Here we display the message box with the properties just assigned
      Return Show(text)
   End Function
   ''' <summary>
   ''' The caption becomes the form's title-bar text directly.
   ''' </summary>
   Public Shared Function Show(ByVal text As String, ByVal caption As String) As DialogResult
      'Here we assign the incoming arguments to the appropriate class-level variables for storage and display (or processing)
      _Instance.Text = caption
      'Here we display the message box with the properties just assigned
      Return Show(text)
   End Function
   Public Shared Function Show(ByVal owner As IWin32Window, ByVal text As String, ByVal caption As String) As DialogResult
      'Here we assign the incoming arguments to the appropriate class-level variables for storage and display (or processing)
      _owner = owner
      _Instance.Owner = TryCast(owner, Form)
      'Here we display the message box with the properties just assigned
      Return Show(text, caption)
   End Function
   ''' <summary>
   ''' The button set is applied before the text so the layout done on the text change knows which
   ''' buttons are visible.
   ''' </summary>
   Public Shared Function Show(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons) As DialogResult
      'Here we assign the incoming arguments to the appropriate class-level variables for storage and display (or processing)
      _buttons = buttons
      _Instance.CustomizeButtons(buttons)
      'Here we display the message box with the properties just assigned
      Return Show(text, caption)
   End Function
   Public Shared Function Show(ByVal owner As IWin32Window, ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons) As DialogResult
      'Here we assign the incoming arguments to the appropriate class-level variables for storage and display (or processing)
      _owner = owner
      _Instance.Owner = TryCast(owner, Form)
      'Here we display the message box with the properties just assigned
      Return Show(text, caption, buttons)
   End Function
   ''' <summary>
   ''' Each system icon is requested at the asterisk icon's size. The icon container is the icon
   ''' width plus a 20 px margin, so a 32 px icon gives 52 px; with no icon it is 10 px.
   ''' </summary>
   Public Shared Function Show(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon) As DialogResult
      'Here we assign the incoming arguments to the appropriate class-level variables for storage and display (or processing)
      _icon = icon
      Select Case icon
         Case MessageBoxIcon.Asterisk
            _displayIcon = New Icon(SystemIcons.Asterisk, SystemIcons.Asterisk.Size)
         Case MessageBoxIcon.Error
            _displayIcon = New Icon(SystemIcons.Error, SystemIcons.Asterisk.Size)
         Case MessageBoxIcon.Exclamation
            _displayIcon = New Icon(SystemIcons.Exclamation, SystemIcons.Asterisk.Size)
         Case MessageBoxIcon.Hand
            _displayIcon = New Icon(SystemIcons.Hand, SystemIcons.Asterisk.Size)
         Case MessageBoxIcon.Information
            _displayIcon = New Icon(SystemIcons.Information, SystemIcons.Asterisk.Size)
         Case MessageBoxIcon.None
            _displayIcon = Nothing
         Case MessageBoxIcon.Question
            _displayIcon = New Icon(SystemIcons.Question, SystemIcons.Asterisk.Size)
         Case MessageBoxIcon.Stop
            _displayIcon = New Icon(SystemIcons.Exclamation, SystemIcons.Asterisk.Size)
         Case MessageBoxIcon.Warning
            _displayIcon = New Icon(SystemIcons.Warning, SystemIcons.Asterisk.Size)
      End Select
      If Not IsNothing(_displayIcon) Then
         _Instance.pnlIconContainer.Width = _displayIcon.Width + 20
      Else
         _Instance.pnlIconContainer.Width = 10
      End If
      'Here we display the message box with the properties just assigned
      Return Show(text, caption, buttons)
   End Function
   ''' <summary>
   ''' The chosen button becomes AcceptButton so Enter clicks it. Button2 is ignored for the
   ''' one-button OK set, and Button3 is honoured only for the two three-button sets; otherwise no
   ''' AcceptButton is assigned here.
   ''' </summary>
   Public Shared Function Show(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal defaultButton As MessageBoxDefaultButton) As DialogResult
      'Here we assign the incoming arguments to the appropriate class-level variables for storage and display (or processing)
      _defaultButton = defaultButton
      Select Case defaultButton
         Case MessageBoxDefaultButton.Button1
            _Instance.AcceptButton = _Instance.btn1
            _Instance.btn1.NotifyDefault(True)
         Case MessageBoxDefaultButton.Button2
            If Not buttons = MessageBoxButtons.OK Then
               _Instance.AcceptButton = _Instance.btn2
               _Instance.btn2.NotifyDefault(True)
            End If
         Case MessageBoxDefaultButton.Button3
            If buttons = MessageBoxButtons.AbortRetryIgnore OrElse buttons = MessageBoxButtons.YesNoCancel Then
               _Instance.AcceptButton = _Instance.btn3
               _Instance.btn3.NotifyDefault(True)
            End If
      End Select
      'Here we display the message box with the properties just assigned
      Return Show(text, caption, buttons, icon)
   End Function
   Public Shared Function Show(ByVal owner As IWin32Window, ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal defaultButton As MessageBoxDefaultButton) As DialogResult
      'Here we assign the incoming arguments to the appropriate class-level variables for storage and display (or processing)
      _owner = owner
      _Instance.Owner = TryCast(owner, Form)
      'Here we display the message box with the properties just assigned
      Return Show(text, caption, buttons, icon, defaultButton)
   End Function
   ''' <summary>
   ''' The options are stored in _options and the chain continues with the defaultButton overload.
   ''' </summary>
   Public Shared Function Show(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal defaultButton As MessageBoxDefaultButton, ByVal options As MessageBoxOptions) As DialogResult
      'Here we assign the incoming arguments to the appropriate class-level variables for storage and display (or processing)
      _options = options
      Select Case options
         Case MessageBoxOptions.DefaultDesktopOnly, MessageBoxOptions.RightAlign, MessageBoxOptions.RtlReading
         Case MessageBoxOptions.ServiceNotification
      End Select
      'Here we display the message box with the properties just assigned
      Return Show(text, caption, buttons, icon, defaultButton)
   End Function
   ''' <summary>
   ''' The most complete overload. It stores the owner, then passes everything else down the chain.
   ''' </summary>
   Public Shared Function Show(ByVal owner As IWin32Window, ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal defaultButton As MessageBoxDefaultButton, ByVal options As MessageBoxOptions) As DialogResult
      'Here we assign the incoming arguments to the appropriate class-level variables for storage and display (or processing)
      _owner = owner
      _Instance.Owner = TryCast(owner, Form)
      'Here we display the message box with the properties just assigned
      Return Show(text, caption, buttons, icon, defaultButton, options)
   End Function
#End Region

   ''' <summary>
   ''' Sizes the inner panel to the icon, insets it 10 px, keeps the container at icon width plus
   ''' 20, and draws the icon scaled to the panel's client area. With no icon nothing is drawn.
   ''' </summary>
   Private Sub pnlIcon_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlIcon.Paint
      Dim gfx As Graphics = e.Graphics
      If Not IsNothing(_displayIcon) Then
         _Instance.pnlIcon.Height = _displayIcon.Height
         _Instance.pnlIcon.Location = New Point(10, 10)
         _Instance.pnlIcon.Width = _displayIcon.Width
         _Instance.pnlIconContainer.Width = _displayIcon.Width + 20
         gfx.DrawIcon(_displayIcon, _Instance.pnlIcon.ClientRectangle)
      End If
   End Sub
   ''' <summary>
   ''' The form height follows the label height plus 85 px for the buttons and border. The check
   ''' matters because the label can resize during construction of the first instance, before the
   ''' shared field holds it.
   ''' </summary>
   Private Sub lblText_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblText.Resize
      If Not IsNothing(_Instance) Then
         _Instance.Height = CInt(_Instance.lblText.Height) + 85
      End If
   End Sub
   ''' <summary>
   ''' Three cases: a chosen location is used as is; otherwise the form is centred on the owner form
   ''' when asked, or on the primary screen's working area. For example, a 1920 px wide area and a
   ''' 400 px form give Left = 760.
   ''' </summary>
   Private Shared Sub Position()
      If InitialLocation.X < 0 Then
         If CenterOnOwner = True AndAlso Not IsNothing(_owner) Then
            With _Instance
               ' The owner must be a Form here, because it is cast to Form to read its bounds.
               .Left = CType(_owner, Form).Left + ((CType(_owner, Form).Width - .Width) \ 2)
               .Top = CType(_owner, Form).Top + ((CType(_owner, Form).Height - .Height) \ 2)
            End With
            ' Only the left edge is kept on screen when the owner sits near the screen's left
            ' side.
            If _Instance.Left < 0 Then
               _Instance.Left = 0
            End If
         ElseIf CenterOnOwner = False Or IsNothing(_owner) Then
            _Instance.Left = Screen.PrimaryScreen.WorkingArea.Left + ((Screen.PrimaryScreen.WorkingArea.Width - _Instance.Width) \ 2)
            _Instance.Top = Screen.PrimaryScreen.WorkingArea.Top + ((Screen.PrimaryScreen.WorkingArea.Height - _Instance.Height) \ 2)
         End If
      Else
         _Instance.Left = InitialLocation.X
         _Instance.Top = InitialLocation.Y
      End If
   End Sub
   ''' <summary>
   ''' Puts every shared field and public setting back to its default so the next call starts clean,
   ''' then replaces the form.
   ''' </summary>
   Protected Overrides Sub OnClosed(ByVal e As EventArgs)
      MyBase.OnClosed(e)
      ' The button set is saved before _buttons is cleared below, because the handler removal at
      ' the end needs it.
      Dim closedButtons As MessageBoxButtons = _buttons
      If Not IsNothing(_displayIcon) Then _displayIcon.Dispose()
      _displayIcon = Nothing
      _owner = Nothing
      _text = ""
      _caption = ""
      _buttons = Nothing
      _icon = Nothing
      _defaultButton = Nothing
      _options = Nothing
      With InitialLocation
         .X = -1
         .Y = -1
      End With
      ButtonFlatStyle = FlatStyle.Standard
      BlinkText = False
      BlinkInterval = 1000
      ' Colours go back to the system control colours. Show applies them as they stand, so leaving
      ' them unset on the next call still gives normal colours.
      ClientBackColor = SystemColors.Control
      ClientForeColor = SystemColors.ControlText
      ButtonColor = New Color
      TextFont = Nothing
      ' Removes the same handlers CustomizeButtons attached for this set, in the same button
      ' order.
      Select Case closedButtons
         Case MessageBoxButtons.AbortRetryIgnore
            RemoveHandler btn1.Click, AddressOf AbortButton_Clicked
            RemoveHandler btn2.Click, AddressOf RetryButton_Clicked
            RemoveHandler btn3.Click, AddressOf IgnoreButton_Clicked
         Case MessageBoxButtons.OK
            RemoveHandler btn1.Click, AddressOf OKButton_Clicked
         Case MessageBoxButtons.OKCancel
            RemoveHandler btn1.Click, AddressOf OKButton_Clicked
            RemoveHandler btn2.Click, AddressOf CancelButton_Clicked
         Case MessageBoxButtons.RetryCancel
            RemoveHandler btn1.Click, AddressOf RetryButton_Clicked
            RemoveHandler btn2.Click, AddressOf CancelButton_Clicked
         Case MessageBoxButtons.YesNo
            RemoveHandler btn1.Click, AddressOf YesButton_Clicked
            RemoveHandler btn2.Click, AddressOf NoButton_Clicked
         Case MessageBoxButtons.YesNoCancel
            RemoveHandler btn1.Click, AddressOf YesButton_Clicked
            RemoveHandler btn2.Click, AddressOf NoButton_Clicked
            RemoveHandler btn3.Click, AddressOf CancelButton_Clicked
      End Select
      ' A fresh form for the next call. Show disposes the closed one after ShowDialog returns.
      _Instance = New myMsgBox
   End Sub

   ''' <summary>
   ''' Each click handler sets the result that ShowDialog returns and closes the form.
   ''' CustomizeButtons also sets the matching DialogResult on the button itself.
   ''' </summary>
   Private Sub AbortButton_Clicked(ByVal sender As Object, ByVal e As EventArgs)
      Me.DialogResult = DialogResult.Abort
      Me.Close()
   End Sub
   Private Sub RetryButton_Clicked(ByVal sender As Object, ByVal e As EventArgs)
      Me.DialogResult = DialogResult.Retry
      Me.Close()
   End Sub
   Private Sub IgnoreButton_Clicked(ByVal sender As Object, ByVal e As EventArgs)
      Me.DialogResult = DialogResult.Ignore
      Me.Close()
   End Sub
   Private Sub OKButton_Clicked(ByVal sender As Object, ByVal e As EventArgs)
      Me.DialogResult = DialogResult.OK
      Me.Close()
   End Sub
   Private Sub CancelButton_Clicked(ByVal sender As Object, ByVal e As EventArgs)
      Me.DialogResult = DialogResult.Cancel
      Me.Close()
   End Sub
   Private Sub YesButton_Clicked(ByVal sender As Object, ByVal e As EventArgs)
      Me.DialogResult = DialogResult.Yes
      Me.Close()
   End Sub
   Private Sub NoButton_Clicked(ByVal sender As Object, ByVal e As EventArgs)
      Me.DialogResult = DialogResult.No
      Me.Close()
   End Sub
   ''' <summary>
   ''' Escape clicks the form's CancelButton when one is assigned. Otherwise it just closes the
   ''' form, which a modal dialog reports as Cancel.
   ''' </summary>
   Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
      MyBase.OnKeyDown(e)
      If e.KeyCode = Keys.Escape Then
         'Click the Cancel button if it exists
         If Not IsNothing(Me.CancelButton) Then
            Me.CancelButton.PerformClick()
         Else
            'Just close the form without clicking a button if no Cancel button exists
            Me.Close()
         End If
      End If
   End Sub
   ''' <summary>
   ''' Measures the text in the label's font. If it is taller than the label, the label, Panel1 and
   ''' form grow by the overflow; if wider, the form widens. For example, a 40 px label and 70 px of
   ''' text give an offset of 30, so the label becomes 70 px and the form 155 px.
   ''' </summary>
   Private Sub lblText_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lblText.TextChanged
      Dim gfx As Graphics = lblText.CreateGraphics()
      Dim textsize As SizeF = gfx.MeasureString(lblText.Text, lblText.Font)
      If lblText.ClientRectangle.Height < textsize.Height Then
         ' The buttons move down by the overflow plus 5 px. PositionButtons below resets their
         ' tops from the form height anyway.
         btn1.Top += CInt(textsize.Height - lblText.Height) + 5
         btn2.Top = btn1.Top
         btn3.Top = btn1.Top
         Dim offset As Single = textsize.Height - lblText.ClientRectangle.Height
         With lblText
            .Height += CInt(offset)
         End With
         With Panel1
            .Height += CInt(offset)
         End With
         Me.Height = lblText.Height + 85
         ' Text that needed extra height is left-aligned even if it was a single centred line.
         lblText.TextAlign = ContentAlignment.MiddleLeft
      End If
      If lblText.Width < textsize.Width Then
         ' Widens the form by the overshoot plus 5 px; the label is not widened here.
         Me.Width += CInt(textsize.Width - lblText.Width) + 5
      End If
      ' Runs last so the buttons are placed against the final form width and height.
      PositionButtons()
      gfx.Dispose()
   End Sub
   ''' <summary>
   ''' Toggles the text colour between the label background, which hides it, and ClientForeColor.
   ''' The visible phase lasts BlinkInterval and the hidden phase a quarter of it. If the colour
   ''' matches neither, nothing changes.
   ''' </summary>
   Private Sub tmrBlinkText_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrBlinkText.Tick
      If lblText.ForeColor.ToArgb = lblText.BackColor.ToArgb Then
         lblText.ForeColor = ClientForeColor
         tmrBlinkText.Interval = BlinkInterval
      ElseIf lblText.ForeColor.ToArgb = ClientForeColor.ToArgb Then
         lblText.ForeColor = lblText.BackColor
         tmrBlinkText.Interval = CInt((0.25 * BlinkInterval))
      End If
   End Sub
   ''' <summary>
   ''' Lays the visible buttons out left to right, 10 px apart from x = 0, then shifts the group so
   ''' the free width is split evenly. For example, a 400 px form with two 75 px buttons: btn2 ends
   ''' at 160, half = 120, and the group spans 120 to 280.
   ''' </summary>
   Private Shared Sub PositionButtons()
      ' All tops sit 61 px above the form's bottom edge; the form height includes the title bar
      ' and border.
      _Instance.btn1.Top = _Instance.Height - 61
      _Instance.btn2.Top = _Instance.Height - 61
      _Instance.btn3.Top = _Instance.Height - 61
      If (_buttons = MessageBoxButtons.YesNoCancel) Or (_buttons = MessageBoxButtons.AbortRetryIgnore) Then
         _Instance.btn1.Left = 0
         _Instance.btn2.Left = _Instance.btn1.Right + 10
         _Instance.btn3.Left = _Instance.btn2.Right + 10
         Dim half As Integer = (_Instance.Width - _Instance.btn3.Right) \ 2
         Dim Offset As Integer = half - _Instance.btn1.Left
         _Instance.btn1.Left += Offset
         _Instance.btn2.Left += Offset
         _Instance.btn3.Left += Offset
      ElseIf (_buttons = MessageBoxButtons.OKCancel) Or (_buttons = MessageBoxButtons.RetryCancel) Or (_buttons = MessageBoxButtons.YesNo) Then
         _Instance.btn1.Left = 0
         _Instance.btn2.Left = _Instance.btn1.Right + 10
         Dim half As Integer = (_Instance.Width - _Instance.btn2.Right) \ 2
         Dim Offset As Integer = half - _Instance.btn1.Left
         _Instance.btn1.Left += Offset
         _Instance.btn2.Left += Offset
      ElseIf _buttons = MessageBoxButtons.OK Then
         _Instance.btn1.Left = 0
         Dim half As Integer = (_Instance.Width - _Instance.btn1.Right) \ 2
         Dim Offset As Integer = half - _Instance.btn1.Left
         _Instance.btn1.Left += Offset
      End If
   End Sub

   ''' <summary>
   ''' Captions, visibility and results of btn1 to btn3 for the set, with the click handlers that
   ''' OnClosed removes again.
   ''' </summary>
   Private Sub CustomizeButtons(ByVal buttons As MessageBoxButtons)
      ' Each set fills three parallel arrays: captions, results and handlers. Their length decides
      ' how many buttons show.
      Dim strCaptions() As String = Nothing
      Dim results() As DialogResult = Nothing
      Dim handlers() As EventHandler = Nothing
      Select Case buttons
         Case MessageBoxButtons.AbortRetryIgnore
            strCaptions = New String() {"&Abort", "&Retry", "&Ignore"}
            results = New DialogResult() {DialogResult.Abort, DialogResult.Retry, DialogResult.Ignore}
            handlers = New EventHandler() {AddressOf AbortButton_Clicked, AddressOf RetryButton_Clicked, AddressOf IgnoreButton_Clicked}
         Case MessageBoxButtons.OK
            strCaptions = New String() {"OK"}
            results = New DialogResult() {DialogResult.OK}
            handlers = New EventHandler() {AddressOf OKButton_Clicked}
         Case MessageBoxButtons.OKCancel
            strCaptions = New String() {"OK", "Cancel"}
            results = New DialogResult() {DialogResult.OK, DialogResult.Cancel}
            handlers = New EventHandler() {AddressOf OKButton_Clicked, AddressOf CancelButton_Clicked}
         Case MessageBoxButtons.RetryCancel
            strCaptions = New String() {"&Retry", "Cancel"}
            results = New DialogResult() {DialogResult.Retry, DialogResult.Cancel}
            handlers = New EventHandler() {AddressOf RetryButton_Clicked, AddressOf CancelButton_Clicked}
         Case MessageBoxButtons.YesNo
            strCaptions = New String() {"&Yes", "&No"}
            results = New DialogResult() {DialogResult.Yes, DialogResult.No}
            handlers = New EventHandler() {AddressOf YesButton_Clicked, AddressOf NoButton_Clicked}
         Case MessageBoxButtons.YesNoCancel
            strCaptions = New String() {"&Yes", "&No", "Cancel"}
            results = New DialogResult() {DialogResult.Yes, DialogResult.No, DialogResult.Cancel}
            handlers = New EventHandler() {AddressOf YesButton_Clicked, AddressOf NoButton_Clicked, AddressOf CancelButton_Clicked}
      End Select
      ' Button i is shown only when the set has an i-th caption; for YesNo, btn1 and btn2 show and
      ' btn3 is hidden.
      Dim btns() As Button = {btn1, btn2, btn3}
      For i As Integer = 0 To 2
         btns(i).Visible = i < strCaptions.Length
         If btns(i).Visible Then
            btns(i).Text = strCaptions(i)
            btns(i).DialogResult = results(i)
            ' Removing before adding keeps a single handler even when one call chain runs
            ' CustomizeButtons more than once for the same set.
            RemoveHandler btns(i).Click, handlers(i)
            AddHandler btns(i).Click, handlers(i)
         End If
      Next i
   End Sub

   ''' <summary>
   ''' Private, so the only instances are the one created for the shared field and the one OnClosed
   ''' creates; callers go through the shared Show overloads.
   ''' </summary>
   Private Sub New()
      MyBase.New()
      InitializeComponent()
   End Sub

End Class
