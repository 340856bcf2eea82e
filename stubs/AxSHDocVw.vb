' Stand-in for the Internet Explorer WebBrowser ActiveX control: a renderer, not rebuilt. It
' loads nothing; each Navigate or Navigate2 reports the URL as arrived: it becomes LocationURL, and
' NavigateComplete2 and then DocumentComplete are raised for it on the form's thread.
Namespace AxSHDocVw
    Public Class AxWebBrowser
        Inherits AxStandIn

        Public Event NavigateComplete2(ByVal sender As Object, ByVal e As DWebBrowserEvents2_NavigateComplete2Event)
        Public Event DocumentComplete(ByVal sender As Object, ByVal e As DWebBrowserEvents2_DocumentCompleteEvent)

        Public ReadOnly Property LocationURL As String

        Public Sub Navigate(ByVal URL As String, Optional ByRef Flags As Object = Nothing, Optional ByRef TargetFrameName As Object = Nothing, Optional ByRef PostData As Object = Nothing, Optional ByRef Headers As Object = Nothing)
            Post(Sub()
                     _LocationURL = URL
                     RaiseEvent NavigateComplete2(Me, New DWebBrowserEvents2_NavigateComplete2Event With {.URL = URL})
                     RaiseEvent DocumentComplete(Me, New DWebBrowserEvents2_DocumentCompleteEvent With {.URL = URL})
                 End Sub)
        End Sub

        Public Sub Navigate2(ByRef URL As Object, Optional ByRef Flags As Object = Nothing, Optional ByRef TargetFrameName As Object = Nothing, Optional ByRef PostData As Object = Nothing, Optional ByRef Headers As Object = Nothing)
            Navigate(CStr(URL))
        End Sub
    End Class

    Public Class DWebBrowserEvents2_NavigateComplete2Event
        Public URL As Object
    End Class

    Public Class DWebBrowserEvents2_DocumentCompleteEvent
        Public URL As Object
    End Class
End Namespace
