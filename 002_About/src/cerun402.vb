' Shared helper routines for a Windows CE program, declared against Coredll: they read the UI
' language, write launcher files, send a key press, show program information, start processes and
' report OS and runtime versions. The module-level variables are shared by every routine and by
' other modules, and readSprache must run before ProgrammInfo, mailTorvirel or wwwTorvirel,
' because those routines pick German or English text by testing Sprache. Launching goes through
' CreateProcess, either via Shellx or, in openMail, directly. Sound playback is kept in two nested
' classes that wrap PlaySound.
Option Explicit On 

Imports System.IO
Imports System.Windows.Forms

Module cerun402

#Region " Externe Code-Libs "
    ' Standard Header für alle andern Module
    Public Power, Pfad, Sprache, ver, Share

    Public Declare Function SendMessage Lib "Coredll.dll" Alias "SendMessageW" _
    (ByVal hwnd As Int32, ByVal wMsg As Int32, ByVal wParam As Int32, ByVal lParam As String) _
    As Int32
    Public Declare Function GetUserDefaultLangID Lib "Coredll" () As Integer
    Public Declare Sub keybd_event Lib "Coredll.dll" _
(ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Int32, ByVal dwExtraInfo As Int32)

#End Region

#Region "_____Standartfunctions_____"
    Public Declare Function CreateProcess Lib "Coredll.dll" Alias "CreateProcessW" ( _
    ByVal lpApplicationName As String, _
    ByVal lpCommandLine As String, _
    ByVal lpProcessAttributes As Integer, _
    ByVal lpThreadAttributes As Integer, _
    ByVal bInheritHandles As Integer, _
    ByVal dwCreationFlags As Integer, _
    ByVal lpEnvironment As Integer, _
    ByVal lpCurrentDirectory As Integer, _
    ByVal lpStartupInfo As Integer, _
    ByVal lpProcessInformation As Integer) As Integer

    Sub readSprache()
        ' Only the low byte of the language ID is compared, so primary language 7 sets Sprache to
        ' 0 and every other value sets it to 1.
        Select Case GetUserDefaultLangID() And 255
            Case 7
                Sprache = 0
            Case Else
                Sprache = 1
        End Select
    End Sub

    Sub shortCUT(ByVal Ziel, ByVal Anwendung)
        Dim strData
        ' The count is the path length plus 2 so that it covers the two added quote characters,
        ' e.g. a 6-character path gives 8#"path".
        strData = Len(Anwendung) + 2 & "#" & Chr(34) & Anwendung & Chr(34)
        ' File.CreateText overwrites any existing file at Ziel.
        Dim myStream As StreamWriter = File.CreateText(Ziel)
        myStream.WriteLine(strData)
        myStream.Flush()
        myStream.Close()
    End Sub

    Sub turnOFF()
        keybd_event(&HDF, &H0, &H0, &H0)
        ' The same key is sent twice: first with no flags (pressed), then with flag 2 (released).
        keybd_event(&HDF, &H0, &H2, &H0)
    End Sub

    Sub ProgrammInfo()
        Dim Version
        Dim Autor
        Dim ZZ = vbCrLf
        Dim Text
        Dim Title
        Dim Mail
        Dim Internet
        Dim Tel
        Mail = "Mail: info@author.example"
        Tel = "Tel: 0000 000000"
        ' The German text ends with the phone line and the English text leaves it out.
        If Sprache = 0 Then
            Internet = "Internet: www.author.example"
            Text = "© 2004 Author.example" & ZZ & "Autor: Max Mustermann" & ZZ & "Berlin (Deutschland)" & ZZ & "Version: " & ver & ZZ & Mail & ZZ & Internet & ZZ & Tel
        Else
            Internet = "Web: www.author.example/en"
            Text = "© 2004 Author.example" & ZZ & "Author: Max Mustermann" & ZZ & "Berlin (Germany)" & ZZ & "Version: " & ver & ZZ & Mail & ZZ & Internet
        End If
        ' Hole den Namen der Assembly
        Dim _MyAssemblyName As System.Reflection.AssemblyName = System.Reflection.Assembly.GetExecutingAssembly().GetName()

        Title = _MyAssemblyName.Name

        ' Style 64 shows the box with the information icon.
        MsgBox(Text, 64, Title)
    End Sub

    Sub Programminfo2()
        Dim tex
        Dim zz = vbCrLf
        Dim version As Object
        Dim Autor
        Dim a As New About
        ' The local version is never assigned, so Label1 receives an unset value.
        a.Label1.Text = version
        a.Label2.Text = "Version: " & ver
        a.TextBox1.Text = "Autor: " & zz & "Max Mustermann"
        a.Show()
    End Sub

    Sub mouse(ByVal strState)
        'sets mousecursor state
        On Error Resume Next
        'Sichuhr an
        If strState = "ON" Then
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

            Exit Sub
        End If
        ' Sichuhr ausschalten
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
    End Sub

    Public Function apath()
        Dim path
        path = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        ' Mid with start Len(path) returns only the last character; a path without a trailing
        ' backslash gets one added.
        If Mid(path, Len(path)) <> "\" Then
            apath = path & "\"
        Else
            apath = path
        End If
    End Function

    Sub Sleep(ByVal zeit)
        System.Threading.Thread.Sleep(zeit)
    End Sub

    Function lenX(ByVal x As String)
        ' Only one-character input is padded, e.g. "7" becomes "07"; empty and longer strings come
        ' back unchanged.
        If Len(x) = 1 Then
            x = "0" & x
        End If
        lenX = x
    End Function

    Sub BeendenXP()
        Pfad = apath()
        Shellx(Pfad & "TurnOff_2003.exe", "")
    End Sub

    Function Shellx(ByVal Dateiname, ByVal optionx)

        ' If the call raises an error, execution continues and Shellx keeps its default value.
        On Error Resume Next

        ' The second argument is passed as the command line and every other parameter is zero; the
        ' result is CreateProcess's return value.
        Shellx = CreateProcess(Dateiname, optionx, 0, 0, 0, 0, 0, 0, 0, 0)
    End Function

    Sub mailTorvirel()
        Dim X
        Dim Autor
        Dim ZZ = vbCrLf
        Dim name As System.Reflection.AssemblyName = System.Reflection.Assembly.GetExecutingAssembly().GetName()
        Autor = name.Name
        If Sprache = 0 Then
            ' The text after the address forms a mailto query string with Subject and Body parts,
            ' and openMail adds the scheme.
            X = "info@author.example?Subject=Mail aus WinCE [" & Autor & "]...&Body=Hallo Max," & ZZ & ZZ & " Tschüß..."
        Else
            X = "info@author.example?Subject=Mail out of WinCE [" & Autor & "]...&Body=Hi Max," & ZZ & ZZ & ""
        End If
        openMail(X)
    End Sub

    Sub wwwTorvirel()
        If Sprache = 0 Then
            openInternet("http://www.author.example/ppc")
        Else
            openInternet("http://www.author.example/en/ppc.htm")
        End If
    End Sub

    Sub openInternet(ByVal URL As String)
        Shellx("iexplore.exe", URL)
    End Sub

    Sub openMail(ByVal URL)
        URL = "mailto:" & URL
        ' This calls CreateProcess directly rather than through Shellx, so errors here are not
        ' suppressed.
        CreateProcess("iexplore", URL, 0, 0, 0, 0, 0, 0, 0, 0)
    End Sub

    Function VersionOS() As String
        Dim Major
        Dim Minor
        Dim Revision
        Dim Build
        Major = Environment.OSVersion.Version.Major
        Minor = Environment.OSVersion.Version.Minor
        Revision = Environment.OSVersion.Version.Revision
        Build = Environment.OSVersion.Version.Build
        VersionOS = CStr(0)
        ' The tests run in order and a later match overwrites an earlier one, e.g. 4.21 passes
        ' both 4.x tests and ends as "2003 SE", 5.1 ends as "WM 5.1", and versions matching no
        ' test return "0".
        If (Major = 3) And (Minor = 0) Then VersionOS = "2002"
        If (Major >= 4) And (Minor >= 20) Then VersionOS = "2003"
        If (Major >= 4) And (Minor >= 21) Then VersionOS = "2003 SE"
        If (Major >= 5) And (Minor >= 0) Then VersionOS = "WM " & Major & "." & Minor
    End Function

    Function VersionCF()
        Dim Major
        Dim Minor
        Dim Revision
        Dim Build
        Dim Version
        Major = Environment.Version.Major
        Minor = Environment.Version.Minor
        Revision = Environment.Version.Revision
        Build = Environment.Version.Build
        ' Build is placed before Revision in the displayed string.
        Version = Major & "." & Minor & "." & Build & "." & Revision
        MsgBox(Version)
    End Function

#End Region

    Public Class Helpers

        Public Declare Function PlaySound Lib "coredll.dll" (ByVal szSound() As Char, ByVal hMod As IntPtr, ByVal flags As PlaySoundFlags) As Integer

        ''' <summary>
        ''' The Flags attribute allows the values to be combined with Or.
        ''' </summary>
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

    ''' <summary>
    ''' Inheriting Helpers lets Play call PlaySound and use PlaySoundFlags without qualifying them.
    ''' </summary>
    Public Class Sound
        Inherits Helpers

        Public Sub Play(ByVal strFileName As String)
            ' SND_FILENAME alone, with SND_SYNC being zero, plays the file synchronously, so the
            ' call returns only when playback ends.
            PlaySound(strFileName, IntPtr.Zero, PlaySoundFlags.SND_FILENAME)
        End Sub
    End Class

End Module
