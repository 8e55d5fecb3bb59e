Module shareware
    Public Share As Boolean

    Sub ShareReg()
        On Error Resume Next
        If Share = False Then Exit Sub
        Dim Schluessel As String
        Dim SchluesselK As String
        Dim RegEintrag As Object = "35"
        Dim Zustand As Object
        Dim ret As Object
        Dim Tage As Object = 10
        Dim TMSG As Object

        Dim regKey As Microsoft.Win32.RegistryKey
        Dim regKey1 As Microsoft.Win32.RegistryKey
        regKey1 = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software", True)
        regKey1.CreateSubKey("Telvotra")
        regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Telvotra", True)
        Dim regKey2 As Microsoft.Win32.RegistryKey
        Dim regKey3 As Microsoft.Win32.RegistryKey
        regKey2 = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("CLSID", True)
        regKey2.CreateSubKey("{2ACAB547-4DB5-4d04-846C-486955B4C149}")
        regKey3 = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("CLSID\{2ACAB547-4DB5-4d04-846C-486955B4C149}", True)

        Schluessel = regKey.GetValue(RegEintrag, "0")
        SchluesselK = regKey3.GetValue(RegEintrag, "0")
        If Schluessel = "0" Then
            ret = CodePW(FormatDateTime(Now, DateFormat.ShortDate))
            regKey.SetValue(RegEintrag, ret)
            Schluessel = regKey.GetValue(RegEintrag)
            regKey3.SetValue(RegEintrag, ret)
            SchluesselK = regKey3.GetValue(RegEintrag)
        End If
        If Schluessel <> SchluesselK Then
        Else
            Dim Start As Date = CDate(DecodePW(Schluessel))

            Dim Ende As Date = DateAdd(DateInterval.Day, CDbl(Tage), Start)
            Zustand = DateDiff(DateInterval.Day, Now, Ende, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
            If Zustand >= 0 And Zustand <= Tage Then
                If Sprache = 0 Then TMSG = Zustand + 1 & " Tage"
                If Sprache = 1 Then TMSG = Zustand + 1 & " days"
                If Sprache = 0 Then If Zustand = 0 Then TMSG = " Heute"
                If Sprache = 1 Then If Zustand = 0 Then TMSG = " today"

                If Sprache = 0 Then TMSG = "Dies ist eine " & Tage & "-Tage-Demoversion, es sind alle Funktionen verfügbar. Sie können das Programm noch " & TMSG & " benutzen. Wenn Ihnen das Programm gefällt, dann können Sie es auf www.torvirel.de kaufen."
                If Sprache = 1 Then TMSG = "This is a " & Tage & "-days demo version, all functions available. You still can use the program " & TMSG & ". If you like the program, then you can buy it at www.torvirel.net/asp/en."
                MsgBox(TMSG, MsgBoxStyle.Information, "Demo...")
                Exit Sub
            Else
            End If
        End If
99:     If Sprache = 0 Then TMSG = "Die " & Tage & "-Tage Demo ist abgelaufen. Wenn Ihnen das Programm gefällt, dann können Sie es auf www.torvirel.de kaufen."
        If Sprache = 1 Then TMSG = "The " & Tage & "-days demo has expired. If you like the program, then you can buy it at www.torvirel.net/asp/en."
        MsgBox(TMSG, MsgBoxStyle.Information, "Demo...")
        Application.Exit()
    End Sub

    Function DecodePW(ByVal Pw) As Object
        On Error Resume Next
        Dim P As Object
        Dim NewPw As Object = ""
        For P = 1 To Len(Pw)
            NewPw = NewPw & Chr(Asc(Mid(Pw, P, 1)) - 128)
        Next
        Return NewPw
    End Function   ' Ende von DecodePW()

    Function CodePW(ByVal Pw) As Object
        On Error Resume Next
        Dim P As Object
        Dim NewPw As Object = ""
        For P = 1 To Len(Pw)
            NewPw = NewPw & Chr(Asc(Mid(Pw, P, 1)) + 128)
        Next P
        Return NewPw
    End Function

    Sub pocketland(ByVal m1 As MenuItem, ByVal m2 As MenuItem)
        If Share = False Then Exit Sub
        Pfad = apath()
        Dim RegKey As String = Pfad & "pl.dat"

        If IO.File.Exists(RegKey) = True Then
            m1.Enabled = False
            m2.Enabled = False
        Else
        End If
    End Sub
End Module
