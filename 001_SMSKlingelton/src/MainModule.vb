Imports System.Runtime.InteropServices
Imports Microsoft.WindowsMobile.Forms
Imports InTheHand.WindowsMobile.PocketOutlook
Imports Microsoft.VisualBasic


Module MainModule
    Public Power, dropfile, dropfolder, lastdir, changeX, LI As Object
    Public TL As New TreeList
    Public LX As New ListView
    Public L3 As New Label
    Public buy0, buy1 As Object
    Public datex As Date
    Public maxx, Pfad As Object
    Public termine(1, 1)
    Public Ansicht As Object
    Public stopp, Piep As Object
    Public ix(1)

    Public Const WM_CLOSE = &H10

    Public Declare Function ProgrammTimeStart Lib "Telvotra_Net" (ByVal AppName As String, _
                ByVal day As Integer, _
                ByVal month As Integer, _
                ByVal year As Integer, _
                ByVal hours As Integer, _
                ByVal minutes As Integer, _
                ByVal second As Integer) As Integer

    Public Declare Function ProgrammTimeClear Lib "Telvotra_Net" (ByVal AppName As String) As Integer

    Public Declare Function ShellB Lib "Telvotra_Net" (ByVal AppName As String) As Integer

    Public Declare Function CreateProcess Lib "Coredll.dll" Alias "CreateProcessW" _
    (ByVal lpApplicationName As String, _
    ByVal lpCommandLine As String, _
    ByVal lpProcessAttributes As Integer, _
    ByVal lpThreadAttributes As Integer, _
    ByVal bInheritHandles As Integer, _
    ByVal dwCreationFlags As Integer, _
    ByVal lpEnvironment As Integer, _
    ByVal lpCurrentDirectory As Integer, _
    ByVal lpStartupInfo As Integer, _
    ByVal lpProcessInformation As Integer) As Integer

    Declare Function PostMessage Lib "Coredll" Alias "PostMessageW" _
    (ByVal hwnd As Int32, _
    ByVal wMsg As Int32, _
    ByVal wParam As Int32, _
    ByVal lParam As Int32) As Int32

    Declare Function FindWindow Lib "Coredll" Alias "FindWindowW" _
