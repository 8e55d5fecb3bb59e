' Keeps a list of senders, each paired with a sound, in settings.dat and an on/off flag in
' settings.ini, and ties the program to an incoming-message launcher registered under the ID
' "mp3sms". On load it sets shared globals, reads both files, and init hooks the message handler
' when that launcher is already registered. A received message has "+" stripped from its sender
' and goes through smsx and smscheck with test False; the Play menu makes the same calls with test
' True for the selected row. Module-level fields such as Sprache, Pfad, tx1, tx2, editx, dropfile
' and test carry data between this form, Form2 and helpers. The launcher is registered or removed
' only by the Exit handler, according to the checkbox.
Imports Microsoft.WindowsMobile.PocketOutlook
Imports Microsoft.WindowsMobile.PocketOutlook.MessageInterception
Imports Microsoft.WindowsMobile.Forms
Imports System.Media
Imports System.Runtime.InteropServices
Imports WMPLib

Public Class Form1


    ''' <summary>
    ''' liste and ton are parallel arrays with indices 0 to 255: lesenliste puts each row's sender
    ''' and its sound at the same index. maxx holds the row count read from settings.dat.
    ''' </summary>
    Public liste(255), ton(255), maxx
    
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        app = "SMS Klingelton"
        ver = "1.5"
        exe = "SMS klingelton.exe"
        Share = True

        displayON()
        ' Stores this form and its list in shared fields so code outside the class can reach them.
        fx1 = Me
        lx1 = ListView1

        ' The language is read first so captions are set before the layout and data are loaded.
        Call initsprache()

        display()
        ' lesen sets the checkbox from settings.ini. Because CheckStateChanged calls schreiben, a
        ' change here rewrites that file.
        Call lesen()
        Call lesenliste()

        ShareReg()
        pocketland(MenuItem10, MenuItem11)

        ' Runs last, so the checkbox ends up showing whether the launcher is actually registered
        ' and overrides what lesen loaded.
        init()

    End Sub

    Sub init()
        ' The launcher exists only if an earlier Exit registered it. Creating an interceptor with
        ' the same ID routes its messages to this form while it runs.
        If MessageInterceptor.IsApplicationLauncherEnabled("mp3sms") Then
            ' initialize the MessageInterceptor if it hasn't been
            interceptor1 = New MessageInterceptor("mp3sms")
            AddHandler interceptor1.MessageReceived, AddressOf interceptor1_MessageReceived
            Dim myValue = CType(interceptor1.MessageCondition, MessagingCondition).ComparisonValue
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If

    End Sub


    Private Sub interceptor1_MessageReceived(ByVal sender As Object, ByVal e As MessageInterceptorEventArgs)
        Dim str = e.Message.From.Address.ToString
        ' Only "+" is removed, so "+4917" becomes "4917" before smscheck looks it up; absender
        ' instead turns "+" into "00".
        str = Replace(str, "+", "")
        lesen()
        ShareReg()
        ' test False marks a real incoming message, while MenuItem12 sets it True for a preview.
        test = False
        smsx()
        Call smscheck(str)
      
    End Sub

    Sub initsprache()
        readSprache()
        ' Sprache 0 keeps the designer captions; any other value switches them to English.
        If Sprache = 0 Then Exit Sub
        MenuItem1.Text = "Exit"
        MenuItem2.Text = "Menu"
        MenuItem3.Text = "New..."
        MenuItem6.Text = "Delete"
        MenuItem12.Text = "Play"
        MenuItem15.Text = "Edit"
        MenuItem7.Text = "Inbox..."
        MenuItem14.Text = "Hint"
        MenuItem13.Text = "Help"
        CheckBox1.Text = "Activate"
        ListView1.Columns(0).Text = "From"
        ListView1.Columns(1).Text = "Sound"
    End Sub

    Sub display()
        Dim sz1 As Size
        Dim strecke = 1
        ' strecke doubles the sizes on VGA screens.
        If vga() = True Then strecke = 2
        ' Column 0 takes the width left over after column 1 and a margin. For example, with width
        ' 240, column 1 at 80 and no VGA: 240 - 80 - 24 = 136.
        ListView1.Columns(0).Width = (ListView1.Width - ListView1.Columns(1).Width) - (24 * strecke)
        sz1.Width = 16 * strecke
        sz1.Height = 16 * strecke
        Me.ImageList1.ImageSize = sz1
    End Sub

    ''' <summary>
    ''' Takes the address between angle brackets if present, otherwise the whole text. For "Name
    ''' &lt;+49123&gt;", b1 is the position after "&lt;" and c1 the position of "&gt;", so Mid
    ''' yields "+49123", which returns as "0049123".
    ''' </summary>
    Function absender(ByVal a)
        Dim land = "00"
        Dim str As String
        Dim b1
        Dim c1
        If InStr(a, "<") <> 0 Then
            b1 = InStr(a, "<") + 1
            c1 = InStr(a, ">")
            str = Mid(a, b1, c1 - b1)
        Else
            str = a
        End If
        str = Replace(str, "+", land)

        absender = str
    End Function

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        On Error Resume Next
        Dim txt
        If Sprache = 0 Then
            txt = "Alle Einstellungen werden gespeichert und das Programm beendet. "
        End If
        If Sprache = 1 Then
            txt = "All settings save automatically und program exit. "
        End If
        MsgBox(txt, MsgBoxStyle.Information)

        If CheckBox1.Checked Then
            ' Builds a case-sensitive condition with the comparison value "mp3sms" and registers a
            ' persistent launcher under that ID, so init can find it again by the same ID on the
            ' next start.
            interceptor1 = New MessageInterceptor(CType(0, InterceptionAction))
            ' indicate the types of messages we want to look for
            interceptor1.MessageCondition = New MessageCondition()

            With CType(interceptor1.MessageCondition, MessagingCondition)
                .CaseSensitive = True
                .ComparisonType = CType(1, MessagePropertyComparisonType)
                .ComparisonValue = "mp3sms"
            End With
            interceptor1.MessageCondition.Property = CType(0, MessageProperty)

            interceptor1.EnableApplicationLauncher("mp3sms")
        Else
            ' interceptor1 exists only if init found a registration; otherwise nothing needs
            ' removing.
            If Not interceptor1 Is Nothing Then
                interceptor1.DisableApplicationLauncher()
            End If
        End If

        GC.Collect()

        Me.Close()

    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        editx = False
        Dim f2 As New Form2
        f2.ShowDialog()
        ' Form2 hands back the sender and sound through the shared tx1 and tx2, and a row is added
        ' only when both are non-empty.
        If tx1 <> "" And tx2 <> "" Then
            Dim lz As New ListViewItem()
            ListView1.Items.Add(lz)
            lz.Text = tx1
            lz.SubItems.Add(tx2)
            lz.ImageIndex = 0
        End If

        ' Saving and then reloading keeps liste, ton and maxx in step with the rows.
        Call speichernliste()
        Call lesenliste()

    End Sub
    Sub lesen()
        On Error Resume Next
        Pfad = apath()
        Dim datei As System.IO.StreamReader
        Dim f As Object
        f = Pfad & "settings.ini"
        datei = System.IO.File.OpenText(f)
        ' The first line is parsed with CBool. Under On Error Resume Next, a missing file or
        ' unreadable text leaves c2 at its previous value.
        c2 = CBool(datei.ReadLine)
        datei.Close()

        CheckBox1.Checked = c2

    End Sub
    Sub schreiben()
        On Error Resume Next
        Pfad = apath()
        Dim datei As System.IO.StreamWriter
        Dim f
        Dim schreib
        f = Pfad & "settings.ini"
        datei = System.IO.File.CreateText(f)
        ' WriteLine of a Boolean writes "True" or "False", which CBool in lesen reads back.
        schreib = CheckBox1.Checked
        datei.WriteLine(schreib)
        datei.Flush()
        datei.Close()

    End Sub
    ''' <summary>
    ''' settings.dat layout is a count line, then that many "sender;sound" lines, then the dropfile
    ''' line, for example "2", "4917;a.mp3", "4930;b.wav", and then the path.
    ''' </summary>
    Sub lesenliste()
        On Error Resume Next
        ListView1.Items.Clear()
        Pfad = apath()
        Dim datei As System.IO.StreamReader
        Dim f As Object
        Dim c, i      '' Lesen / Zeile
        Dim ln() As String      '' Speicher
        f = Pfad & "settings.dat"
        datei = System.IO.File.OpenText(f)
        c = datei.ReadLine
        maxx = c
        ' c is the text of the first line; late binding turns it into the loop bound.
        For i = 0 To c - 1
            ' Only the parts before and after the first ";" are used, so a sound path containing
            ' ";" is cut short.
            ln = datei.ReadLine.Split(";")
            Dim lz As New ListViewItem()
            ListView1.Items.Add(lz)

            lz.Text = ln(0)

            lz.SubItems.Add(ln(1))
            lz.ImageIndex = 0
            liste(i) = ln(0)
            ton(i) = ln(1)
        Next
        ' dropfile must stay the line after the entries so that it matches what speichernliste
        ' writes.
        dropfile = datei.ReadLine
        datei.Close()

    End Sub
    Sub speichernliste()
        On Error Resume Next
        Pfad = apath()
        Dim datei As System.IO.StreamWriter
        Dim f As Object
        Dim i, c
        Dim ax As String
        f = Pfad & "settings.dat"
        datei = System.IO.File.CreateText(f)

        c = ListView1.Items.Count
        ' The count comes first so lesenliste knows how many entry lines follow.
        datei.WriteLine(c)
        For i = 0 To c - 1
            ax = ListView1.Items(i).Text & ";" & ListView1.Items(i).SubItems(1).Text
            datei.WriteLine(ax)
        Next
        datei.WriteLine(dropfile)
        datei.Flush()
        datei.Close()
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        closex()
        Me.Close()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        On Error Resume Next
        nx += 1
        ' After 20 ticks of Timer1's interval the timer stops and the form closes.
        If nx >= 20 Then
            Timer1.Enabled = False
            closex()
            Me.Close()
        End If
    End Sub
    Sub closex()
        On Error Resume Next
        ' Pending messages are processed and memory collected, then a 500 ms pause follows before
        ' the caller closes the form.
        Application.DoEvents()
        GC.Collect()
        Sleep(500)
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        On Error Resume Next
        ' Only the first selected row is considered.
        If ListView1.SelectedIndices.Count = 0 Then Exit Sub
        Dim LS = ListView1.SelectedIndices(0)
        Dim txt = ListView1.Items(LS).Text
        Dim msg
        If Sprache = 0 Then
            msg = MsgBox("Möchten Sie den Eintrag '" & txt & "' löschen?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Löschen...")
        End If
        If Sprache = 1 Then
            msg = MsgBox("Would you like delete this entry '" & txt & "' ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Delete...")
        End If

        ' Any answer other than No removes the row and rewrites settings.dat at once; liste and
        ' ton are not reloaded here.
        If msg = MsgBoxResult.No Then Exit Sub
        ListView1.Items.RemoveAt(LS)
        speichernliste()


    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        Shellx("windows\tmail.exe", "")
    End Sub


    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Timer2.Enabled = False
    End Sub

    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        On Error Resume Next
        ' Uses the row's sender text exactly as stored, with test True so the same calls serve as
        ' a preview.
        Dim LS = ListView1.SelectedIndices(0)
        Dim txt = ListView1.Items(LS).Text
        test = True
        smsx()
        smscheck(txt)
    End Sub

    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        display()
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        ProgrammInfo()
    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        mailTorvirel()
    End Sub

    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        wwwTorvirel()
    End Sub

    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim msg
        If Sprache = 0 Then
            msg = MsgBox("Möchten Sie alle SMS Klingeltöne deaktivieren?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Deaktivieren...")
        End If
        If Sprache = 1 Then
            msg = MsgBox("Would you like disable all SMS Ringtones?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Disable...")
        End If

        If msg = MsgBoxResult.No Then
            Exit Sub
        Else

        End If
    End Sub

    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        Dim msg
        If Sprache = 0 Then
            msg = "Bitte deaktivieren Sie die Funktion, wenn Sie das Programm deinstallieren."
        Else
            msg = "Please disable the fuction if you deinstall the program."
        End If
        MsgBox(msg, MsgBoxStyle.Information)
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        On Error Resume Next
        ' editx True puts Form2 into edit mode. Afterwards the list is saved but not reloaded, so
        ' liste and ton keep their older values until the next lesenliste.
        editx = True
        Dim f2 As New Form2
        f2.ShowDialog()

        Call speichernliste()

    End Sub

    Private Sub CheckBox1_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckStateChanged

        ' Every check-state change, including those made by lesen and init, rewrites settings.ini.
        Call schreiben()

    End Sub
    Sub autostart()
        On Error Resume Next
        Pfad = apath()
        Dim aktiv, f1, f2, f4
        f1 = "\windows\autostart\sms icon.lnk"
        f2 = "\windows\startup\sms icon.lnk"
        aktiv = CheckBox1.Checked
        If aktiv = True Then
            f4 = Pfad & "sms icon.exe"
            ' The shortcut text is the length, a "#" and the quoted path; the +2 counts the two
            ' quotes, so a 20-character path gives "22#" followed by the quoted path.
            Dim ax = Len(f4) + 2 & "#" & """" & f4 & Chr(34)
            Dim datei As System.IO.StreamWriter
            datei = System.IO.File.CreateText(f1)
            datei.WriteLine(ax)
            datei.Flush()
            datei.Close()
            datei = System.IO.File.CreateText(f2)
            datei.WriteLine(ax)
            datei.Flush()
            datei.Close()
            ' When active, the same shortcut is written to both folders and the target is started
            ' right away; when inactive, both files are deleted.
            Shellx(f4, "")
        Else
            System.IO.File.Delete(f1)
            System.IO.File.Delete(f2)
        End If

    End Sub

    Private Sub ListView1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListView1.KeyUp
        On Error Resume Next
        ' Pressing Up on the first row moves focus to the checkbox.
        If e.KeyCode = Keys.Up And ListView1.SelectedIndices(0) <= 0 Then
            CheckBox1.Focus()
        End If
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged

    End Sub

    Private Sub MenuItem4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        ' Saves the list and closes without changing the launcher registration, unlike the Exit
        ' handler in MenuItem1.
        speichernliste()
        closex()
        Me.Close()
    End Sub

    Private Sub MenuItem13_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        Dim typ, txt
        If Sprache = 0 Then
            txt = "Bitte schalten Sie das Gerät nicht manuell aus, sondern lassen Sie es autom. ausgehen. Siehe: Start > Einstellungen > System > Stromversorgung > Erweitert: nach X Minuten ausschalten."
            typ = "Hilfe..."
        Else
            txt = "Please do not switch power off the device self, but let it power off automatically. See: Start > Settings > System > Power > Advanced > power off in X minutes."
            typ = "Help..."
        End If
        MsgBox(txt, MsgBoxStyle.Information, typ)
    End Sub

End Class
