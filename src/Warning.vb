''' <summary>
''' Holds the values shown in the too-many-points dialog and turns the user's choice into a
''' WhichAction.
''' </summary>
Public Class Warning

    Public Enum WhichAction
        Proceed = 0
        ChangeT1 = 1
        ChangeStepSize = 2
        Cancel = 3
    End Enum
    Private _strT1 As String
    Private _strStepSize As String
    Private _strNumberOfPoints As String
    Private _Choice As WhichAction
    Public Shared mstrNumberOfPoints As String

    'Properties

    Public ReadOnly Property strT1() As String
        Get
            Return _strT1
        End Get
    End Property 'strT1
    
    Public ReadOnly Property strStepSize() As String
        Get
            Return _strStepSize
        End Get
    End Property 'strStepSize
    
    Public ReadOnly Property strNumberOfPoints() As String
        Get
            Return _strNumberOfPoints
        End Get
    End Property 'strNumberOfPoints
    
    
    Public WriteOnly Property Choice() As WhichAction
        Set(ByVal Value As WhichAction)
            _Choice = Value
        End Set
    End Property 'Choice


    Public Sub New(ByVal strT1 As String, ByVal strStepSize As String, ByVal strNumberOfPoints As String)
        _strT1 = strT1
        _strStepSize = strStepSize
        _strNumberOfPoints = strNumberOfPoints
    End Sub

    'This function displays the strange warning informing the user that the number of points specified
    'was greater than 5000.  The user can choose to proceed with the graph, or change the step size
    'or t0 values, or cancel the plot.
    Public Function ShowWarning() As Warning.WhichAction

        'Displays a form notifying user of warning and asking if he wants to proceed.

        'Load the form.
        Dim Warning As New frmWarning
        ' Use dialog for options
        Warning.Text = "Systems of ODEs"
        Warning.mstrNumberOfPoints = _strNumberOfPoints
        Warning.mstrStepSize = _strStepSize
        Warning.mstrT1 = _strT1
        ' ShowDialog blocks until the form closes, so the radio buttons below are read in their
        ' final state.
        Warning.ShowDialog()

        ' Closing the dialog any way other than OK is treated as Cancel.
        If Warning.DialogResult <> Windows.Forms.DialogResult.OK Then Return WhichAction.Cancel

        ' Select Case True returns the first checked option, in the order listed.
        Select Case True
            Case Warning.rdoProceed.Checked
                Return WhichAction.Proceed
            Case Warning.rdoChangeT1.Checked
                Return WhichAction.ChangeT1
            Case Warning.rdoChangeStepSize.Checked
                Return WhichAction.ChangeStepSize
            Case Warning.rdoCancel.Checked
                Return WhichAction.Cancel
        End Select
    End Function

    'This function examines the values of the step size, initial time, and final time, and
    'determines the number of points calculated from these values.
    'Parameters:
    '   stepsize:  a string containing the value of the initial step size
    '   t_start:  a string containing the value of time t0
    '   t_end: a string containing the value of time t1

    'Where the function returns the number of points, or -1 for failure.  The passed parameters
    's, t0, and t1 are set appropriately to the values stepsize, t_start, t_end.  They are
    'passed by reference.

    Public Shared Function TooManyPoints(ByVal stepsize As String, ByVal t_start As String, ByVal t_end As String, _
                            ByRef s As Double, ByRef t0 As Double, ByRef t1 As Double) As Integer
        Dim numberOfPoints As Long
        Dim ErrorString As String

        'Make sure that the step size is a valid number.
        If frmSystems.ValidNumber(stepsize, ErrorString) = False Then Return -1
        ' On success ErrorString holds the number text, which is converted here.
        s = CDbl(ErrorString)

        'Make sure that t0 is a valid number
        If frmSystems.ValidNumber(t_start, ErrorString) = False Then
            Return -1
        End If
        t0 = CDbl(ErrorString)

        'Make sure that t1 is a valid number
        If frmSystems.ValidNumber(t_end, ErrorString) = False Then
            Return -1
        End If
        t1 = CDbl(ErrorString)

        'Determine the number of points to be calculated.
        numberOfPoints = (t1 - t0) / s + 0.5
        ' A negative count means the step points away from t1. For t0 = 0, t1 = -10, s = 3 the
        ' count is -3, so it becomes 4 and s becomes -3.
        If numberOfPoints < 0 Then
            numberOfPoints = -numberOfPoints + 1
            s = -s
        End If

        ' Counts beyond the Integer range throw OverflowException here.
        Return CInt(numberOfPoints)
    End Function

End Class
