Public Class StartTests
    <Fact>
    Public Sub MainWindowStartsAsSubMainStartsIt()
        Ui.Run(Sub()
                   Dim frm As New frmSystems()
                   frm.Show()
                   Ui.Pump(200)
                   Assert.True(frm.Visible)
                   Assert.Equal(" Systems of ODEs", frm.Text)
                   Assert.NotNull(frmSystems.mEquation(0))
                   Assert.Empty(Ui.Dialogs)
               End Sub)
    End Sub
End Class
