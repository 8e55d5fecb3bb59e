' Stand-in for InTheHand.WindowsMobile.PocketOutlook, the phone's Outlook Mobile library, which
' no registry serves: only the members Module1.smsx and MainModule.smsy call. The inbox is the
' SMS store of SmsStore.vb.
Namespace InTheHand.WindowsMobile.PocketOutlook

    Public Class OutlookSession
        Implements IDisposable

        Public ReadOnly Property SmsAccount As New SmsAccount

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class SmsAccount
        ' Each read of Inbox reads the store anew.
        Public ReadOnly Property Inbox As IEnumerable(Of SmsMessage)
            Get
                Dim z = SmsStore.Zeilen()
                Dim liste As New List(Of SmsMessage)
                For i = 0 To z.Length - 1
                    If z(i).Trim() <> "" Then liste.Add(New SmsMessage(i, SmsStore.Felder(z(i))))
                Next
                Return liste
            End Get
        End Property
    End Class

    Public Class Recipient
        Public Property Name As String
        Public Property Address As String
    End Class

    Public Class SmsMessage
        Implements IDisposable

        Private ReadOnly index As Integer

        Friend Sub New(ByVal index As Integer, ByVal f As String())
            Me.index = index
            Read = f(0) = "1"
            Received = SmsStore.Empfangen(f(1))
            From = New Recipient With {.Address = f(2), .Name = f(3)}
            Body = f(4)
        End Sub

        Public Property Read As Boolean
        Public ReadOnly Property From As Recipient
        Public ReadOnly Property Received As Date
        Public ReadOnly Property Body As String

        ' Writes the read flag back to the store.
        Public Sub Update()
            SmsStore.Gelesen(index, Read)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
