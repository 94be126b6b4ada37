/*
 * Holds SMTP and mail settings as public fields. In fehlerberichtSenden, it uses them to build a
 * mail message and a configured SMTP client, with the given text as the body.
 */
using System;

namespace WinComeleo
{
    class fehlerbericht
    {
        public String smtpServer = "smtp.1und1.de";
        public int smtpPort = 587;
        public String smtpUser = "orders@mailhost.example";
        public String smtpPassword = "<SMTP_PASSWORD>";
        public bool smtpSSL = true;

        public String emailFrom = "app@mailhost.example";
        public String emailTo = "support@mailhost.example";
        public String emailSubject = "winSOLROLIO - Fehlerbericht";
        public String emailBody = String.Empty;

        public void fehlerberichtSenden(String kunde, String text)
        {
            // Any exception while building the message or client, such as an invalid address
            // format, is caught and discarded, so the caller gets no error back.
            try
            {
                System.Net.Mail.MailMessage _mail = new System.Net.Mail.MailMessage();
                System.Net.Mail.SmtpClient _smtpclient = new System.Net.Mail.SmtpClient(smtpServer);

                _mail.From = new System.Net.Mail.MailAddress(emailFrom);
                _mail.To.Add(emailTo);
                _mail.Subject = emailSubject;
                _mail.Body = text;

                _smtpclient.Port = smtpPort;
                // The port, the credentials and the SSL flag all come from the public fields,
                // which callers may change before calling this method.
                _smtpclient.Credentials = new System.Net.NetworkCredential(smtpUser, smtpPassword);
                _smtpclient.EnableSsl = smtpSSL;
            }
            catch (Exception)
            { }
        }
    }
}
