Imports System.IO
Imports System.Runtime.ExceptionServices
Imports Microsoft.Win32
Imports SMS_Klingelton

' The program's UI state lives in modules, so the tests run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Hilfe
    Public Ordner As String = AppDomain.CurrentDomain.BaseDirectory
    ' The texts of the message boxes answered, and what each Form3 showed.
    Public Meldungen As New List(Of String)
    Public Alarme As New List(Of String())

    ' A new phone: no trial keys, no files of the program; HKCR\CLSID is there, as on every phone.
    Sub NeuesTelefon(Optional ByVal lang As String = "en_US.UTF-8")
        Registry.LocalMachine.DeleteSubKeyTree("Software\Telvotra", False)
        Registry.ClassesRoot.DeleteSubKeyTree("CLSID\{2ACAB547-4DB5-4d04-846C-486955B4C149}", False)
        Registry.ClassesRoot.CreateSubKey("CLSID").Close()
        For Each f In {"settings.ini", "settings.dat", "sms.txt", "mp3sms.launcher", "About.ini", "pl.dat"}
            File.Delete(Pfad(f))
        Next
        Environment.SetEnvironmentVariable("LANG", lang)
        Meldungen.Clear()
        Alarme.Clear()
    End Sub

    Function Pfad(ByVal name As String) As String
        Return Path.Combine(Ordner, name)
    End Function

    Sub Schreibe(ByVal name As String, ParamArray zeilen As String())
        File.WriteAllLines(Pfad(name), zeilen)
    End Sub

    Function Zeilen(ByVal name As String) As String()
        Return File.ReadAllLines(Pfad(name))
    End Function

    ' The list entries "4912345" and "4970000" with the tone files a.mp3 and b.mp3 beside the program.
    Sub ZweiEintraege(Optional ByVal ton2 As String = "b.mp3")
        File.WriteAllText(Pfad("a.mp3"), "")
        File.WriteAllText(Pfad("b.mp3"), "")
        Schreibe("settings.dat", "2", "4912345;" & Pfad("a.mp3"), "4970000;" & Pfad(ton2))
    End Sub

    ' Runs body on a UI thread of its own, as the program has one; antwort gets every dialog the
    ' program opens meanwhile. Returns what the player stand-in printed.
    Function Lauf(ByVal antwort As Action(Of Form), ByVal body As Action) As String
        Dim fehler As ExceptionDispatchInfo = Nothing
        Dim aus As New StringWriter
        Dim alt = Console.Out
        Console.SetOut(aus)
        Dim t As New Threading.Thread(
            Sub()
                Dim pilot As New Timer With {.Interval = 100}
                AddHandler pilot.Tick, Sub()
                                           For Each f In Application.OpenForms.Cast(Of Form)().ToArray()
                                               If Not TypeOf f Is Form1 AndAlso f.Visible Then antwort(f)
                                           Next
                                       End Sub
                pilot.Start()
                Try
                    body()
                Catch ex As Exception
                    fehler = ExceptionDispatchInfo.Capture(ex)
                End Try
                pilot.Dispose()
            End Sub)
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start()
        t.Join()
        Console.SetOut(alt)
        fehler?.Throw()
        Return aus.ToString()
    End Function

    ' Answers a message box with Yes (or OK when ja, No otherwise) and notes its text; notes what a
    ' Form3 shows and closes it. Returns False for other dialogs.
    Function Antwort(ByVal f As Form, Optional ByVal ja As Boolean = True) As Boolean
        Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If text IsNot Nothing Then
            Meldungen.Add(CStr(text.GetValue(f)))
            f.Controls.OfType(Of Button)().First(Function(b) b.Text = If(ja, "Yes", "No") OrElse b.Text = "OK").PerformClick()
        ElseIf TypeOf f Is Form3 Then
            Dim a = CType(f, Form3)
            Alarme.Add({a.Label1.Text, a.Label2.Text, a.TextBox1.Text, a.Label3.Text})
            a.MenuItem1.PerformClick()
        Else
            Return False
        End If
        Return True
    End Function

    Sub Ok(ByVal f As Form)
        Antwort(f)
    End Sub

    ' Lets the UI thread work until bis holds, at most ten seconds.
    Sub Warte(ByVal bis As Func(Of Boolean))
        Dim ende = Now.AddSeconds(10)
        Do Until bis() OrElse Now > ende
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.True(bis())
    End Sub

    Declare Function dup Lib "libc" (ByVal fd As Integer) As Integer
    Declare Function dup2 Lib "libc" (ByVal alt As Integer, ByVal neu As Integer) As Integer

    ' What the coredll stand-in's CreateProcessW writes on standard error while body runs (other
    ' native code, X and Gtk, may write there too).
    Function Startaufrufe(ByVal body As Action) As String()
        Dim alt = dup(2)
        Using datei = File.Create(Pfad("stderr.txt"))
            dup2(datei.SafeFileHandle.DangerousGetHandle().ToInt32(), 2)
        End Using
        Try
            body()
        Finally
            dup2(alt, 2)
        End Try
        Return Zeilen("stderr.txt").Where(Function(z) z.StartsWith("CreateProcess: ")).Select(Function(z) z.TrimEnd()).ToArray()
    End Function

    Function Gestartet() As Form1
        Dim f As New Form1
        f.Show()
        Return f
    End Function

    Function Eintraege(ByVal f As Form1) As String()
        Return f.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text & ";" & i.SubItems(1).Text).ToArray()
    End Function
End Module
