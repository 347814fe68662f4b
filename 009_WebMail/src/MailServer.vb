Imports System.Web.Mail

' Sends through the SMTP server and port set in web.config's appSettings (SmtpServer, SmtpPort).
Module MailServer
    Sub Send(ByVal mm As MailMessage)
        SmtpMail.SmtpServer = ConfigurationManager.AppSettings("SmtpServer")
        mm.Fields("http://schemas.microsoft.com/cdo/configuration/smtpserverport") = ConfigurationManager.AppSettings("SmtpPort")
        SmtpMail.Send(mm)
    End Sub
End Module
