' Stand-in for Microsoft.WindowsMobile.PocketOutlook.MessageInterception, the phone's message
' interception, which these machines lack: only what Form1 calls. The application launcher
' registration outlives the program as the file "<id>.launcher" beside it; while an interceptor
' made from a registered id lives, a timer watches the SMS store of SmsStore.vb and raises
' MessageReceived for each newly added message that meets the condition.
Imports System.IO
Imports System.Windows.Forms

Namespace Microsoft.WindowsMobile.PocketOutlook

    Public Class Recipient
        Public Property Name As String
        Public Property Address As String
    End Class

    Public Class Message
        Public Property From As Recipient
        Public Property Body As String
    End Class

End Namespace

Namespace Microsoft.WindowsMobile.PocketOutlook.MessageInterception

    Public Enum InterceptionAction
        Notify = 0
    End Enum

    Public Enum MessageProperty
        Body = 0
    End Enum

    Public Enum MessagePropertyComparisonType
        Equal = 0
        NotEqual = 1
    End Enum

    Public Class MessagingCondition
        Public Property [Property] As MessageProperty
        Public Property ComparisonType As MessagePropertyComparisonType
        Public Property ComparisonValue As String
        Public Property CaseSensitive As Boolean

        Friend Function Trifft(ByVal m As Message) As Boolean
            ' Property is not read here: the body is always compared whole, by Equal or NotEqual,
            ' unlike the public class, whose condition can name other message properties such as
            ' the sender.
            Dim gleich = String.Compare(m.Body, ComparisonValue, Not CaseSensitive) = 0
            Return gleich = (ComparisonType = MessagePropertyComparisonType.Equal)
        End Function
    End Class

    Public Class MessageCondition
        Inherits MessagingCondition
    End Class

    Public Class MessageInterceptorEventArgs
        Inherits EventArgs
        Public Property Message As Message
    End Class

    Public Class MessageInterceptor
        Public Property MessageCondition As MessageCondition
        Public Event MessageReceived(ByVal sender As Object, ByVal e As MessageInterceptorEventArgs)

        Private id As String
        Private gesehen As Integer
        Private WithEvents timer As Timer

        ''' <summary>
        ''' This constructor ignores its action and starts no timer, so the interceptor never raises
        ''' MessageReceived, unlike the public class, which intercepts incoming messages.
        ''' </summary>
        Public Sub New(ByVal action As InterceptionAction)
        End Sub

        Public Sub New(ByVal applicationId As String)
            id = applicationId
            Dim f = File.ReadAllLines(Launcher(id))
            MessageCondition = New MessageCondition With {.Property = CType(f(0), MessageProperty),
                .ComparisonType = CType(f(1), MessagePropertyComparisonType), .CaseSensitive = CBool(f(2)), .ComparisonValue = f(3)}
            gesehen = SmsStore.Zeilen().Length
            timer = New Timer With {.Interval = 1000, .Enabled = True}
        End Sub

        Private Shared Function Launcher(ByVal applicationId As String) As String
            Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, applicationId & ".launcher")
        End Function

        Public Shared Function IsApplicationLauncherEnabled(ByVal applicationId As String) As Boolean
            Return File.Exists(Launcher(applicationId))
        End Function

        Public Sub EnableApplicationLauncher(ByVal applicationId As String)
            id = applicationId
            With MessageCondition
                File.WriteAllLines(Launcher(id), {CInt(.Property).ToString(), CInt(.ComparisonType).ToString(), .CaseSensitive.ToString(), .ComparisonValue})
            End With
        End Sub

        Public Sub DisableApplicationLauncher()
            File.Delete(Launcher(id))
        End Sub

        Private Sub timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
            Dim z = SmsStore.Zeilen()
            Dim neu = gesehen
            gesehen = z.Length
            For i = neu To z.Length - 1
                If z(i).Trim() = "" Then Continue For
                Dim f = SmsStore.Felder(z(i))
                Dim m As New Message With {.From = New Recipient With {.Address = f(2), .Name = f(3)}, .Body = f(4)}
                If MessageCondition.Trifft(m) Then RaiseEvent MessageReceived(Me, New MessageInterceptorEventArgs With {.Message = m})
            Next
        End Sub
    End Class

End Namespace
