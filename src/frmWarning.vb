''' <summary>
''' Confirmation dialog warning that the chosen settings need a long calculation. Callers must set
''' the shared mstrT1, mstrStepSize and mstrNumberOfPoints before the form loads, because the Load
''' handler reads them to build the message. Accept closes the form with DialogResult.OK and Cancel
''' closes it with DialogResult.Cancel. The Proceed option starts checked.
''' </summary>
Public Class frmWarning

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Shared mstrT1 As String
    Public Shared mstrStepSize As String
    Public Shared mstrNumberOfPoints As String

    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmWarning_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblWarning.Text = "The current settings of" & vbCrLf & "t1 = " & mstrT1 & _
                            vbCrLf & "stepsize = " & mstrStepSize & _
                            vbCrLf & "will " & _
                            "require calculating " & mstrNumberOfPoints & " points, which could take a long time." & vbCrLf & vbCrLf & "What do you want to do?"
        rdoProceed.Checked = True
    End Sub
End Class
