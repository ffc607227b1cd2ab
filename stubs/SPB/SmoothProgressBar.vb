' Stand-in for the outside SPB library (spb.dll), which can't be had here: a plain progress bar
' with only the members that Systems' forms use.
Imports System.Drawing
Imports System.Windows.Forms

Namespace SPB
    Public Class SmoothProgressBar
        Inherits Control

        Public Enum ColorStyle
            None
            Solid
            White
        End Enum

        Private mintMinimum As Integer = 0
        Private mintMaximum As Integer = 100
        Private mintValue As Integer = 0
        Private mStyle As ColorStyle = ColorStyle.None

        Public Property [Step] As Integer = 10
        Public Property BackColor1 As Color = Color.White
        Public Property BackColor2 As Color = Color.White
        Public Property BarColor1 As Color = Color.RoyalBlue

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint, True)
        End Sub

        Public Property BackColorStyle As ColorStyle
            Get
                Return mStyle
            End Get
            Set(ByVal Value As ColorStyle)
                mStyle = Value
                Invalidate()
            End Set
        End Property

        Public Property Minimum As Integer
            Get
                Return mintMinimum
            End Get
            Set(ByVal Value As Integer)
                mintMinimum = Value
                If mintMaximum < Value Then mintMaximum = Value
                Me.Value = mintValue
            End Set
        End Property

        Public Property Maximum As Integer
            Get
                Return mintMaximum
            End Get
            Set(ByVal Value As Integer)
                mintMaximum = Value
                If mintMinimum > Value Then mintMinimum = Value
                Me.Value = mintValue
            End Set
        End Property

        ' A value past either end is held at that end.
        Public Property Value As Integer
            Get
                Return mintValue
            End Get
            Set(ByVal Value As Integer)
                Dim intOldWidth As Integer = BarWidth()
                mintValue = Math.Max(mintMinimum, Math.Min(mintMaximum, Value))
                If BarWidth() <> intOldWidth Then Invalidate()
            End Set
        End Property

        ' The filled part is in proportion to (Value - Minimum) / (Maximum - Minimum).
        Private Function BarWidth() As Integer
            If mintMaximum <= mintMinimum Then Return 0
            Return CInt(ClientSize.Width * CDbl(mintValue - mintMinimum) / (mintMaximum - mintMinimum))
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim back As Color = BackColor
            If mStyle = ColorStyle.Solid Then back = BackColor1
            If mStyle = ColorStyle.White Then back = Color.White
            e.Graphics.Clear(back)
            Using brush As New SolidBrush(BarColor1)
                e.Graphics.FillRectangle(brush, 0, 0, BarWidth(), ClientSize.Height)
            End Using
            ControlPaint.DrawBorder3D(e.Graphics, ClientRectangle, Border3DStyle.SunkenOuter)
        End Sub
    End Class
End Namespace
