' Stand-in for WMPLib, Windows Media Player's library, a device and renderer these machines lack:
' only the members Form3 calls. It plays nothing; it checks that the file exists and prints one
' line to standard output when it starts and when it stops playing a file.
Namespace WMPLib

    Public Class WindowsMediaPlayer
        Public Property URL As String
        Public ReadOnly Property controls As New IWMPControls(Me)
    End Class

    Public Class IWMPControls
        Private ReadOnly player As WindowsMediaPlayer
        Private spielt As String

        Friend Sub New(ByVal player As WindowsMediaPlayer)
            Me.player = player
        End Sub

        Public Sub play()
            If spielt IsNot Nothing OrElse Not IO.File.Exists(player.URL) Then Return
            spielt = player.URL
            Console.WriteLine("WMPLib: playing " & spielt)
        End Sub

        Public Sub [stop]()
            If spielt Is Nothing Then Return
            Console.WriteLine("WMPLib: stopped " & spielt)
            spielt = Nothing
        End Sub
    End Class

End Namespace
