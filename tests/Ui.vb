Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test code on one long-lived UI thread, answers the modal dialogs that the program opens
''' (recording their text), and collects exceptions raised inside event handlers.
''' </summary>
Public Module Ui
    ''' <summary>
    ''' Run adds an action to this queue, and the single UI thread runs the actions one at a time in
    ''' order.
    ''' </summary>
    Private ReadOnly mQueue As New BlockingCollection(Of Action)
    ''' <summary>
    ''' The thread is created on the first Run and lives for the whole process. It is a background
    ''' thread so it does not keep the process running.
    ''' </summary>
    Private mThread As Thread
    Private mTimer As System.Windows.Forms.Timer

    ''' <summary>Texts of the dialogs closed during the current Run.</summary>
    Public Dialogs As New List(Of String)
    ''' <summary>What a file dialog is given; Nothing cancels it.</summary>
    Public FileName As String
    ''' <summary>The result given to a message box.</summary>
    Public Answer As DialogResult = DialogResult.OK
    ''' <summary>
    ''' Exceptions from event handlers arrive through Application.ThreadException. Run rethrows the
    ''' first one after its action ends.
    ''' </summary>
    Public HandlerErrors As New List(Of Exception)
    ''' <summary>Answers the program's own dialogs when set.</summary>
    Public OnDialog As Action(Of Form)
    ''' <summary>The documents shown in print previews.</summary>
    Public Previews As New List(Of System.Drawing.Printing.PrintDocument)

    ''' <summary>
    ''' Run blocks the caller until the action has run on the UI thread. Whether the action passes
    ''' or fails, it resets FileName, OnDialog and Answer and disposes every open form, so no test
    ''' inherits another's windows or answers.
    ''' </summary>
    Public Sub Run(ByVal action As Action)
        If mThread Is Nothing Then
            mThread = New Thread(AddressOf RunLoop)
            ' Windows Forms controls and dialogs need a single-threaded apartment.
            mThread.SetApartmentState(ApartmentState.STA)
            mThread.IsBackground = True
            mThread.Start()
        End If
        Dim err As Exception = Nothing
        Dim done As New ManualResetEventSlim(False)
        mQueue.Add(Sub()
                       Try
                           Dialogs.Clear()
                           Previews.Clear()
                           HandlerErrors.Clear()
                           action()
                           If HandlerErrors.Count > 0 Then Throw HandlerErrors(0)
                       Catch ex As Exception
                           err = ex
                       Finally
                           FileName = Nothing
                           OnDialog = Nothing
                           Answer = DialogResult.OK
                           ' OpenForms is copied first, because disposing a form removes it from
                           ' that collection.
                           For Each frm As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
                               frm.Dispose()
                           Next
                           done.Set()
                       End Try
                   End Sub)
        done.Wait()
        ' The failure is wrapped with the original as its inner exception, which keeps the UI
        ' thread's stack trace.
        If err IsNot Nothing Then Throw New Exception(err.Message, err)
    End Sub

    Private Sub RunLoop()
        ' CatchException sends handler exceptions to ThreadException instead of ending the thread.
        Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)
        AddHandler Application.ThreadException, Sub(s, e) HandlerErrors.Add(e.Exception)
        ' This timer lives on the UI thread, so it also ticks inside a modal dialog's message loop
        ' or DoEvents. That is how a dialog gets answered while the test code waits in ShowDialog.
        mTimer = New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler mTimer.Tick, AddressOf AnswerDialogs
        mTimer.Start()
        For Each action As Action In mQueue.GetConsumingEnumerable()
            action()
        Next
    End Sub

    ''' <summary>Lets the program's own timers and repaints run for a while.</summary>
    Public Sub Pump(ByVal milliseconds As Integer)
        ' The wait is measured by wall clock, pumping messages every 10 ms until it ends.
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        Do While Now < until
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Each modal form is handled by the first case that fits: a program message box with a
    ''' msgbox_text field, a file dialog when FileName is set, a program form when OnDialog is set,
    ''' a print preview, and otherwise a button named by Answer.
    ''' </summary>
    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each frm As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            If Not frm.Modal Then Continue For
            Dim textField As FieldInfo = frm.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim openSave As Button = DirectCast(Find(frm, Function(c) TypeOf c Is Button AndAlso (c.Text = "Open" Or c.Text = "Save")), Button)
            If textField IsNot Nothing Then
                Dialogs.Add(CStr(textField.GetValue(frm)))
                frm.DialogResult = Answer
            ElseIf openSave IsNot Nothing AndAlso FileName IsNot Nothing Then
                Dialogs.Add(frm.Text)
                ' The file name goes into the first combo box whose exact type is ComboBox with an
                ' editable DropDown style.
                Find(frm, Function(c) c.GetType Is GetType(ComboBox) AndAlso DirectCast(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown).Text = FileName
                openSave.PerformClick()
            ElseIf OnDialog IsNot Nothing AndAlso frm.GetType.Assembly Is GetType(frmSystems).Assembly Then
                Dialogs.Add(frm.Text)
                OnDialog(frm)
            ElseIf TypeOf frm Is PrintPreviewDialog Then
                Dialogs.Add("Preview")
                Previews.Add(DirectCast(frm, PrintPreviewDialog).Document)
                frm.DialogResult = DialogResult.Cancel
            Else
                ' Another dialog gets the button that Answer names, or is cancelled.
                Dialogs.Add(frm.Text)
                ' Answer.ToString gives the enum name, such as Yes, and ampersands are removed so
                ' that a caption like &Yes matches.
                Dim btn As Button = DirectCast(Find(frm, Function(c) TypeOf c Is Button AndAlso c.Text.Replace("&", "") = Answer.ToString), Button)
                If btn IsNot Nothing Then btn.PerformClick() Else frm.DialogResult = DialogResult.Cancel
            End If
        Next
    End Sub

    <DllImport("libX11.so.6")> Private Function XOpenDisplay(ByVal name As IntPtr) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Function XInternAtom(ByVal display As IntPtr, ByVal name As String, ByVal onlyIfExists As Boolean) As Long
    End Function
    <DllImport("libX11.so.6")> Private Function XSendEvent(ByVal display As IntPtr, ByVal window As IntPtr, ByVal propagate As Boolean, ByVal mask As IntPtr, ByVal xevent() As Long) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Function XCloseDisplay(ByVal display As IntPtr) As Integer
    End Function

    ''' <summary>Sends the form the close that a window manager sends: WM_PROTOCOLS / WM_DELETE_WINDOW.</summary>
    Public Sub CloseFromTitleBar(ByVal frm As Form)
        ' A separate display connection is opened for the send and closed right after it.
        Dim display As IntPtr = XOpenDisplay(IntPtr.Zero)
        ' An XClientMessageEvent laid out in the longs of an XEvent.
        Dim xevent(23) As Long
        xevent(0) = 33
        xevent(3) = display.ToInt64
        xevent(4) = frm.Handle.ToInt64
        xevent(5) = XInternAtom(display, "WM_PROTOCOLS", False)
        xevent(6) = 32
        xevent(7) = XInternAtom(display, "WM_DELETE_WINDOW", False)
        ' The event goes straight to the form's window, with no propagation and an empty event
        ' mask.
        XSendEvent(display, frm.Handle, False, IntPtr.Zero, xevent)
        XCloseDisplay(display)
    End Sub

    ''' <summary>
    ''' The search is depth-first and returns the first match in child order, checking each control
    ''' before its children. It returns Nothing when no control matches.
    ''' </summary>
    Public Function Find(ByVal parent As Control, ByVal test As Func(Of Control, Boolean)) As Control
        For Each c As Control In parent.Controls
            If test(c) Then Return c
            Dim inner As Control = Find(c, test)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function
End Module