(ByVal lpClassName As String, _
ByVal lpWindowName As String) As Int32

    Public Declare Function RegCloseKey Lib "Coredll" _
   (ByVal hkey As Int32) As Int32

    Public Declare Function RegOpenKeyEx Lib "Coredll" Alias "RegOpenKeyExW" _
   (ByVal hkey As Int32, _
    ByVal lpSubKey As String, _
    ByVal ulOptions As Int32, _
    ByVal samDesired As Int32, _
    ByRef phkResult As Int32) As Int32
    Private Declare Function RegQueryValueEx Lib "coredll" Alias _
            "RegQueryValueExW" (ByVal hKey As Int32, _
            ByVal lpValueName As String, _
            ByVal lpReserved As Int32, _
            ByRef lpType As Int32, _
            ByRef lpData As Byte, _
            ByRef lpcbData As Int32) As Int32

    Declare Function GetUserDefaultLangID Lib "Coredll" Alias "GetUserDefaultLangID" () As Integer

    Declare Function GetFileAttributes Lib "Coredll" Alias "GetFileAttributesW" (ByVal lpFileName As String) As Int32

    Function apath() As Object
        Dim c
        ' Location is the running executable, so this is its folder, always ending in a
        ' backslash.
        c = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        If Mid(c, Len(c)) <> "\" Then
            apath = c & "\"
        Else
            apath = c
        End If
    End Function

    Public Sub smsy()
        On Error Resume Next
        mouse(11)
        ' Each call starts the arrays afresh. Slot 0 stays empty and messages fill from index 1.
        ReDim smss(0), smst(0), smsd(0)
        Dim anzahl
        Dim session As New OutlookSession
        Dim inbox As Object = session.SmsAccount.Inbox
        Dim msg As SmsMessage
        Dim x As Object
        Dim usx, inhalt, c, adresse As String
        Dim index
        Dim dd As String
        Dim gen1 As String
        Dim datum As Date
        For Each msg In inbox
            x = msg.Read
            lesenliste()
            If x = False Then
                anzahl = anzahl + 1
                adresse = msg.From.Address.ToString
                ' The date is rebuilt without fractions of a second, and dd holds it in the
                ' current culture's format.
                c = (DateSerial(msg.Received.Year, msg.Received.Month, msg.Received.Day) & " " & TimeSerial(msg.Received.Hour, msg.Received.Minute, msg.Received.Second))
                datum = Convert.ToDateTime(c)
                dd = datum.ToString
                inhalt = msg.Body.ToString

                ReDim Preserve smss(anzahl), smst(anzahl), smsd(anzahl)
                smss(anzahl) = adresse
                smst(anzahl) = inhalt
                smsd(anzahl) = dd

                usx = smss(anzahl)
                For index = 0 To maxx - 1
                    gen1 = liste(index)
                    ' This is a case-insensitive substring match, so the entry "123" also matches
                    ' "+49123456".
                    If InStr(LCase(usx), LCase(gen1)) <> 0 Then
                        ' Update writes the read flag back to the store. Only unread messages are
                        ' collected, so a matched one is not gathered again on the next pass.
                        msg.Read = True
                        msg.Update()
                        Exit For
                    End If
                Next

            End If
            msg.Dispose()

        Next

        inbox = Nothing
        session.Dispose()
        mouse(0)
    End Sub

    Public Sub smschecky()
        On Error Resume Next
        lesenliste()
        Dim index, i
        Dim usn, gen As String
        ' The scan runs from the highest index down, so the last collected sender that matches is
        ' the one shown. After the first dialog closes the sub returns, and index 0 is an empty
        ' slot left by smsy.
        For index = smss.Length - 1 To 0 Step -1
            usn = smss(index)
            For i = 0 To maxx - 1
                gen = liste(i)
                If InStr(LCase(usn), LCase(gen)) <> 0 Then
                    smsIndex = index
                    listenIndex = i
                    Dim fx As New Form3
                    fx.ShowDialog()
                    Exit Sub
                End If
            Next
        Next
    End Sub

    Public Function verz12(ByVal dateipfad As String) As String
        On Error Resume Next
        Dim i, q As Object
        For i = 1 To Len(dateipfad)
            If Mid(dateipfad, i, 1) = "\" Then
                q = Mid(dateipfad, 1, i)
            End If
        Next
        ' The result runs up to and includes the last backslash, so "\Storage\a.mp3" gives
        ' "\Storage\".
        Return Mid(q, 1, Len(q))
    End Function

    Public Function GetRegKeyY(ByVal hkey As Integer, ByVal nkey As String, ByVal subkey As String)
        Dim value1(0 To 255) As Byte
        Dim handle As Int32
        Dim cbValBufLen As Int32 = 256
        Dim retval As Int32
        retval = RegOpenKeyEx(hkey, nkey, 0, 0, handle)
        Dim dLen As Int32
        ' Passing value1(0) ByRef hands over the whole 256-byte array as the buffer. cbValBufLen
        ' goes in as 256 and comes back as the number of bytes written.
        retval = RegQueryValueEx(handle, subkey, 0, dLen, value1(0), cbValBufLen)
        Dim n As String = ""
        ' The value is read as UTF-16 little-endian and stops at the first two-byte zero. For
        ' example, bytes 41 00 42 00 00 00 give "AB".
        For i As Int32 = 0 To UBound(value1) \ 2
            If value1(i * 2 + 1) = 0 And value1(i * 2) = 0 Then Exit For
            n = n + ChrW(value1(i * 2 + 1) * 256 + value1(i * 2))
        Next
        GetRegKeyY = n
        retval = RegCloseKey(handle)

    End Function

    Public Function fileLen(ByVal Dateiname As String) As String
        Dim s As Object = New System.IO.FileStream(Dateiname, System.IO.FileMode.Open, IO.FileAccess.Read)
        Dim br As System.IO.BinaryReader = New System.IO.BinaryReader(s)
        Dim Gleich As Object = br.BaseStream.Length
        br.Close()
        Dim einh As Object
        einh = " B"
        ' Kilobytes divide by 1024 but megabytes by 1000, and the threshold is 1000. For example,
        ' 2,500,000 bytes gives 2441 K, then "2 M".
        If Gleich > 1000 Then
            Gleich = Gleich / 1024
            einh = " K"
        End If
        If Gleich > 1000 Then
            Gleich = Gleich / 1000
            einh = " M"
        End If
        fileLen = CType(Gleich, Integer) & einh
    End Function


    Public Function verz11(ByVal dateipfad As String) As String
        On Error Resume Next
        If dateipfad = "\" Then
            Return "\"
        End If
        ' Starting at Len-2 skips a trailing backslash, so "\Storage\Music\" gives "Music\". The
        ' root "\" is returned unchanged.
        For i As Integer = Len(dateipfad) - 2 To 1 Step -1
            If Mid(dateipfad, i, 1) = "\" Then
                Return (Mid(dateipfad, i + 1, Len(dateipfad) - i))
            End If
        Next
    End Function
    Function dropVerz(ByVal pfad) As Object
        Dim k
        k = pfad
        If Mid(k, Len(k)) <> "\" Then
            dropVerz = k & "\"
        Else
            dropVerz = k
        End If
    End Function

    Public Function datei3(ByVal dateipfad As String) As String
        On Error Resume Next
        Dim i
        ' Scanning down, the first dot found is the last one, so "a.b.mp3" gives "mp3".
        For i = Len(dateipfad) - 1 To 1 Step -1
            If Mid(dateipfad, i, 1) = "." Then
                datei3 = Mid(dateipfad, i + 1, Len(dateipfad))
                Exit For
            End If
        Next
        If datei3 = " " Then
            datei3 = ""
        End If
    End Function

    Function DriveExist(ByVal verzeichnis) As Boolean
        On Error Resume Next
        Dim att As Int32
        att = GetFileAttributes(verzeichnis)
        ' 272 is directory (&H10) plus temporary (&H100), the mix Windows CE reports for a mounted
        ' storage card. Only that exact value gives True, and the failure value -1 gives False.
        If att = 272 Then
            DriveExist = True
        Else
            DriveExist = False
        End If

    End Function


    Function datei12(ByVal dateipfad)
        On Error Resume Next
        Dim i
        ' The last backslash wins, so "\Storage\a.mp3" gives "a.mp3".
        For i = 1 To Len(dateipfad) - 1
            If Mid(dateipfad, i, 1) = "\" Then
                datei12 = Mid(dateipfad, i + 1, Len(dateipfad))
            End If
        Next
        If datei12 = " " Then
            datei12 = ""
        End If
    End Function

    Public Function verz10(ByVal dateipfad As String) As String
        On Error Resume Next
        Dim u, ss
        u = 0
        ' For example, "\Storage\Music\Rock\" gives "\Storage\Music", with no trailing backslash.
        dateipfad = Mid(dateipfad, 1, Len(dateipfad) - 1)
        For i As Integer = Len(dateipfad) - 2 To 1 Step -1
            If Mid(dateipfad, i, 1) = "\" Then
                u = u + 1
                ss = InStr(i + 1, dateipfad, "\")
                verz10 = Mid(dateipfad, 1, ss - 1)
                If u = 2 Then Exit Function
            End If
        Next

    End Function

End Module
