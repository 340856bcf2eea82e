' The child process of the Close Kiosk test, in the run folder: runs the kiosk as Main does,
' opens the admin controls with the PIN and presses Close Kiosk, whose End ends this process.
Module CloseKioskChild
    Sub Main()
        RunKiosk()
        EnterPin(AdminPin)
        Console.WriteLine("pressing Close Kiosk")
        Ui(Sub() frmLogin.DefInstance.cmdCloseKiosk.PerformClick())
        Environment.Exit(1)
    End Sub
End Module
