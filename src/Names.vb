''' <summary>
''' Holds shared caption strings for buttons and menu items; each ampersand marks the next letter as
''' the access key.
''' </summary>
Public Class Names
    ' Button names
    Public Shared mstrBtnHorizontal As String = "&Horizontal"
    Public Shared mstrBtnVertical As String = "&Vertical"

    'Menu item names
    Public Shared mstrMnuHorizontal As String = "&Family Solutions, Horizontal"
    ''' <summary>
    ''' The ampersand sits before the second letter here, so the two menu items get different access
    ''' keys.
    ''' </summary>
    Public Shared mstrMnuVertical As String = "F&amily Solutions, Vertical"
End Class
