''' <summary>
''' Shows an about window that reads its title, version and item code from about.ini in the program
''' folder and fills labels and a text box from them. Load sets the shared Pfad, reads the language
''' into Sprache and clears Share. It then calls lesen, which may set Share and builds the contact
''' text through textx, and finally display, which lays out the controls. Resize calls display again
''' so the layout follows the form's height.
''' </summary>
Public Class About

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie nach dem InitializeComponent()-Aufruf Initialisierungen hinzu.

    End Sub

    ''' <summary>
    ''' Third line of about.ini, appended to the shop address in Button1_Click.
    ''' </summary>
    Public buy As String
    Public Shared Sub Main()
        Application.Run(New About)
    End Sub
    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The order matters: Pfad must be set before lesen builds the ini path, and Share must be
        ' cleared before lesen may set it, because textx reads Share.
        Pfad = apath()
        readSprache()
        Share = False
        lesen()
        display()
    End Sub
    Public Sub display()
        ' Label3 sits 4 pixels above the form's bottom edge, and Button2 shares its top.
        Me.Label3.Top = Me.Height - Label3.Height - 4
        Me.Button2.Top = Me.Label3.Top
        ' The primary screen's width divided by its height picks the layout. Exactly 1 hides both
        ' pictures. 320x240 gives 1.33, which shows PictureBox4 against the right edge. 240x320
        ' gives 0.75, which shows PictureBox6.
        Select Case System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width / System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
            Case 1
                Me.PictureBox4.Visible = False
                Me.PictureBox6.Visible = False
                Me.TextBox1.Height = Me.Height - Me.TextBox1.Top - Me.Label3.Height - 4 - 4
            Case Is > 1
                Me.PictureBox4.Visible = True
                Me.PictureBox6.Visible = False
                Me.TextBox1.Height = Me.Height - Me.TextBox1.Top - Me.Label3.Height - 4 - 4
                Me.PictureBox4.Left = Me.Width - Me.PictureBox4.Width
            Case Else
                Me.PictureBox6.Visible = True
                Me.PictureBox4.Visible = False
                ' The text box also gives up PictureBox6's height plus a 4-pixel gap, so the
                ' picture fits between the text box and Label3.
                Me.TextBox1.Height = Me.Height - Me.TextBox1.Top - Me.Label3.Height - 4 - 4 - Me.PictureBox6.Height - 4
                Me.PictureBox6.Top = Me.TextBox1.Top + Me.TextBox1.Height + 4

        End Select

    End Sub
    Public Function textx()
        Dim enter, jahr, textw
        enter = Chr(13) & Chr(10)
        jahr = Year(Now)
        ' Sprache 0 gives the German text and any other value gives English. When Share is True
        ' the internet lines are left out. Label3 is set here as a side effect.
        If Sprache = 0 Then
            textw = "Firma:  Torvirel" & enter
            textw = textw & "Autor  : Max Muster " & enter
            textw = textw & "Ort    : Berlin" & enter
            textw = textw & "Telefon: 030 1234567" & enter
            textw = textw & "Fax    : 030 1234568" & enter
            textw = textw & "Handy  : 0160 1234569" & enter
            textw = textw & "Mail   : info@torvirel.example" & enter & enter
            If Share = False Then textw = textw & "Internet:" & enter
            If Share = False Then textw = textw & "www.torvirel.example" & enter
            textw = textw & "© " & jahr & " Torvirel"
            Label3.Text = "© " & jahr & " www.torvirel.example"
        Else

            textw = "Company: Torvirel" & enter
            textw = textw & "Author:  Max Muster" & enter
            textw = textw & "Address: Berlin, Germany" & enter
            textw = textw & "Fon    : +49 30 1234567" & enter
            textw = textw & "Fax    : +49 30 1234568" & enter
            textw = textw & "Mobile : +49 160 1234569" & enter
            textw = textw & "Mail   : info@torvirel.example" & enter & enter
            If Share = False Then textw = textw & "Internet:" & enter
            If Share = False Then textw = textw & "www.torvirel.example/asp/en" & enter
            textw = textw & "© " & jahr & " Torvirel"
            Label3.Text = "© " & jahr & " www.torvirel.example"
        End If
        Return textw
    End Function
    Public Sub lesen()
        ' A failing line is skipped, so a missing or short file leaves the values empty instead of
        ' raising an error.
        On Error Resume Next
        Dim inl As System.IO.StreamReader
        Dim item1
        Dim dateiname
        dateiname = Pfad & "about.ini"
        inl = System.IO.File.OpenText(dateiname)
        item1 = inl.ReadLine
        ver = inl.ReadLine
        buy = inl.ReadLine
        inl.Close()

        Me.Label1.Text = item1
        Me.Label2.Text = "Version: " & ver
        Me.Label5.Text = "Pocket PC Version: " & VersionOS()
        ' Share becomes True only when the title contains "Demo" and pl.dat exists in Pfad. The
        ' website label and button are then hidden.
        If InStr(item1, "Demo") > 0 And System.IO.File.Exists(Pfad & "pl.dat") = True Then
            Share = True
            Label3.Visible = False
            Button2.Visible = False

        End If
        ' This runs after the Share decision, so textx sees the final value.
        Me.TextBox1.Text = textx()
    End Sub

    Private Sub About_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate

    End Sub


    Private Sub Label3_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ref
        ' The language chooses the shop address, and buy is added as the item parameter.
        If Sprache = 0 Then ref = "https://pdassi.net/vshop/cart/cart.php?num=1&id=YOUR_PRODUCT_ID&art=" & buy
        If Sprache = 1 Then ref = "http://mobile.handango.com/ppc/basket.jsp?siteId=1&jid=YOUR_AFFILIATE_ID&platformId=2&addItem=" & buy & "&catalog=30"
        openInternet(ref)
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        openInternet("http://www.torvirel.example/")
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Shellx("\windows\cgacutil.exe", "")
    End Sub

    Private Sub About_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Re-running display keeps Label3, Button2 and the text box fitted to the new size.
        display()
    End Sub
End Class
