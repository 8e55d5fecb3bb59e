' Wraps Windows CE native calls and small shared helpers: registry probes for the screen and touch
' hardware, language choice, event registration, soft reset, battery level, sounds, key events,
' process starts and an about screen. Module globals such as Sprache, app, ver, exe and Pfad are
' shared state across these routines. The message routines pick text by Sprache, and leave the
' text empty for any value other than 0 or 1, so readSprache should run before them. Processes are
' started through CreateProcess, either by Shellx or directly, and no process handle is kept.
Imports SMS_Klingelton.MainModule
Imports Microsoft.Win32

Module cerun402

#Region "Import"
    <System.Runtime.InteropServices.DllImport("Coredll", SetLastError:=True)> _
    Public Function GetUserDefaultLangID() As Integer
    End Function

    ''' <summary>
    ''' Each call sends a single key event. The fourth argument is passed as 0.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("Coredll.dll", SetLastError:=True)> _
                 Sub keybd_event(ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)
    End Sub

    ''' <summary>
    ''' Every pointer argument is declared as Integer, so callers pass 0 for the attributes,
    ''' environment, directory, startup and process information. The child's handles are therefore
    ''' never returned.
    ''' </summary>
    Declare Function CreateProcess Lib "Coredll.dll" Alias "CreateProcessW" (ByVal lpApplicationName As String, _
    ByVal lpCommandLine As String, ByVal lpProcessAttributes As Integer, ByVal lpThreadAttributes As Integer, _
    ByVal bInheritHandles As Integer, ByVal dwCreationFlags As Integer, ByVal lpEnvironment As Integer, _
    ByVal lpCurrentDirectory As Integer, ByVal lpStartupInfo As Integer, _
    ByVal lpProcessInformation As Integer) As Integer
    ' General Constants
    Public Const MB_ICONHAND = &H10
    Public Const MB_ICONQUESTION = &H20
    Public Const MB_ICONEXCLAMATION = &H30
    Public Const MB_ICONASTERISK = &H40
    Declare Function MessageBeep Lib "Coredll" _
       Alias "MessageBeep" (ByVal wType As Integer) As Integer
    ''' <summary>
    ''' The function takes its fields as separate scalar arguments, not as a structure.
    ''' </summary>
    Declare Function SHELLEXECUTEINFO Lib "coredll" _
   (ByVal size As Integer, ByVal hwnd As Integer, _
   ByVal lpverb As String, ByVal lpfile As String, _
   ByVal para As String, ByVal lpdir As String, _
   ByVal show As Integer, ByVal hinst As Integer) As Integer
    Declare Function NotifyWindowShow Lib "telvotra_net" _
       (ByVal ID As Integer, ByVal titel As String, ByVal text As String, ByVal zeit As Integer, ByVal icon As Integer) As Integer

    Declare Function NotifyWindowKill Lib "telvotra_net" _
       (ByVal ID As Integer) As Integer

    Declare Function GetLedCount Lib "telvotra_net" _
  () As Integer
    Declare Function TodaySetTitle5 Lib "Kais_call-sms-Net.dll" _
   Alias "TodaySetTitle" (ByVal Titel As String) As Integer
    Declare Function TodaySetText5 Lib "Kais_call-sms-Net.dll" _
   Alias "TodaySetText" (ByVal text As String, ByVal Big As Boolean) As Integer
    Declare Function TodayClose5 Lib "Kais_call-sms-Net.dll" _
        Alias "TodayClose" () As Integer

    Declare Function TodaySetIcon5 Lib "Kais_call-sms-Net.dll" _
 Alias "TodaySetIconId" (ByVal IDx As Integer) As Integer
    ''' <summary>
    ''' The buffers are strings and the byte-count output is passed by value, so no result can come
    ''' back through lpBytesReturned.
    ''' </summary>
    Declare Function KernelIoControl Lib "Coredll" _
   (ByVal dwIoControlCode As Int32, _
   ByVal lpInBuf As String, ByVal nInBufSize As Integer, ByVal lpOutBuf As String, _
   ByVal lnOutBufferSize As Integer, ByVal lpBytesReturned As Integer) As Boolean

    ''' <summary>
    ''' WhichEvent takes one of the NOTIFICATION_EVENT constants declared below.
    ''' </summary>
    Declare Function CeRunAppAtEvent Lib "Coredll" (ByVal AppName As String, ByVal WhichEvent As Integer) As Integer
    Public Const NOTIFICATION_EVENT_NONE As Integer = 0
    Public Const NOTIFICATION_EVENT_TIME_CHANGE As Integer = 1
    Public Const NOTIFICATION_EVENT_SYNC_END As Integer = 2
    Public Const NOTIFICATION_EVENT_ON_AC_POWER As Integer = 3
    Public Const NOTIFICATION_EVENT_OFF_AC_POWER As Integer = 4
    Public Const NOTIFICATION_EVENT_NET_CONNECT As Integer = 5
    Public Const NOTIFICATION_EVENT_NET_DISCONNECT As Integer = 6
    Public Const NOTIFICATION_EVENT_DEVICE_CHANGE As Integer = 7
    Public Const NOTIFICATION_EVENT_IR_DISCOVERED As Integer = 8
    Public Const NOTIFICATION_EVENT_RS232_DETECTED As Integer = 9
    Public Const NOTIFICATION_EVENT_RESTORE_END As Integer = 10
    Public Const NOTIFICATION_EVENT_WAKEUP As Integer = 11
    Public Const NOTIFICATION_EVENT_TZ_CHANGE As Integer = 12

    Declare Function GetSystemPowerStatusEx Lib "coredll" _
       (ByRef lpSystemPowerStatus As SYSTEM_POWER_STATUS, ByVal fUpdate As Boolean) As Integer

    ''' <summary>
    ''' Passed ByRef to native code, so the field order and sizes, including the reserved bytes,
    ''' must stay as they are.
    ''' </summary>
    Public Structure SYSTEM_POWER_STATUS
        Public ACLineStatus As Byte
        Public BatteryFlag As Byte
        Public BatteryPercent As Byte
        Public Reserved1 As Byte
        Public BatteryLifeTime As Integer
        Public BatteryFullTime As Integer
        Public Reserved2 As Byte
        Public BackupBatteryFlag As Byte
        Public BackupBatteryPercent As Byte
        Public Reserved3 As Byte
        Public BackupBatteryLifeTime As Integer
        Public BackupBatteryFullTime As Integer
    End Structure

    ''' <summary>
    ''' PlaySound expects a Char array. Sound.Play passes it a String, which Visual Basic converts
    ''' to that array.
    ''' </summary>
    Public Class Helpers
        <System.Runtime.InteropServices.DllImport("coredll.dll")> _
            Public Shared Function PlaySound( _
                                ByVal szSound() As Char, _
                                ByVal hMod As IntPtr, _
                                ByVal flags As PlaySoundFlags) As Integer
        End Function

        <Flags()> _
        Public Enum PlaySoundFlags As Integer
            SND_SYNC = &H0
            SND_ASYNC = &H1
            SND_NODEFAULT = &H2
            SND_MEMORY = &H4
            SND_LOOP = &H8
            SND_NOSTOP = &H10
            SND_NOWAIT = &H2000
            SND_ALIAS = &H10000
            SND_ALIAS_ID = &H110000
            SND_FILENAME = &H20000
            SND_RESOURCE = &H40004
        End Enum
    End Class

    Public Class Sound : Inherits Helpers
        Public Sub Play(ByVal strFileName As String)
            ' Only SND_FILENAME is set. SND_SYNC is 0, so the call plays synchronously and Play
            ' blocks until the sound has finished.
            PlaySound(strFileName, IntPtr.Zero, PlaySoundFlags.SND_FILENAME)
        End Sub
    End Class
#End Region
    ''' <summary>
    ''' The array has seven slots, indexed 0 to 6.
    ''' </summary>
    Public data(6) As Object
    ''' <summary>
    ''' Sprache is 0 or 1, set by readSprache. The message routines show German text for 0 and
    ''' English text for 1.
    ''' </summary>
    Public Power, Sprache, app, exe, ver, buy0, buy1, Demo, tName As Object
    Public m1, e1, unr, anh As Boolean
    Public t2, c1, c2, c3, c4, c5 As Object
    Public f2 As Form
    Public tx1, tx2, ex1, ex2 As String
    Public x1, x2
    Public fx1 As Form
    Public lx1 As ListView
    Public subfolder(), subfgolder2() As Object
    Public nx As Object
    Public smsIndex As Integer
    Public listenIndex As Integer
    Public cx1, test, editx As Boolean

    Sub main()
        Dim x As New Form1
        ' ShowDialog blocks until Form1 closes, so main returns only after that.
        x.ShowDialog()
    End Sub

    ''' <summary>
    ''' Reads MenuBarHeight under ControlPanel\Sip. A value above 26 returns True, and a value of 26
    ''' or less returns False.
    ''' </summary>
    Function vga() As Object
        On Error Resume Next
        Dim SOFTWARE As RegistryKey = Registry.CurrentUser.OpenSubKey("ControlPanel\Sip", False)
        Dim VersionNumber As Object = SOFTWARE.GetValue("MenuBarHeight")
        SOFTWARE.Close()
        If VersionNumber > 26 Then Return True
        If VersionNumber <= 26 Then
            vga = False
        Else
        End If
    End Function

    ''' <summary>
    ''' Returns True only when the touch key's CalibrationData converts to an integer of 0 or more.
    ''' The -1 default makes a missing value count as False.
    ''' </summary>
    Function ppc() As Object
        On Error Resume Next
        Dim regKey As RegistryKey
        Dim CalData As Object
        regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("HARDWARE\DEVICEMAP\TOUCH", False)
        CalData = CInt(regKey.GetValue("CalibrationData", -1))
        regKey.Close()
        ppc = False
        If CalData > -1 Then ppc = True
    End Function

    ''' <summary>
    ''' True registers the file for the wakeup event. False registers it with the none event, which
    ''' the platform treats as removing its event registrations.
    ''' </summary>
    Sub RunAppON(ByVal Dateiname As Object, ByVal para As Object)
        On Error Resume Next
        If para = True Then
            CeRunAppAtEvent(Dateiname, NOTIFICATION_EVENT_WAKEUP)
        End If
        If para = False Then
            CeRunAppAtEvent(Dateiname, NOTIFICATION_EVENT_NONE)

        End If
    End Sub

    Sub SoftReset()
        ' Only No keeps the device from the reset; closing the box any other way also goes on to it.
        Dim msg1 As Object
        ' For any Sprache other than 0 or 1, msg1 stays empty and the box appears without text.
        If Sprache = 0 Then msg1 = "Wollen Sie jetzt ein Softreset durchführen?"
        If Sprache = 1 Then msg1 = "Would you like perform a softreset now?"
        Dim antwort = MsgBox(msg1, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Softreset...")
        If antwort = MsgBoxResult.No Then Exit Sub
        Dim aw As Long
        ' The call passes empty buffers and zero sizes. Only the control code carries the request.
        KernelIoControl(&H101003C, "", 0, "", 0, aw)
    End Sub

    ''' <summary>
    ''' fUpdate True asks for a fresh reading instead of cached values. The byte percentage is
    ''' widened to Short.
    ''' </summary>
    Function getBattProzent() As Short
        Dim x As SYSTEM_POWER_STATUS
        GetSystemPowerStatusEx(x, True)
        Return x.BatteryPercent
    End Function

    ''' <summary>
    ''' Only the four MB_ICON constants pass through. Any other value leaves x empty, which reaches
    ''' MessageBeep as 0.
    ''' </summary>
    Sub msgBeep(ByVal MB As Integer)
        Dim x
        If MB = MB_ICONHAND Then x = MB_ICONHAND
        If MB = MB_ICONQUESTION Then x = MB_ICONQUESTION
        If MB = MB_ICONEXCLAMATION Then x = MB_ICONEXCLAMATION
        If MB = MB_ICONASTERISK Then x = MB_ICONASTERISK
        MessageBeep(x)
    End Sub

    ''' <summary>
    ''' Keeps the first character of datei plus the middle, which drops the last Dx + 1 characters.
    ''' For example, a 10-character datei with Dx = 3 yields its first 6 characters. A result of a
    ''' single space becomes empty.
    ''' </summary>
    Function datei8(ByVal dateipfad As Object) As Object
        On Error Resume Next
        Dim datei = datei12(dateipfad)
        Dim Dx As Object = Len(datei3(dateipfad))
        datei8 = Left(datei, 1) + Mid(datei, 2, Len(datei) - Dx - 2)
        If datei8 = " " Then datei8 = ""
    End Function

    ''' <summary>
    ''' Keeps the prefix up to and including the last backslash, because each later match overwrites
    ''' the earlier one. For example, "\Windows\a.exe" gives "\Windows\".
    ''' </summary>
    Function verz12(ByVal dateipfad As String) As String
        On Error Resume Next
        For I = 1 To Len(dateipfad)
            If Mid(dateipfad, I, 1) = "\" Then
                verz12 = Mid(dateipfad, 1, I)
            End If
        Next
        Return Mid(verz12, 1, Len(verz12))
    End Function

    Sub readSprache()
        ' Only the low byte of the language ID is compared. A match with 7 selects Sprache 0, and
        ' every other language falls back to 1.
        Dim aw = (GetUserDefaultLangID() And 255)
        If aw = 7 Then
            Sprache = 0
        Else
            Sprache = 1
        End If
    End Sub

    Sub shortCUT(ByVal Ziel As Object, ByVal Anwendung As Object)
        Dim sw As System.IO.StreamWriter
        Dim BearbeitungsString As Object
        ' The leading number counts the target plus its two quotes. For example, "\Windows\x.exe"
        ' (14 characters) is written as 16#"\Windows\x.exe".
        BearbeitungsString = (Len(Anwendung) + 2) & "#" & """" & Anwendung & """"
        ' CreateText replaces any existing file at Ziel.
        sw = System.IO.File.CreateText(Ziel)
        sw.WriteLine(BearbeitungsString)
        sw.Flush()
        sw.Close()
    End Sub

    Sub turnOFF()
        ' Sends a key-down event and then a key-up event (flag &H2) for the same key code, so the
        ' key is not left held down.
        keybd_event(&HDF, 0, 0, 0)
        keybd_event(&HDF, 0, &H2, 0)
    End Sub

    Sub ProgrammInfo()
        Dim aw As Object
        Dim mitteilung0 As Object
        Dim n As Object = Pfad & "About.ini"
        ' When About.ini already exists, the external about screen is used instead of the message
        ' box.
        If (System.IO.File.Exists(n)) Then
            Programminfo2() : Exit Sub
        End If
        Dim x As Object = vbCrLf
        Dim msg2 As Object = "Mail: info@torvirel.example"
        Dim msg3 As Object = "Tel: 01234 567890"
        ' The German text adds the phone line, which the English text omits.
        If Sprache = 0 Then
            aw = "Internet: www.torvirel.example"
            mitteilung0 = _
                  "© 2009 Torvirel.example" & x & _
                      "Autor: Brimenix Bridazo" & x & _
                      "Berlin (Deutschland)" & x & _
                      "Version: " & ver & x & _
                      msg2 & x & aw & x & msg3
        Else
            aw = "Web: www.torvirel.example/en"
            mitteilung0 = _
                 "© 2009 Torvirel.example" & x & _
                          "Author: Brimenix Bridazo" & x & _
                          "Berlin (Germany)" & x & _
                          "Version: " & ver & x & _
                          msg2 & x & aw
        End If
        MsgBox(mitteilung0, MsgBoxStyle.Information, "Info...")
    End Sub

    Sub Programminfo2()
        On Error Resume Next
        ' Pfad is refreshed here because both the file path and the exe path below depend on it.
        Pfad = apath()
        Dim sw As System.IO.StreamWriter
        Dim app0 = app
        ' Appends the creation date of the program's own executable, in short date format, to the
        ' version string.
        Dim ver0 = ver & " Time: " & FormatDateTime(System.IO.File.GetCreationTime(Pfad & exe), DateFormat.ShortDate)
        Dim Bdl
        If Sprache = 0 Then Bdl = buy0
        If Sprache = 1 Then Bdl = buy1
        ' Tags the name as Demo or Full according to shareware.Share.
        If shareware.Share = True Then app0 = app & " [Demo]" Else app0 = app & " [Full]"
        Dim ModulNa1 = Pfad & "About.ini"
        sw = System.IO.File.CreateText(ModulNa1)
        sw.WriteLine(app0)
        sw.WriteLine(ver0)
        sw.WriteLine(Bdl)
        sw.Flush()
        ' The file is flushed and closed before about.exe starts, so its three lines are complete
        ' when that process runs.
        sw.Close()
        Shellx(Pfad & "about.exe", "")
    End Sub

    Sub mouse(ByVal strState As Object)
        On Error Resume Next
        ' Only the value 11 shows the wait cursor. Every other value restores the default cursor.
        If strState = 11 Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Else
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If
    End Sub

    Sub Sleep(ByVal zeit As Object)
        ' zeit is in milliseconds. CInt rounds fractional values and throws when the value is out
        ' of the Integer range.
        System.Threading.Thread.Sleep(CInt(zeit))
    End Sub

    ''' <summary>
    ''' Pads a one-character string to two characters, for example "7" becomes "07". Longer strings
    ''' and empty strings come back unchanged.
    ''' </summary>
    Function lenX(ByVal x As String) As Object
        If Len(x) = 1 Then x = "0" & x
        Return x
    End Function

    Sub BeendenXP()
        Pfad = apath()
        Shellx(Pfad & "TurnOff.net.exe", "")
    End Sub

    ''' <summary>
    ''' Returns CreateProcess's nonzero-on-success result. Any exception is swallowed, which leaves
    ''' the return value empty.
    ''' </summary>
    Function Shellx(ByVal Dateiname As String, ByVal optionx As String) As Object
        On Error Resume Next
        Return CreateProcess(Dateiname, optionx, 0, 0, 0, 0, 0, 0, 0, 0)
    End Function

    Sub mailTorvirel()
        Dim x As Object
        ' Sprache 1 selects the page with the "-en" suffix, and every other value selects the
        ' plain page.
        If Sprache = 1 Then x = "-en" Else x = ""
        Shellx("iexplore.exe", Pfad & "mail" & x & ".htm")
    End Sub

    Sub wwwTorvirel()
        If Sprache = 0 Then
            openInternet("http://www.torvirel.example")
        Else
            openInternet("http://www.torvirel.example/en")
        End If
    End Sub

    Sub openInternet(ByVal URL As String)
        Shellx("iexplore.exe", URL)
    End Sub

    Sub openMail(ByVal URL)
        URL = "mailto:" & URL
        ' Bypasses Shellx, so an exception here is not suppressed.
        CreateProcess("iexplore", URL, 0, 0, 0, 0, 0, 0, 0, 0)
    End Sub

    Sub ControlPanel(ByVal Option1, ByVal Option2)
        ' The arguments are joined into one command line. For example, Option1 = 2 and Option2 = 0
        ' gives "cplmain.cpl,2,0".
        Shellx("ctlpnl.exe", "cplmain.cpl," & Option1 & "," & Option2)
    End Sub

End Module
