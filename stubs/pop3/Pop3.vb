' Stand-in for the outside pop3 library, which can't be had: only the members EcoGetMail calls.
' The protocol is handed on to MailKit's Pop3Client and the headers to MimeKit.
Imports MailKit.Net.Pop3
Imports MailKit.Security
Imports MimeKit
Imports MimeKit.Utils

Namespace pop3.Mail.Pop

    Public Class Pop3Message
        Public Subject As String
        Public FromAddress As String
        ' The Date header as seconds since 1970-01-01 UTC.
        Public Timestamp As Long
    End Class

    Public Class Pop3
        Public Username As String
        Public Password As String
        Public Host As String
        Public Port As Integer
        Public MessageCount As Integer
        Private ReadOnly cliente As New Pop3Client

        ' False when the server can't be reached.
        Public Function Connect() As Boolean
            Try
                cliente.Connect(Host, Port, SecureSocketOptions.None)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ' Throws when the server refuses the user or password.
        Public Sub Login()
            cliente.Authenticate(Username, Password)
        End Sub

        Public Sub GetAccountStat()
            MessageCount = cliente.GetMessageCount()
        End Sub

        ' n counts from 1, as POP3 does.
        Public Function GetMessageHeader(ByVal n As Integer) As Pop3Message
            Dim headers As HeaderList = cliente.GetMessageHeaders(n - 1)
            Dim mensaje As New Pop3Message
            mensaje.Subject = headers(HeaderId.Subject)
            Dim remitentes As InternetAddressList = Nothing
            If InternetAddressList.TryParse(headers(HeaderId.From), remitentes) AndAlso remitentes.Mailboxes.Any() Then
                mensaje.FromAddress = remitentes.Mailboxes.First().Address
            End If
            Dim fecha As DateTimeOffset
            If DateUtils.TryParse(headers(HeaderId.Date), fecha) Then
                mensaje.Timestamp = fecha.ToUnixTimeSeconds()
            End If
            Return mensaje
        End Function

        Public Sub Close()
            cliente.Disconnect(True)
        End Sub
    End Class

End Namespace
