Public Module StartModule
    Public glbFileName As String = ""
    <System.STAThread()> _
    Sub Main(ByVal args() As String)
        ' The first command-line argument becomes the file name; without arguments it stays empty.
        If args.Length = 0 Then
        Else
            glbFileName = args(0)
        End If
        ' Visual styles are enabled only where the system supports themes.
        If System.Windows.Forms.OSFeature.Feature.IsPresent(System.Windows.Forms.OSFeature.Themes) Then
            System.Windows.Forms.Application.EnableVisualStyles()
            System.Windows.Forms.Application.DoEvents()
        End If
        System.Windows.Forms.Application.Run(New frmSystems())
    End Sub
End Module
