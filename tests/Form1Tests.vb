Imports Microsoft.Win32
Imports SMS_Klingelton

''' <summary>
''' Each test starts a fresh phone and drives Form1 through its menu items on Lauf's UI thread, so
''' Meldungen(0) is the demo notice shown at start.
''' </summary>
Public Class Form1Tests

    <Fact>
    Sub Start_ShowsListAndDemoNotice_InTheUsersLanguage()
        For Each lang In {"de_DE.UTF-8", "en_US.UTF-8"}
            NeuesTelefon(lang)
            ZweiEintraege()
            Lauf(AddressOf Ok,
                 Sub()
                     Using f = Gestartet()
                         ' Eintraege joins each row's sender and tone with ";", the same shape as
                         ' the entry lines of settings.dat.
                         Assert.Equal({"4912345;" & Pfad("a.mp3"), "4970000;" & Pfad("b.mp3")}, Eintraege(f))
                         Assert.Equal(If(lang.StartsWith("de"), "Aktivieren", "Activate"), f.CheckBox1.Text)
                     End Using
                 End Sub)
            Assert.Contains(If(lang.StartsWith("de"), "10-Tage-Demoversion", "10-days demo version"), Meldungen.Single())
        Next
    End Sub

    <Fact>
    Sub Trial_LastDayRuns_DayAfterEnds()
        ' Ten days after the start is the last day that still runs; eleven days ends the trial.
        For Each tage In {10, 11}
            NeuesTelefon()
            ' The start date is coded with shareware.CodePW from its short date text, and the same
            ' value goes into both keys.
            Dim start = shareware.CodePW(FormatDateTime(Today.AddDays(-tage), DateFormat.ShortDate))
            Registry.LocalMachine.CreateSubKey("Software\Telvotra").SetValue("35", start)
            Registry.ClassesRoot.CreateSubKey("CLSID\{2ACAB547-4DB5-4d04-846C-486955B4C149}").SetValue("35", start)
            Dim f As Form1 = Nothing
            Lauf(AddressOf Ok,
                 Sub()
                     f = New Form1
                     ' Once ShareReg's Application.Exit has disposed the form in Load, Mono's Show
                     ' fails on its menu; the phone just ends the program.
                     Try
                         f.Show()
                     Catch ex As NullReferenceException
                     End Try
                 End Sub)
            ' On the last day the form stays open, so the test disposes it itself.
            If tage = 10 Then
                Assert.Contains("today", Meldungen.Single())
                Assert.False(f.IsDisposed)
                f.Dispose()
            Else
                Assert.Contains("demo has expired", Meldungen.Single())
                Assert.True(f.IsDisposed)
            End If
        Next
    End Sub

    <Fact>
    Sub Delete_AsksAndRemovesTheSelectedEntryOnlyOnYes()
        NeuesTelefon()
        ZweiEintraege()
        Dim ja = False
        ' The lambda reads ja when each dialog comes, so the first delete is answered No and the
        ' second Yes.
        Lauf(Sub(d) Antwort(d, ja),
             Sub()
                 Using f = Gestartet()
                     f.ListView1.Items(0).Selected = True
                     f.MenuItem6.PerformClick()
                     Assert.Equal(2, f.ListView1.Items.Count)
                     ja = True
                     f.MenuItem6.PerformClick()
                     Assert.Equal({"4970000;" & Pfad("b.mp3")}, Eintraege(f))
                 End Using
             End Sub)
        ' Meldungen(1) is the first delete's question; it names the selected sender in quotes.
        Assert.Contains("'4912345'", Meldungen(1))
        ' settings.dat holds the entry count, then one "sender;tone" line per entry, then an empty
        ' line: one entry gives {"1", entry, ""}.
        Assert.Equal({"1", "4970000;" & Pfad("b.mp3"), ""}, Zeilen("settings.dat"))
    End Sub

    <Fact>
    Sub Quit_SavesTheListAndCloses()
        NeuesTelefon()
        ZweiEintraege()
        Lauf(AddressOf Ok,
             Sub()
                 Dim f = Gestartet()
                 ' Removing the row directly shows that Quit saves whatever the list holds, not
                 ' what was loaded.
                 f.ListView1.Items.RemoveAt(0)
                 f.MenuItem4.PerformClick()
                 Assert.True(f.IsDisposed)
             End Sub)
        Assert.Equal({"1", "4970000;" & Pfad("b.mp3"), ""}, Zeilen("settings.dat"))
    End Sub

    <Fact>
    Sub InfoMenu_HintHelp_AndMailInternetOffWithPlDat()
        For Each pl In {False, True}
            NeuesTelefon()
            If pl Then Schreibe("pl.dat", "")
            Lauf(AddressOf Ok,
                 Sub()
                     Using f = Gestartet()
                         f.MenuItem14.PerformClick()
                         f.MenuItem13.PerformClick()
                         ' MenuItem10 and MenuItem11 stay enabled only without pl.dat.
                         Assert.Equal(Not pl, f.MenuItem10.Enabled)
                         Assert.Equal(Not pl, f.MenuItem11.Enabled)
                     End Using
                 End Sub)
            ' The two texts follow the start notice in click order: MenuItem14's first, then
            ' MenuItem13's.
            Assert.Contains("disable the fuction", Meldungen(1))
            Assert.Contains("power off automatically", Meldungen(2))
        Next
    End Sub

    <Fact>
    Sub InboxMailInternet_AskThePhoneToStartTheirPrograms()
        NeuesTelefon()
        Dim aus = Startaufrufe(Sub() Lauf(AddressOf Ok,
                                           Sub()
                                               Using f = Gestartet()
                                                   f.MenuItem7.PerformClick()
                                                   f.MenuItem10.PerformClick()
                                                   f.MenuItem11.PerformClick()
                                               End Using
                                           End Sub))
        ' The mail page path is Ordner without its trailing slash plus "\mail-en.htm": a folder
        ' "/x/bin/" gives "/x/bin\mail-en.htm". The English pages follow the default LANG.
        Assert.Equal({"CreateProcess: windows\tmail.exe",
                      "CreateProcess: iexplore.exe " & Ordner.TrimEnd("/"c) & "\mail-en.htm",
                      "CreateProcess: iexplore.exe http://www.torvirel.example/en"}, aus)
    End Sub

    <Fact>
    Sub Info_StartsAboutWithAboutIni_ElseShowsAMessage()
        NeuesTelefon()
        Lauf(AddressOf Ok,
             Sub()
                 Using f = Gestartet()
                     ' Without About.ini the first click only shows a message. The second click,
                     ' made after the file exists, shows none and starts about.exe instead.
                     f.MenuItem9.PerformClick()
                     Schreibe("About.ini", "")
                     f.MenuItem9.PerformClick()
                 End Using
             End Sub)
        Assert.Contains("Version: 1.5", Meldungen(1))
        Assert.Equal(2, Meldungen.Count)
        ' The test wrote only an empty line, so these lines show that the program rewrote
        ' About.ini with its name and a version line.
        Assert.Equal("SMS Klingelton [Demo]", Zeilen("About.ini")(0))
        Assert.StartsWith("1.5 Time: ", Zeilen("About.ini")(1))
        ' The coredll stand-in starts about.exe with mono.
        Dim about As Process = Nothing
        ' Looks for the started process through the command lines under /proc, polling for up to
        ' ten seconds.
        Warte(Function()
                  about = Process.GetProcesses().FirstOrDefault(
                      Function(p) IO.File.Exists("/proc/" & p.Id & "/cmdline") AndAlso IO.File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains(Pfad("about.exe")))
                  Return about IsNot Nothing
              End Function)
        about.Kill()
    End Sub

End Class
