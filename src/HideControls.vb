' Switches Windows Forms buttons and menu items between enabled and disabled. Despite the Hide and
' Show names, the controls stay visible and only grey out or become clickable again. The paired
' methods apply the single-control version to each argument in order.
Imports System.Windows.Forms
Public Class HideControls

    Public Shared Sub HideButton(ByVal btn As Button)
        btn.Enabled = False
    End Sub
    Public Shared Sub ShowButton(ByVal btn As Button)
        btn.Enabled = True
    End Sub
    Public Shared Sub HideMenu(ByVal mnu As MenuItem)
        mnu.Enabled = False
    End Sub
    Public Shared Sub ShowMenu(ByVal mnu As MenuItem)
        mnu.Enabled = True
    End Sub
    ''' <summary>
    ''' If either argument is Nothing, setting Enabled raises an exception, and the first control
    ''' may already have been changed by then.
    ''' </summary>
    Public Shared Sub HideButtons(ByVal btn1 As Button, ByVal btn2 As Button)
        HideButton(btn1)
        HideButton(btn2)
    End Sub
    Public Shared Sub ShowButtons(ByVal btn1 As Button, ByVal btn2 As Button)
        ShowButton(btn1)
        ShowButton(btn2)
    End Sub
    Public Shared Sub HideMenus(ByVal mnu1 As MenuItem, ByVal mnu2 As MenuItem)
        HideMenu(mnu1)
        HideMenu(mnu2)
    End Sub
    Public Shared Sub ShowMenus(ByVal mnu1 As MenuItem, ByVal mnu2 As MenuItem)
        ShowMenu(mnu1)
        ShowMenu(mnu2)
    End Sub
End Class
