' Stand-in for Microsoft.DirectX.AudioVideoPlayback.Audio (Managed DirectX, Windows only), the
' sound device md_h1 plays a file on. It opens nothing and plays nothing; it keeps the file name.
Namespace Microsoft.DirectX.AudioVideoPlayback

    Public Enum StateFlags
        Stopped = 0
        Paused = 1
        Running = 2
    End Enum

    Public Class Audio
        Implements IDisposable
        Public ReadOnly FileName As String
        Public ReadOnly Property State As StateFlags = StateFlags.Stopped
        Public ReadOnly Property Duration As Double = 0
        Public ReadOnly Property CurrentPosition As Double = 0
        Public Sub New(ByVal fileName As String, ByVal autoRun As Boolean)
            Me.FileName = fileName
        End Sub
        Public Sub [Stop]()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
