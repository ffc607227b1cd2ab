''' <summary>
''' Starting the main form directly and through Main.StartMain must show it with no dialog. The
''' second test runs from the temp folder, and its Finally restores the working folder even if an
''' assert fails.
''' </summary>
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

    <Fact>
    Public Sub MainWindowStartsFromAnotherFolder()
        Dim folder As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = IO.Path.GetTempPath()
        Try
            Ui.Run(Sub()
                       Dim frm As frmSystems = Main.StartMain()
                       Assert.True(frm.Visible)
                       Assert.Empty(Ui.Dialogs)
                   End Sub)
        Finally
            Environment.CurrentDirectory = folder
        End Try
    End Sub
End Class
