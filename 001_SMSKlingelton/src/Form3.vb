''' <summary>
''' Shows one message, taken at smsIndex from smss, smsd and smst, next to the list entry at
''' listenIndex, and plays that entry's tone file from ton while the form is open. Closing the form
''' by MenuItem1 or any other way stops the tone.
''' </summary>
Public Class Form3

    ''' <summary>
    ''' Kept as a field so Form3_Closed stops the same player instance that Form3_Load started.
    ''' </summary>
    Private player As New WMPLib.WindowsMediaPlayer

    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A test playback may have no message at smsIndex; the entry's tone still plays.
        On Error Resume Next
        initsprache()
        Label1.Text = smss(smsIndex)
        Label2.Text = smsd(smsIndex)
        TextBox1.Text = smst(smsIndex)
        Label3.Text = liste(listenIndex)
        player.URL = ton(listenIndex)
        player.controls.play()
    End Sub

    Sub initsprache()
        If Sprache = 0 Then Exit Sub
        Label4.Text = "Entry:"
    End Sub

    Private Sub Form3_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        player.controls.stop()
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Me.Close()
    End Sub

End Class
