''' <summary>
''' Checks the About dialog against About.ini, whose first line gives the name and whose second
''' gives the version. Each test builds a new phone, writes the file and shows the dialog on Lauf's
''' UI thread, with Ok answering any message box. The language follows the LANG value that
''' NeuesTelefon sets, and button clicks are read back as the launch lines that Startaufrufe
''' collects.
''' </summary>
Public Class AboutTests

    <Fact>
    Sub About_ShowsNameAndVersionFromAboutIni_InTheUsersLanguage()
        For Each lang In {"de_DE.UTF-8", "en_US.UTF-8"}
            NeuesTelefon(lang)
            Schreibe("About.ini", "SMS Klingelton [Full]", "1.5 Time: 15.12.2026", "")
            Lauf(AddressOf Ok,
                 Sub()
                     Using a As New About.About
                         a.Show()
                         Assert.Equal("SMS Klingelton [Full]", a.Label1.Text)
                         ' The second line gets a prefix: "1.5 Time: 15.12.2026" shows as
                         ' "Version: 1.5 Time: 15.12.2026".
                         Assert.Equal("Version: 1.5 Time: 15.12.2026", a.Label2.Text)
                         Assert.StartsWith(If(lang.StartsWith("de"), "Firma:", "Company:"), a.TextBox1.Text)
                         Assert.Contains("Internet:", a.TextBox1.Text)
                     End Using
                 End Sub)
        Next
    End Sub

    <Fact>
    Sub About_DemoWithPlDat_HidesTheInternetLines()
        NeuesTelefon()
        Schreibe("About.ini", "SMS Klingelton [Demo]", "1.5", "")
        ' An empty pl.dat is enough; only its presence is set up here.
        Schreibe("pl.dat", "")
        Lauf(AddressOf Ok,
             Sub()
                 Using a As New About.About
                     a.Show()
                     Assert.DoesNotContain("Internet:", a.TextBox1.Text)
                     Assert.False(a.Button2.Visible)
                 End Using
             End Sub)
    End Sub

    <Fact>
    Sub About_Buttons_AskThePhoneToOpenTheSiteAndTheFrameworkVersion()
        NeuesTelefon()
        Schreibe("About.ini", "SMS Klingelton [Demo]", "1.5", "")
        Dim aus = Startaufrufe(Sub() Lauf(AddressOf Ok,
                                           Sub()
                                               Using a As New About.About
                                                   a.Show()
                                                   a.Button2.PerformClick()
                                                   a.Button3.PerformClick()
                                               End Using
                                           End Sub))
        ' There is one launch line per click, in click order: Button2 opens the site and Button3
        ' the framework tool.
        Assert.Equal({"CreateProcess: iexplore.exe http://www.torvirel.example/",
                      "CreateProcess: \windows\cgacutil.exe"}, aus)
    End Sub

End Class
