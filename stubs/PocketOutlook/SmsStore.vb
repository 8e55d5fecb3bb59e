' Stand-in for the phone's SMS store, which these machines lack; the two messaging stand-ins of
' this folder work on it. It is the text file sms.txt beside the program, one message a line:
'   read (0 or 1);received (yyyy-MM-dd HH:mm:ss);sender address;sender name;text
' for example: 0;2026-12-15 10:30:00;+4912345;Anna;Hallo
Imports System.IO

Friend Module SmsStore

    Friend Function Datei() As String
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sms.txt")
    End Function

    Friend Function Zeilen() As String()
        If Not File.Exists(Datei()) Then Return New String() {}
        Return File.ReadAllLines(Datei())
    End Function

    ' The fields of one line; the text, the last field, may hold ";" itself.
    Friend Function Felder(ByVal zeile As String) As String()
        Dim f = zeile.Split(New Char() {";"c}, 5)
        ReDim Preserve f(4)
        Return f
    End Function

    Friend Function Empfangen(ByVal feld As String) As Date
        Return Date.Parse(feld, Globalization.CultureInfo.InvariantCulture)
    End Function

    Friend Sub Gelesen(ByVal index As Integer, ByVal read As Boolean)
        Dim z = Zeilen()
        Dim f = Felder(z(index))
        f(0) = If(read, "1", "0")
        z(index) = String.Join(";", f)
        File.WriteAllLines(Datei(), z)
    End Sub

End Module
