Imports Microsoft.WindowsMobile.PocketOutlook.MessageInterception
Imports SMS_Klingelton

Public Class MessagingTests

    ' A click on the box sets its CheckState, as these tests do.
    <Fact>
    Sub Activate_RegistersTheLauncherOnExit_UntickRemovesIt()
        NeuesTelefon()
        ZweiEintraege()
        Lauf(AddressOf Ok,
             Sub()
                 Dim f = Gestartet()
                 f.CheckBox1.CheckState = CheckState.Checked
                 ' MenuItem1 exits: it saves the box state to settings.ini and registers the
                 ' launcher under "mp3sms", which the stub keeps as mp3sms.launcher.
                 f.MenuItem1.PerformClick()
                 Assert.Equal("True", Zeilen("settings.ini")(0))
                 Assert.True(MessageInterceptor.IsApplicationLauncherEnabled("mp3sms"))
                 f = Gestartet()
                 Assert.True(f.CheckBox1.Checked)
                 ' The restarted form's interceptor carries the condition value read back from the
                 ' launcher registration.
                 Assert.Equal("mp3sms", CType(Module1.interceptor1.MessageCondition, MessagingCondition).ComparisonValue)
                 f.CheckBox1.CheckState = CheckState.Unchecked
                 f.MenuItem1.PerformClick()
                 ' Unticking the box and exiting again removes the registration.
                 Assert.False(MessageInterceptor.IsApplicationLauncherEnabled("mp3sms"))
                 Using g = Gestartet()
                     Assert.False(g.CheckBox1.Checked)
                 End Using
             End Sub)
        Assert.Equal("False", Zeilen("settings.ini")(0))
    End Sub

    <Fact>
    Sub IncomingSms_FromAListedSender_AlertsPlaysMarksReadAndEnds()
        NeuesTelefon()
        ZweiEintraege()
        ' This older, already read message is in the store before the interceptor starts, so it is
        ' never reported.
        Schreibe("sms.txt", "1;2026-12-14 09:00:00;+4970000;Bob;alt")
        ' Antwort notes each Form3 in Alarme and closes it, which stops the player.
        Dim aus = Lauf(AddressOf Antwort,
             Sub()
                 Dim f = Gestartet()
                 f.CheckBox1.CheckState = CheckState.Checked
                 f.MenuItem1.PerformClick()
                 f = Gestartet()
                 ' This sender is not listed: the handler still runs, as the growing Meldungen
                 ' count shows, but no Form3 appears.
                 IO.File.AppendAllText(Pfad("sms.txt"), "0;2026-12-15 10:30:00;+4955555;Eve;fremd" & vbLf)
                 ' The handler shows the demo notice again for every intercepted message.
                 Warte(Function() Meldungen.Count = 4)
                 Assert.Empty(Alarme)
                 ' The body keeps its ";" because a store line splits into at most five fields.
                 ' The listed entry "4912345" matches the sender "+4912345".
                 IO.File.AppendAllText(Pfad("sms.txt"), "0;2026-12-15 10:31:00;+4912345;Anna;Hallo; bis gleich" & vbLf)
                 ' After the alert the program ends by itself, so the test waits for the form to
                 ' be disposed.
                 Warte(Function() f.IsDisposed)
             End Sub)
        Dim alarm = Alarme.Single()
        Assert.Equal("+4912345", alarm(0))
        Assert.Equal(New Date(2026, 12, 15, 10, 31, 0).ToString(), alarm(1))
        Assert.Equal("Hallo; bis gleich", alarm(2))
        Assert.Equal("4912345", alarm(3))
        Assert.Equal("WMPLib: playing " & Pfad("a.mp3") & vbLf & "WMPLib: stopped " & Pfad("a.mp3") & vbLf, aus.Replace(vbCr, ""))
        Dim store = Zeilen("sms.txt")
        ' The unlisted sender's message stays unread; only the alerted one is marked read in the
        ' store.
        Assert.StartsWith("0;", store(1))
        Assert.StartsWith("1;", store(2))
    End Sub

    <Fact>
    Sub TestPlayback_PlaysTheEntrysTone_AndKeepsRunning()
        NeuesTelefon()
        ' The second entry's tone, fehlt.mp3, is never created.
        ZweiEintraege("fehlt.mp3")
        Schreibe("sms.txt", "0;2026-12-15 10:31:00;+4912345;Anna;Hallo", "0;2026-12-15 10:32:00;+4955555;Eve;fremd")
        Dim aus = Lauf(AddressOf Antwort,
             Sub()
                 Using f = Gestartet()
                     For i = 0 To 1
                         ' Clearing first leaves row i as the only selection.
                         f.ListView1.SelectedIndices.Clear()
                         f.ListView1.Items(i).Selected = True
                         f.MenuItem12.PerformClick()
                         Assert.False(f.IsDisposed)
                     Next
                 End Using
             End Sub)
        Assert.Equal({"4912345", "4970000"}, Alarme.Select(Function(a) a(3)))
        ' Each entry shows its own sender's unread message; the second has none.
        Assert.Equal({"+4912345", ""}, Alarme.Select(Function(a) a(0)))
        ' The second entry's tone file does not exist: nothing plays.
        Assert.Equal("WMPLib: playing " & Pfad("a.mp3") & vbLf & "WMPLib: stopped " & Pfad("a.mp3") & vbLf, aus.Replace(vbCr, ""))
    End Sub

End Class
