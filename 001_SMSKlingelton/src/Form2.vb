Public Class Form2

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' Form1 adds an entry only when tx1 and tx2 are set, so they stay empty unless OK is chosen.
        tx1 = ""
        tx2 = ""
        initsprache()
        ' In edit mode the dialog shows the selected row of Form1's list.
        If editx = True Then
            Dim LS = lx1.SelectedIndices(0)
            TextBox1.Text = lx1.Items(LS).Text
            TextBox2.Text = lx1.Items(LS).SubItems(1).Text
        End If
    End Sub

    Sub initsprache()
        ' Sprache 0 keeps the German designer texts. Any other value switches to English.
        If Sprache = 0 Then Exit Sub
        MenuItem2.Text = "Cancel"
        Label1.Text = "From:"
        Label2.Text = "Sound:"
        Me.Text = "Entry"
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        On Error Resume Next
        If editx = True Then
            If lx1.SelectedIndices.Count > 0 Then
                Dim LS = lx1.SelectedIndices(0)
                lx1.Items(LS).Text = TextBox1.Text
                lx1.Items(LS).SubItems(1).Text = TextBox2.Text
            End If
        Else
            tx1 = TextBox1.Text
            tx2 = TextBox2.Text
        End If
        Me.Close()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The full path of the chosen file is what Form3 plays.
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            TextBox2.Text = OpenFileDialog1.FileName
        End If
    End Sub

End Class
