' About dialog that takes its icon from the owner form and its title, version and date text from
' frmSystems, and closes on Enter or Escape.
Option Strict On
Option Explicit On 

Partial Public Class frmAbout

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub frmAbout_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' KeyPress supplies characters, so the Keys values are turned into characters for the
        ' comparison; any other key leaves the form open.
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Escape) Then Me.Close()
    End Sub

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim iChar As Integer
        Dim KeyChar As Char
        iChar = 169
        '
        ' change the title here
        '
        Try
            Me.Text = " About Systems"
            ' Needs an owner: if the form was shown without one, Owner is Nothing, the access
            ' throws and the error is shown in a message box, with the caption already set.
            Me.Icon = Me.Owner.Icon
            Me.picIcon.Image = Me.Owner.Icon.ToBitmap()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OKOnly Or MsgBoxStyle.Critical, Me.Text)
        End Try

        Me.lblTitle.Text = frmSystems.mstrTITLE
        KeyChar = Convert.ToChar(iChar)
        '
        ' change the text here
        '
        Me.lblCopyright.Text = "Copyright " & KeyChar.ToString & " 1993-2005" & vbCrLf & _
           "Jane Doe, John Roe, and Max Sample" & vbCrLf & _
           "Department of Mathematics" & vbCrLf & _
           "Example University" & vbCrLf & _
           "Sampletown, ST 00000" & vbCrLf & vbCrLf & _
               "Version " & frmSystems.mstrVersion & vbCrLf & _
            frmSystems.mstrDATE
    End Sub

End Class
