' Stand-in: the base of the ActiveX control stand-ins. There is no COM here; it holds what the
' designer code sets on an ActiveX host: OcxState, ContainingControl and ISupportInitialize.
Public Class AxStandIn
    Inherits Control
    Implements ISupportInitialize

    Public Property OcxState As AxHost.State
    Public Property ContainingControl As ContainerControl

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    ' Runs work on the thread that owns the form, after the caller's own handler returns.
    Protected Sub Post(ByVal work As MethodInvoker)
        BeginInvoke(work)
    End Sub
End Class
