' Stand-in for the Windows Media Player ActiveX control: a renderer, not rebuilt. It plays
' nothing; the player's host raises PlayStateChange through ChangePlayState.
Namespace AxWMPLib
    Public Class AxWindowsMediaPlayer
        Inherits AxStandIn

        Public Event PlayStateChange(ByVal sender As Object, ByVal e As _WMPOCXEvents_PlayStateChangeEvent)
        Public Event EndOfStream(ByVal sender As Object, ByVal e As _WMPOCXEvents_EndOfStreamEvent)

        Public ReadOnly Property playState As WMPLib.WMPPlayState

        ' What the player does when its state changes: keeps the new state and tells the form.
        Public Sub ChangePlayState(ByVal newState As WMPLib.WMPPlayState)
            _playState = newState
            RaiseEvent PlayStateChange(Me, New _WMPOCXEvents_PlayStateChangeEvent With {.newState = newState})
        End Sub
    End Class

    Public Class _WMPOCXEvents_PlayStateChangeEvent
        Public newState As WMPLib.WMPPlayState
    End Class

    Public Class _WMPOCXEvents_EndOfStreamEvent
    End Class
End Namespace

Namespace WMPLib
    Public Enum WMPPlayState
        wmppsUndefined
        wmppsStopped
    End Enum
End Namespace
