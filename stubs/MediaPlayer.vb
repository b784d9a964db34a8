' Stand-in for the Windows Media Player ActiveX control (AxWMPLib.AxWindowsMediaPlayer), which is
' COM and Windows only. It plays nothing: it keeps the media it was given, and a play reports the
' end of play (PlayStateChange with newState 8, MediaEnded) on the next timer tick, as the real
' control does when a file has played to the end.
Namespace AxWMPLib

    Public Class IWMPMedia
        Public ReadOnly sourceURL As String
        Public Sub New(ByVal url As String)
            sourceURL = url
        End Sub
    End Class

    Public Class IWMPPlaylist
        Public ReadOnly Items As New List(Of IWMPMedia)
        Public Sub clear()
            Items.Clear()
        End Sub
        Public Sub appendItem(ByVal item As IWMPMedia)
            Items.Add(item)
        End Sub
    End Class

    Public Class _WMPOCXEvents_PlayStateChangeEvent
        Public ReadOnly newState As Integer
        Public Sub New(ByVal newState As Integer)
            Me.newState = newState
        End Sub
    End Class

    Public Delegate Sub _WMPOCXEvents_PlayStateChangeEventHandler(ByVal sender As Object, ByVal e As _WMPOCXEvents_PlayStateChangeEvent)

    Public Class IWMPControls
        Private ReadOnly player As AxWindowsMediaPlayer
        Friend Sub New(ByVal player As AxWindowsMediaPlayer)
            Me.player = player
        End Sub
        Public Sub play()
            player.StartPlay()
        End Sub
        Public Sub [stop]()
            player.StopPlay(1)
        End Sub
    End Class

    Public Class AxWindowsMediaPlayer
        Inherits System.Windows.Forms.Control
        Public ReadOnly currentPlaylist As New IWMPPlaylist
        Public ReadOnly Ctlcontrols As IWMPControls
        Public Event PlayStateChange As _WMPOCXEvents_PlayStateChangeEventHandler
        Private WithEvents endTimer As New System.Windows.Forms.Timer With {.Interval = 50}

        Public Sub New()
            Ctlcontrols = New IWMPControls(Me)
        End Sub
        Public Function newMedia(ByVal url As String) As IWMPMedia
            Return New IWMPMedia(url)
        End Function
        Public Sub close()
            StopPlay(0)
        End Sub
        Friend Sub StartPlay()
            If currentPlaylist.Items.Count = 0 Then Return
            RaiseEvent PlayStateChange(Me, New _WMPOCXEvents_PlayStateChangeEvent(3))
            endTimer.Start()
        End Sub
        Friend Sub StopPlay(ByVal state As Integer)
            If Not endTimer.Enabled Then Return
            endTimer.Stop()
            RaiseEvent PlayStateChange(Me, New _WMPOCXEvents_PlayStateChangeEvent(state))
        End Sub
        Private Sub endTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles endTimer.Tick
            endTimer.Stop()
            RaiseEvent PlayStateChange(Me, New _WMPOCXEvents_PlayStateChangeEvent(8))
        End Sub
    End Class

End Namespace
