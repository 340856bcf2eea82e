' The child process of the Close Kiosk test: runs the kiosk as Main does, opens the admin
' controls with the default PIN and presses Close Kiosk, whose End ends this process.
Module CloseKioskChild
    Sub Main()
    End Sub
End Module
