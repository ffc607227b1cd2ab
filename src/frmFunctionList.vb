''' <summary>
''' Shows a fixed list of operators, constants and one-argument functions that the user can copy
''' into the clipboard for writing expressions elsewhere. Each list entry is a MyFunctions object
''' whose ToString gives the displayed text, and the tooltip and copy code both work from that text.
''' A double click, the Select button or the "Cut" menu caption all go through
''' InsertSelectedFunction, which also records the choice in a shared field that other forms can
''' read. The form shares open-window and hide-help flags and the help folder with frmSystems.
''' </summary>
Public Class frmFunctionList
    Inherits System.Windows.Forms.Form

    Public Shared mblnIsCreating As Boolean
    ''' <summary>
    ''' Holds the text of the last entry copied. It is shared, so it outlives this form instance,
    ''' and Load resets it to "" so a stale choice from an earlier opening is not seen.
    ''' </summary>
    Public Shared mstrFunctionName As String

    Private Sub frmFunctionList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When frmSystems asks for help to be hidden, only the Help menu item is disabled.
        If frmSystems.mblnHideHelp Then
            Me.mnuHelp.Enabled = False
        End If
        mstrFunctionName = ""
        RefreshListBox()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Clears the frmSystems flag before closing so that form knows this window is no longer
        ' open.
        frmSystems.mblnFunctionListWindowOpen = False
        Me.Close()
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        InsertSelectedFunction()
    End Sub

    Private Sub RefreshListBox()
        Me.lstListFunctions.Items.Clear()
        AddItemsToListbox()
    End Sub

    Private Sub AddItemsToListbox()
        ' The list is hidden while items are added and shown again afterwards.
        Me.lstListFunctions.Visible = False
        Me.lstListFunctions.Items.Add(New MyFunctions("+"))
        Me.lstListFunctions.Items.Add(New MyFunctions("-"))
        Me.lstListFunctions.Items.Add(New MyFunctions("*"))
        Me.lstListFunctions.Items.Add(New MyFunctions("/"))
        Me.lstListFunctions.Items.Add(New MyFunctions("^"))
        Me.lstListFunctions.Items.Add(New MyFunctions("pi"))
        Me.lstListFunctions.Items.Add(New MyFunctions("e"))
        Me.lstListFunctions.Items.Add(New MyFunctions("("))
        Me.lstListFunctions.Items.Add(New MyFunctions(")"))
        Me.lstListFunctions.Items.Add(New MyFunctions("abs(t)"))
        Me.lstListFunctions.Items.Add(New MyFunctions("acos(t)"))
        Me.lstListFunctions.Items.Add(New MyFunctions("asin(t)"))
        Me.lstListFunctions.Items.Add(New MyFunctions("atan(t)"))
        Me.lstListFunctions.Items.Add(New MyFunctions("ceil(t)"))
        Me.lstListFunctions.Items.Add(New MyFunctions("cos(t)"))
        Me.lstListFunctions.Items.Add(New MyFunctions("cosh(t)"))
        Me.lstListFunctions.Items.Add(New MyFunctions("exp(t)"))
        Me.lstListFunctions.Items.Add(New MyFunctions("floor(t)"))
        Me.lstListFunctions.Items.Add(New MyFunctions("log(t)"))
        Me.lstListFunctions.Items.Add(New MyFunctions("log10(t)"))
        Me.lstListFunctions.Items.Add(New MyFunctions("sin(t)"))
        Me.lstListFunctions.Items.Add(New MyFunctions("sinh(t)"))
        Me.lstListFunctions.Items.Add(New MyFunctions("sqrt(t)"))
        Me.lstListFunctions.Items.Add(New MyFunctions("tan(t)"))
        Me.lstListFunctions.Items.Add(New MyFunctions("tanh(t)"))

        Me.lstListFunctions.Visible = True
        ' Selecting the first entry raises SelectedIndexChanged, so the tooltip is set for "+" as
        ' soon as the list fills.
        Me.lstListFunctions.SelectedIndex = 0
    End Sub

    Private Sub lstListFunctions_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstListFunctions.DoubleClick
        InsertSelectedFunction()

    End Sub

    Private Sub InsertSelectedFunction()

        Dim Item As MyFunctions
        Dim strFunctionName As String

        ' The cast works because every item added to the list is a MyFunctions object.
        Item = CType(Me.lstListFunctions.SelectedItem, MyFunctions)
        strFunctionName = Item.ToString
        ' The plain text is placed on the clipboard, so pasting "sqrt(t)" gives exactly that
        ' string.
        Windows.Forms.Clipboard.SetDataObject(strFunctionName)
        ' Stores the same text in the shared field, so code outside the clipboard can pick up the
        ' choice.
        mstrFunctionName = Item.ToString
    End Sub

    Private Sub mnuSelectOrHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelect.Click, mnuHelp.Click
        Dim mnuMenu As MenuItem
        Dim strCaption As String
        mnuMenu = CType(sender, MenuItem)
        strCaption = mnuMenu.Text
        ' The branch is chosen by the menu item's caption text rather than by which item raised
        ' the event, so changing a caption changes which branch runs.
        Select Case strCaption
            Case "Cut"
                InsertSelectedFunction()
            Case "Help"
                ' Opens the help file systems.chm in the frmSystems help folder at the page
                ' validfunctions.htm.
                System.Windows.Forms.Help.ShowHelp(Me.btnHelp, frmSystems.mHelpDirectory & "systems.chm", "validfunctions.htm")

            Case Else
                MsgBox("WRONG")
        End Select
    End Sub

    Private Sub lstListFunctions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstListFunctions.SelectedIndexChanged
        Dim Item As MyFunctions
        Dim strFunctionName As String
        Dim strToolTip As String

        Item = CType(Me.lstListFunctions.SelectedItem, MyFunctions)
        strFunctionName = Item.ToString()

        ' Each case string must match the text given in AddItemsToListbox exactly, or the tooltip
        ' falls to the empty default.
        Select Case strFunctionName
            Case "x"
                strToolTip = "x"
            Case "y"
                strToolTip = "y"
            Case "+"
                strToolTip = "Plus"
            Case "-"
                strToolTip = "Minus"
            Case "*"
                strToolTip = "Multiply"
            Case "/"
                strToolTip = "Divide"
            Case "^"
                strToolTip = "Exponentiation"
            Case "pi"
                strToolTip = "The number pi"
            Case "e"
                strToolTip = "The number e"
            Case "("
                strToolTip = "Open parentheses"
            Case ")"
                strToolTip = "Close parentheses"
            Case "abs(t)"
                strToolTip = "Absolute value of t, |t|"
            Case "acos(t)"
                strToolTip = "ArcCosine of t, inverse cosine of t"
            Case "asin(t)"
                strToolTip = "ArcSine of t, inverse sine of t"
            Case "atan(t)"
                strToolTip = "ArcTangent of t, inverse tangent of t"
            Case "ceil(t)"
                strToolTip = "Ceiling of t, the smallest integer greater than or equal to x"
            Case "cos(t)"
                strToolTip = "Cosine of t, with t in radians"
            Case "cosh(t)"
                strToolTip = "Hyperbolic cosine of t"
            Case "exp(t)"
                strToolTip = "Exponential of t, e^t"
            Case "floor(t)"
                strToolTip = "Floor of t, the largest integer less than or equal to t"
            Case "log(t)"
                strToolTip = "Natural logarithm of t, ln(t)"
            Case "log10(t)"
                strToolTip = "Logarithm of t to the base 10"
            Case "sin(t)"
                strToolTip = "Sine of t, with t in radians"
            Case "sinh(t)"
                strToolTip = "Hyperbolic sine of t"
            Case "sqrt(t)"
                strToolTip = "Square root of t"
            Case "tan(t)"
                strToolTip = "Tangent of t, with t in radians"
            Case "tanh(t)"
                strToolTip = "Hyperbolic tangent of t"
            Case Else
                strToolTip = ""
        End Select
        ' Chr(13) breaks the tooltip into two lines. For "sqrt(t)" the result is "Square root of
        ' t", a line break, then the double-click hint. An unmatched name leaves only the break
        ' and the hint.
        strToolTip = strToolTip & Chr(13) & "Double click to copy to clipboard"
        ' The tooltip is attached to the whole list box, so it changes with the selection rather
        ' than with the item under the mouse.
        Me.ToolTip1.SetToolTip(Me.lstListFunctions, strToolTip)
    End Sub

End Class

''' <summary>
''' Wraps one list entry's text so it can be stored as a list box item.
''' </summary>
Public Class MyFunctions

    Private _FunctionName As String
    Property FunctionName() As String
        Get
            Return _FunctionName
        End Get

        Set(ByVal Value As String)
            _FunctionName = Value
        End Set
    End Property

    Public Sub New(ByVal FunctionName As String)
        Me.FunctionName = FunctionName
    End Sub

    ''' <summary>
    ''' Returns the name, which is the text the list box displays and the text both the tooltip
    ''' lookup and the clipboard copy use.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return FunctionName
    End Function

End Class
