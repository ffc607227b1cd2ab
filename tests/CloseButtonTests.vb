Imports System.Runtime.InteropServices

Public Class CloseButtonTests
    <DllImport("libX11.so.6")> Private Shared Function XOpenDisplay(ByVal name As IntPtr) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XInternAtom(ByVal display As IntPtr, ByVal name As String, ByVal onlyIfExists As Boolean) As Long
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XSendEvent(ByVal display As IntPtr, ByVal window As IntPtr, ByVal propagate As Boolean, ByVal mask As IntPtr, ByVal xevent() As Long) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XCloseDisplay(ByVal display As IntPtr) As Integer
    End Function

    ''' <summary>Sends the form the close that a window manager sends: WM_PROTOCOLS / WM_DELETE_WINDOW.</summary>
    Private Shared Sub CloseFromTitleBar(ByVal frm As Form)
        Dim display As IntPtr = XOpenDisplay(IntPtr.Zero)
        ' An XClientMessageEvent laid out in the longs of an XEvent.
        Dim xevent(23) As Long
        xevent(0) = 33
        xevent(3) = display.ToInt64
        xevent(4) = frm.Handle.ToInt64
        xevent(5) = XInternAtom(display, "WM_PROTOCOLS", False)
        xevent(6) = 32
        xevent(7) = XInternAtom(display, "WM_DELETE_WINDOW", False)
        XSendEvent(display, frm.Handle, False, IntPtr.Zero, xevent)
        XCloseDisplay(display)
    End Sub

    <Fact>
    Public Sub CloseFromTheTitleBarWaitsForTheEndOfTheRun()
        Ui.Run(Sub()
                   Dim frm As frmSystems = Main.Accept("y", "-x", "1", "0", "1000")
                   Main.Click(frm, "Numerical")
                   Dim numerics As frmNumerics = DirectCast(frmNumerics.mfrm, frmNumerics)
                   numerics.txtS.Text = "10"
                   numerics.rbtEuler.Checked = True
                   Main.Click(numerics, "Apply")
                   numerics.txtS.Text = "0.0001"
                   numerics.rbtResult.Checked = True
                   ' Closes from the title bar during the run, then aborts it a second later.
                   Dim ticks As Integer
                   Dim closer As New Timer With {.Interval = 200}
                   AddHandler closer.Tick, Sub()
                                               ticks += 1
                                               If ticks = 1 Then CloseFromTitleBar(numerics)
                                               If ticks = 6 Then
                                                   closer.Stop()
                                                   numerics.btnAbort.PerformClick()
                                               End If
                                           End Sub
                   closer.Start()
                   Main.Click(numerics, "Apply")
                   Assert.Equal(6, ticks)
                   Assert.True(numerics.Visible)
                   Assert.True(frmNumerics.F1.Visible)
                   Assert.False(frmSystems.mblnShowNumericButton)
                   CloseFromTitleBar(numerics)
                   Ui.Pump(500)
                   Assert.False(numerics.Visible)
                   Assert.True(frmSystems.mblnShowNumericButton)
               End Sub)
    End Sub
End Class
