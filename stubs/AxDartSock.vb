' Stand-in for the Dart PowerTCP socket ActiveX control: the form holds one (sckTransfer) and
' calls none of its members, so it only sits on the form.
Namespace AxDartSock
    Public Class AxTcp
        Inherits AxStandIn
    End Class
End Namespace
