''' <summary>
''' Checks that closing the numerics window from the title bar during a long numerical run does not
''' close it. The system is x' = y, y' = -x with t1 = 1000. A first Apply with step 10 and Euler
''' ends quickly, while the second, with step 0.0001, runs until Abort is pressed. A Windows Forms
''' timer ticks every 200 ms, and only while the run pumps messages. Its first tick asks for the
''' close and its sixth presses Abort, so Apply returns with ticks at 6. The window and F1 stay
''' visible, and mblnShowNumericButton stays false, until a close after the run hides the window and
''' sets the flag true.
''' </summary>
Public Class CloseButtonTests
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
                                               If ticks = 1 Then Ui.CloseFromTitleBar(numerics)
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
                   Ui.CloseFromTitleBar(numerics)
                   Ui.Pump(500)
                   Assert.False(numerics.Visible)
                   Assert.True(frmSystems.mblnShowNumericButton)
               End Sub)
    End Sub
End Class
