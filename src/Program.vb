' Starts the program in the tray: TrayApplicationManager owns the icon, its menu and the timers,
' and no window opens until a menu item asks for one.
Module Program
    Sub Main()
        Application.EnableVisualStyles()
        Dim tray As New TrayApplicationManager
        Application.Run()
        GC.KeepAlive(tray)
    End Sub
End Module
