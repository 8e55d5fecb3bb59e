Imports System.Runtime.InteropServices

''' <summary>
''' Module-wide state: liste and ton hold the saved senders and their tones, and smss, smst and smsd
''' hold the sender, text and date of unread messages.
''' </summary>
Module Module1
    Public liste() As Object
    Public ton() As Object
    Public smss() As Object
    Public smst() As Object
    Public smsd() As Object
    Public interceptor1 As Microsoft.WindowsMobile.PocketOutlook.MessageInterception.MessageInterceptor
    Public cy1 As Boolean
    Public Sub initsprache()
        cerun402.readSprache()
    End Sub

    Public Sub lesenX()

        ' A missing or unreadable file raises no error here, so cy1 keeps its previous value.
        On Error Resume Next




        Pfad = apath()

        Dim datei As IO.StreamReader

        datei = IO.File.OpenText(Pfad & "settings.txt")


        cy1 = datei.ReadLine()

        datei.Close()

    End Sub

    Public Sub speichernX()

        On Error Resume Next


        Pfad = apath()

        Dim datei As IO.StreamWriter
        datei = IO.File.CreateText(Pfad & "settings.txt")

        ' The Boolean is written as text, and lesenX turns that text back into cy1.
        datei.WriteLine(cy1)

        datei.Flush()
        datei.Close()

    End Sub

    Public Sub lesen()

        On Error Resume Next


        Pfad = apath()

        Dim datei As IO.StreamReader

        datei = IO.File.OpenText(Pfad & "settings.ini")

        cerun402.c2 = CBool(datei.ReadLine())

        datei.Close()

    End Sub


    Public Sub smsx()

        On Error Resume Next


        cerun402.mouse(11)



        ReDim smss(0)
        ReDim smst(0)
        ReDim smsd(0)

        Dim cnt As Object

        Dim session As New InTheHand.WindowsMobile.PocketOutlook.OutlookSession

        Dim inbox = session.SmsAccount.Inbox


        Dim sms As InTheHand.WindowsMobile.PocketOutlook.SmsMessage
        For Each sms In inbox

            Dim statusx = sms.Read

            ' The list file is read again for every inbox message, read or unread.
            lesenliste()

            If (statusx = False) Then
                cnt = cnt + 1
                Dim senderx As String
                Dim betreffx As String
                senderx = sms.From.Address.ToString



                Dim datumzeit As String

                ' Received is split into parts and parsed back through culture-formatted text, so
                ' fractions of a second are dropped.
                datumzeit = DateSerial(sms.Received.Year, sms.Received.Month, sms.Received.Day) & " " & TimeSerial(sms.Received.Hour, sms.Received.Minute, sms.Received.Second)

                Dim datum As Date


                datum = Convert.ToDateTime(datumzeit)

                Dim datez As String

                datez = datum.ToString

                betreffx = sms.Body.ToString

                ' Index 0 is never filled. cnt starts as Nothing, so the first unread message
                ' lands at index 1 and the last at cnt.
                ReDim Preserve smss(cnt)
                ReDim Preserve smst(cnt)
                ReDim Preserve smsd(cnt)

                smss(cnt) = senderx
                smst(cnt) = betreffx
                smsd(cnt) = datez

                Dim adresse As String
                Dim eintrag As String


                adresse = smss(cnt)

                For i = 0 To maxx - 1



                    eintrag = liste(i)

                    ' Case-insensitive substring test, not equality: the entry "1234" matches the
                    ' address "+49 1231234". The first matching entry wins.
                    If InStr(LCase(adresse), LCase(eintrag)) Then

                        ' Update writes the read flag back to the store; without it only the
                        ' in-memory object changes.
                        sms.Read = True
                        sms.Update()

                        Exit For
                    End If

                Next

            End If
            sms.Dispose()

        Next

        inbox = Nothing
        session.Dispose()


        cerun402.mouse(0)

    End Sub

    Public Sub smscheck(ByVal absender As String)

        On Error Resume Next

        lesenliste()

        Dim eintrag As String

        ' smsIndex gets the highest index whose sender matches the same entry as absender; index 0
        ' is the empty slot, so a test playback without such a message still opens the dialog.
        For i2 = smss.Length - 1 To 0 Step -1

            For i = 0 To maxx - 1

                eintrag = liste(i)



                If InStr(LCase(absender), LCase(eintrag)) AndAlso (i2 = 0 OrElse InStr(LCase(smss(i2)), LCase(eintrag))) Then

                    cerun402.smsIndex = i2
                    cerun402.listenIndex = i

                    Dim fx As New Form3
                    fx.ShowDialog()
                    fx.Dispose()
                    cerun402.fx1.Show()

                    ' The application exits only when cerun402.test is False after the dialog
                    ' closes.
                    If cerun402.test = False Then

                        GC.Collect()
                        Application.Exit()

                    End If

                    Exit Sub

                End If


            Next

        Next

    End Sub

    Public Sub lesenliste()

        On Error Resume Next

        Pfad = apath()

        Dim maxl As Object

        Dim datei As IO.StreamReader
        datei = IO.File.OpenText(Pfad & "settings.dat")

        maxl = datei.ReadLine()
        maxx = maxl

        ' ReDim makes maxl + 1 slots, but only 0 to maxl - 1 are filled. The file holds the count,
        ' then that many "sender;tone" lines, then one line read into dropfile.
        ReDim liste(maxl)
        ReDim ton(maxl)
        Dim zeilen() As String

        For i = 0 To maxl - 1
            ' A line without ";" fails at zeilen(1); On Error Resume Next skips that, so the
            ' sender is kept and ton(i) stays empty.
            zeilen = (datei.ReadLine).Split(";")  'rest einlesen und in zeilen() speichern
            liste(i) = zeilen(0)
            ton(i) = zeilen(1)
        Next

        dropfile = datei.ReadLine

        datei.Close()

    End Sub
End Module
