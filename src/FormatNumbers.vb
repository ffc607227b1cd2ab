''' <summary>
''' Turns a Double into text with a fixed count of decimal places. The constructor builds a format
''' string of "0." followed by that many zeros and formats the number once, and NumberToString
''' returns that text. Setting Number or NumberOfDecimalPlaces afterwards leaves it unchanged.
''' </summary>
Public Class FormatNumbers
  Private mstrNumberToString As String
  Private mdblNumber As Double
  Private mintNumberOfDecimalPlaces As Integer
  Private mstrNumberFormat As String

  Public Sub New(ByVal dblNumber As Double, _
                 ByVal intNumberOfDecimalPlaces As Integer)
    mdblNumber = dblNumber
    mintNumberOfDecimalPlaces = intNumberOfDecimalPlaces
    CreatNumberFormatFromNumberOfDecimalPlaces()
    ReformatNumber()
  End Sub

  Public ReadOnly Property NumberToString() As String
    Get
      Return mstrNumberToString
    End Get
  End Property

  Public Property Number() As Double
    Get
      Return mdblNumber
    End Get
    Set(ByVal Value As Double)
      mdblNumber = Value
    End Set
  End Property


  Public Property NumberOfDecimalPlaces() As Integer
    Get
      Return mintNumberOfDecimalPlaces
    End Get
    Set(ByVal Value As Integer)
      mintNumberOfDecimalPlaces = Value
    End Set
  End Property

  Private Sub CreatNumberFormatFromNumberOfDecimalPlaces()
    Dim strTemp As String
    ' With 2 places the format is "0.00", so 3.14159 gives "3.14"; a negative count makes New
    ' String throw.
    strTemp = New String("0"c, mintNumberOfDecimalPlaces)
    mstrNumberFormat = "0." & strTemp
  End Sub

  Private Sub ReformatNumber()
    mstrNumberToString = Number.ToString(mstrNumberFormat)
  End Sub

End Class
