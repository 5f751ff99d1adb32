' Stand-in for WMPLib, the COM library of Windows Media Player, which is not to be had here. There is
' no sound device either: play() checks the file and reports on standard output the file it played,
' or on standard error that it could not.
Namespace WMPLib

    Public Class WindowsMediaPlayer
        Public Property URL As String
        Public ReadOnly Property controls As IWMPControls

        Public Sub New()
            controls = New IWMPControls(Me)
        End Sub
    End Class

    Public Class IWMPControls
        Private ReadOnly player As WindowsMediaPlayer

        Friend Sub New(player As WindowsMediaPlayer)
            Me.player = player
        End Sub

        Public Sub play()
            If System.IO.File.Exists(player.URL) Then
                System.Console.WriteLine("played " & player.URL)
            Else
                System.Console.Error.WriteLine("cannot play " & player.URL & ": no such file")
            End If
        End Sub
    End Class
End Namespace
