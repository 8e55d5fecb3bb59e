Imports SMS_Klingelton

Public Class Form2Tests

    ' Fills Form2 with sender and tone and closes it with OK, or with Cancel when ok is False;
    ' notes what it showed when it opened.
    Private eingabe As String()
    Private ok As Boolean
    ''' <summary>
    ''' The texts the dialog showed on opening, taken before Dialog overwrites them, so the edit
    ''' test can check what was filled in.
    ''' </summary>
    Private gezeigt As String()

    Private Sub Dialog(ByVal f As Form)
        ' Message boxes and Form3 are handled by Antwort; any other dialog is taken to be Form2.
        If Antwort(f) Then Return
        Dim d = CType(f, Form2)
        gezeigt = {d.TextBox1.Text, d.TextBox2.Text}
        d.TextBox1.Text = eingabe(0)
        d.TextBox2.Text = eingabe(1)
        ' MenuItem1 is OK and MenuItem2 is Cancel.
        If ok Then d.MenuItem1.PerformClick() Else d.MenuItem2.PerformClick()
    End Sub

    <Fact>
    Sub New_AddsAnEntryOnlyWithSenderAndTone()
        NeuesTelefon()
        Lauf(AddressOf Dialog,
             Sub()
                 Using f = Gestartet()
                     ok = True
                     eingabe = {"4912345", "/a.mp3"}
                     f.MenuItem3.PerformClick()
                     ' The file is written right after the add, with the count first and an empty
                     ' last line.
                     Assert.Equal({"1", "4912345;/a.mp3", ""}, Zeilen("settings.dat"))
                     eingabe = {"4970000", "/b.mp3"}
                     f.MenuItem3.PerformClick()
                     ' An empty sender and a cancelled dialog both add nothing, so the list keeps
                     ' two entries.
                     eingabe = {"", "/c.mp3"}
                     f.MenuItem3.PerformClick()
                     ok = False
                     f.MenuItem3.PerformClick()
                 End Using
                 ' A new Form1 reloads the list from settings.dat, showing that the adds were
                 ' saved.
                 Using f = Gestartet()
                     Assert.Equal({"4912345;/a.mp3", "4970000;/b.mp3"}, Eintraege(f))
                 End Using
             End Sub)
        Assert.Equal({"2", "4912345;/a.mp3", "4970000;/b.mp3", ""}, Zeilen("settings.dat"))
    End Sub

    <Fact>
    Sub Edit_ShowsTheSelectedEntry_AndChangesItOnlyOnOk()
        NeuesTelefon()
        Schreibe("settings.dat", "2", "4912345;/a.mp3", "4970000;/b.mp3")
        Lauf(AddressOf Dialog,
             Sub()
                 Using f = Gestartet()
                     f.ListView1.Items(1).Selected = True
                     eingabe = {"4970000", "/c.mp3"}
                     ok = False
                     f.MenuItem15.PerformClick()
                     ' Cancel still showed row 1's sender and tone; the later assert shows that
                     ' only OK changed the row.
                     Assert.Equal({"4970000", "/b.mp3"}, gezeigt)
                     ok = True
                     f.MenuItem15.PerformClick()
                     Assert.Equal({"4912345;/a.mp3", "4970000;/c.mp3"}, Eintraege(f))
                 End Using
             End Sub)
        Assert.Equal({"2", "4912345;/a.mp3", "4970000;/c.mp3", ""}, Zeilen("settings.dat"))
    End Sub

End Class
