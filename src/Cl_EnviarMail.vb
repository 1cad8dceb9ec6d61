Imports System.Net.Mail

Public Class Cl_EnviarMail
    ''' <summary>
    ''' Sends one message and reports the outcome through the return value and sErro. It returns
    ''' True after the SMTP send, or False with sErro holding the error text. When UsaTls equals 1,
    ''' for example "1", the whole job goes to EnviarTLS with the same arguments. Any other value
    ''' sends here over a plain System.Net.Mail connection.
    ''' </summary>
    Public Function Enviar(ByVal sRemete As String, _
                ByVal sPara As String, _
                ByVal sAssunto As String, _
                ByVal sTexto As String, _
                ByVal sCC As String, _
                ByVal sBCC As String, _
                ByRef sErro As String, _
                ByVal sEmailEmissorSMTP As String, _
                ByVal sPasswordSMTP As String, _
                ByVal sPortaSMTP As String, _
                ByVal sServidorSMTP As String, _
                ByVal sAttach As String, _
                ByVal UsaTls As String) As Boolean
        Dim sDestinos() As String
        Dim i As Int16
        ' This return comes before the Try, so the result and sErro come from EnviarTLS's own
        ' Try/Catch.
        If UsaTls = 1 Then
            Return EnviarTLS(sRemete, sPara, sAssunto, sTexto, sCC, sBCC, sErro, sEmailEmissorSMTP, sPasswordSMTP, sPortaSMTP, sServidorSMTP, sAttach)
        End If
        Try
            ' Disposing the message also closes its attachment's file.
            Using myMessage As MailMessage = New MailMessage()
                myMessage.From = New MailAddress(sRemete) 'From Address 
                sDestinos = Split(sPara, ";")
                For i = 0 To UBound(sDestinos)
                    myMessage.To.Add(New MailAddress(sDestinos(i)))
                Next
                myMessage.SubjectEncoding = System.Text.Encoding.UTF8
                myMessage.Subject = sAssunto
                myMessage.Body = sTexto
                ' A string compared > "" is true for any non-empty text, so an empty or Nothing CC
                ' list adds no CC at all.
                If sCC > "" Then
                    sDestinos = Split(sCC, ";")
                    For i = 0 To UBound(sDestinos)
                        myMessage.CC.Add(sDestinos(i))
                    Next
                End If
                If sBCC > "" Then
                    sDestinos = Split(sBCC, ";")
                    For i = 0 To UBound(sDestinos)
                        myMessage.Bcc.Add(sDestinos(i))
                    Next
                End If
                myMessage.Priority = MailPriority.High
                If sAttach > "" Then
                    Dim attachment As System.Net.Mail.Attachment
                    ' The attachment is opened from the file path. A missing or unreadable file
                    ' throws here and the method returns False before anything is sent.
                    attachment = New System.Net.Mail.Attachment(sAttach)
                    myMessage.Attachments.Add(attachment)
                End If
                myMessage.DeliveryNotificationOptions = Net.Mail.DeliveryNotificationOptions.OnFailure
                Dim SMTPclient As SmtpClient
                SMTPclient = New SmtpClient
                With SMTPclient
                    .Credentials = New System.Net.NetworkCredential(sEmailEmissorSMTP, sPasswordSMTP) 'Username and password of your mail server 
                    ' The port arrives as text. A non-numeric value makes CInt throw, which is
                    ' reported through sErro like any send failure.
                    .Port = CInt(sPortaSMTP)
                    ' This path never encrypts the connection. Encrypted sending exists only in
                    ' EnviarTLS.
                    .EnableSsl = False
                    .Host = sServidorSMTP
                End With
                ' The body is always sent as HTML, matching the HtmlBody used in EnviarTLS.
                myMessage.IsBodyHtml = True
                SMTPclient.Send(myMessage)
                sErro = ""
                Return True
            End Using
        Catch ex As Exception
            ' Err.Description carries the message of the exception just caught.
            sErro = Err.Description
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds the same message as Enviar with the EASendMail library, including recipients,
    ''' priority and an attachment, and sends it through an encrypted connection. It returns True
    ''' and clears sErro on success, or False with the exception message.
    ''' </summary>
    Public Function EnviarTLS(ByVal sRemete As String, _
                ByVal sPara As String, _
                ByVal sAssunto As String, _
                ByVal sTexto As String, _
                ByVal sCC As String, _
                ByVal sBCC As String, _
                ByRef sErro As String, _
                ByVal sEmailEmissorSMTP As String, _
                ByVal sPasswordSMTP As String, _
                ByVal sPortaSMTP As String, _
                ByVal sServidorSMTP As String, _
                ByVal sAttach As String) As Boolean
        Dim sDestinos() As String
        Dim i As Int16
        Try
            Dim oMail As New EASendMail.SmtpMail("YOUR-EASENDMAIL-LICENSE-CODE")
            Dim oSmtp As New EASendMail.SmtpClient()
            oMail.From = New EASendMail.MailAddress(sRemete)
            ' Recipient lists follow the same ";" splitting as Enviar, and an empty entry makes
            ' MailAddress fail into the Catch.
            sDestinos = Split(sPara, ";")
            For i = 0 To UBound(sDestinos)
                oMail.To.Add(New EASendMail.MailAddress(sDestinos(i)))
            Next i
            oMail.Subject = sAssunto
            oMail.HtmlBody = sTexto
            If sCC > "" Then
                sDestinos = Split(sCC, ";")
                For i = 0 To UBound(sDestinos)
                    oMail.Cc.Add(New EASendMail.MailAddress(sDestinos(i)))
                Next
            End If
            If sBCC > "" Then
                sDestinos = Split(sBCC, ";")
                For i = 0 To UBound(sDestinos)
                    oMail.Bcc.Add(New EASendMail.MailAddress(sDestinos(i)))
                Next
            End If
            oMail.Priority = EASendMail.MailPriority.High
            If sAttach > "" Then
                oMail.AddAttachment(sAttach)
            End If
            Dim oServer As New EASendMail.SmtpServer(sServidorSMTP)
            ' Use this properties to use your existing email account 
            oServer.UseDefaultCredentials = False
            oServer.User = sEmailEmissorSMTP
            oServer.Password = sPasswordSMTP
            oServer.Port = CInt(sPortaSMTP)

            ' ConnectSSLAuto leaves the choice of SSL/TLS mode on the connection to EASendMail.
            oServer.ConnectType = EASendMail.SmtpConnectType.ConnectSSLAuto


            oSmtp.SendMail(oServer, oMail)
            sErro = ""
        Catch ex As Exception
            sErro = ex.Message
            Return False
        End Try
        ' This is reached only when the Try ran to the end without an exception, because the Catch
        ' returns False itself.
        Return True

    End Function

End Class
