''' <summary>
''' Helpers shared by the main window and the plot windows: the number test of the integrators,
''' the text of the system and environment files that FileOps reads back, web pages and print
''' previews.
''' </summary>
Public Module Common

    ''' <summary>
    ''' False for text that is no number, and for NaN and the infinities, which end a curve.
    ''' </summary>
    Public Function IsANumber(ByVal text As String) As Boolean
        Dim dblValue As Double
        If Not Double.TryParse(text, dblValue) Then Return False
        Return Not (Double.IsNaN(dblValue) Or Double.IsInfinity(dblValue))
    End Function

    ''' <summary>
    ''' The 37 lines of a system file in the order of FileOps.LoadFunction.
    ''' </summary>
    Public Function ConstructStringToSave() As String
        Dim strOutput As String = ""
        Dim i As Integer
        With frmSystems.mSystem
            For i = 0 To 5
                strOutput &= .equation(i) & vbCr & .init_variables(i) & vbCr
            Next i
            For i = 0 To 19
                strOutput &= .init_parameters(i) & vbCr
            Next i
            strOutput &= .t_start & vbCr & .t_end & vbCr & .expression & vbCr & .comment & vbCr & .stepsize & vbCr
        End With
        Return strOutput
    End Function

    ''' <summary>
    ''' The first 71 lines of an environment file in the order of FileOps.LoadEnvFunction, written
    ''' from the system of plot window 1, 2 or 4. The window adds its own lines after these.
    ''' </summary>
    Public Function ConstructEnvStringToSave(ByVal window As Integer) As String
        Dim objSystem As Object
        Dim strOutput As String
        Dim i As Integer
        Select Case window
            Case 1
                objSystem = frmPlot1.mSystem
            Case 2
                objSystem = frmPlot2.mSystem
            Case Else
                objSystem = frmPlot4.mSystem
        End Select
        strOutput = window & vbCr
        For i = 0 To 5
            strOutput &= objSystem.equation(i) & vbCr & objSystem.variables(i) & vbCr & _
                objSystem.init_variables(i) & vbCr & objSystem.selected(i) & vbCr
        Next i
        For i = 0 To 19
            strOutput &= objSystem.parameters(i) & vbCr & objSystem.init_parameters(i) & vbCr
        Next i
        strOutput &= objSystem.t_start & vbCr & objSystem.t_end & vbCr & objSystem.expression & vbCr & _
            objSystem.comment & vbCr & objSystem.stepsize & vbCr & objSystem.expressionselected & vbCr
        Return strOutput
    End Function

    ''' <summary>
    ''' Opens a web page in the browser. On Unix the address goes to xdg-open.
    ''' </summary>
    Public Sub OpenWebPage(ByVal url As String)
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            Process.Start(New ProcessStartInfo("xdg-open", url) With {.UseShellExecute = False})
        Else
            Process.Start(url)
        End If
    End Sub

    ''' <summary>
    ''' Shows a print preview. Mono's preview only writes a line when its Print button is pressed,
    ''' so on Unix that button prints the document.
    ''' </summary>
    Public Sub ShowPrintPreview(ByVal dlgPreview As PrintPreviewDialog)
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            For Each ctl As Control In dlgPreview.Controls
                If TypeOf ctl Is ToolBar Then
                    RemoveHandler DirectCast(ctl, ToolBar).ButtonClick, AddressOf PreviewToolBar_ButtonClick
                    AddHandler DirectCast(ctl, ToolBar).ButtonClick, AddressOf PreviewToolBar_ButtonClick
                End If
            Next
        End If
        dlgPreview.ShowDialog()
    End Sub

    Private Sub PreviewToolBar_ButtonClick(ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs)
        ' The Print button is the first, tagged 0. The preview left its own controller on the
        ' document, so the printer's is set back first.
        If e.Button.Tag IsNot Nothing AndAlso e.Button.Tag.Equals(0) Then
            Dim docPrint As Drawing.Printing.PrintDocument = DirectCast(DirectCast(sender, ToolBar).FindForm(), PrintPreviewDialog).Document
            docPrint.PrintController = New Drawing.Printing.StandardPrintController
            docPrint.Print()
        End If
    End Sub

End Module
