' Stand-in for EASendMail, a licensed SMTP library (not to be had here). It knows no valid
' licence code, so SendMail always refuses the code it is given; nothing is sent.
Namespace EASendMail
    Public Enum MailPriority
        Normal
        High
        Low
    End Enum
    ''' <summary>
    ''' Only two connection types are defined here. EASendMail's SmtpConnectType also has others,
    ''' such as ConnectSTARTTLS, ConnectDirectSSL and ConnectTryTLS.
    ''' </summary>
    Public Enum SmtpConnectType
        ConnectNormal
        ConnectSSLAuto
    End Enum

    Public Class MailAddress
        Public ReadOnly Property Address As String
        Public Sub New(ByVal sEndereco As String)
            Address = sEndereco
        End Sub
    End Class

    Public Class SmtpMail
        Friend ReadOnly Licenca As String
        Public Property From As MailAddress
        Public ReadOnly Property [To] As New List(Of MailAddress)
        Public ReadOnly Property Cc As New List(Of MailAddress)
        Public ReadOnly Property Bcc As New List(Of MailAddress)
        Public Property Subject As String
        Public Property HtmlBody As String
        Public Property Priority As MailPriority
        Public ReadOnly Property Anexos As New List(Of String)
        Public Sub New(ByVal sLicenca As String)
            Licenca = sLicenca
        End Sub
        Public Sub AddAttachment(ByVal sFicheiro As String)
            Anexos.Add(sFicheiro)
        End Sub
    End Class

    Public Class SmtpServer
        Public ReadOnly Property Server As String
        Public Property UseDefaultCredentials As Boolean
        Public Property User As String
        Public Property Password As String
        Public Property Port As Integer = 25
        Public Property ConnectType As SmtpConnectType
        Public Sub New(ByVal sServidor As String)
            Server = sServidor
        End Sub
    End Class

    Public Class SmtpClient
        Public Sub SendMail(ByVal oServer As SmtpServer, ByVal oMail As SmtpMail)
            Throw New InvalidOperationException("Invalid license code: " & oMail.Licenca)
        End Sub
    End Class
End Namespace
