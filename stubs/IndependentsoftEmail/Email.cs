// Stand-in for the Independentsoft.Email library, which can't be had: the members the e-mail module
// calls, handing the work to MailKit/MimeKit.
using System.Collections.Generic;
using System.Linq;
using MailKit.Security;
using MimeKit;

namespace Independentsoft.Email
{
    public enum AuthenticationType { None, Plain, Login, CramMd5, XOauth2 }

    public class Mailbox
    {
        public Mailbox(string emailAddress) : this(emailAddress, null) { }
        public Mailbox(string emailAddress, string name) { EmailAddress = emailAddress; Name = name; }
        public string EmailAddress { get; set; }
        public string Name { get; set; }
    }

    public class MailboxList : List<Mailbox>
    {
        public void Add(string emailAddress) { Add(new Mailbox(emailAddress)); }
    }

    internal static class Convert
    {
        internal static SecureSocketOptions Security = SecureSocketOptions.Auto;

        internal static MimeMessage ToMime(Mime.Message message)
        {
            var mime = new MimeMessage();
            mime.From.Add(new MailboxAddress(message.From.Name, message.From.EmailAddress));
            foreach (var to in message.To) mime.To.Add(new MailboxAddress(to.Name, to.EmailAddress));
            mime.Subject = message.Subject ?? "";
            mime.Body = new BodyBuilder { TextBody = message.Body, HtmlBody = message.HtmlBody }.ToMessageBody();
            return mime;
        }

        internal static Mime.Message FromMime(MimeMessage mime)
        {
            var message = new Mime.Message { Subject = mime.Subject, Body = mime.TextBody, HtmlBody = mime.HtmlBody };
            var from = mime.From.Mailboxes.FirstOrDefault();
            if (from != null) message.From = new Mailbox(from.Address, from.Name);
            foreach (var to in mime.To.Mailboxes) message.To.Add(new Mailbox(to.Address, to.Name));
            return message;
        }
    }
}

namespace Independentsoft.Email.Mime
{
    public class ContentType
    {
        public ContentType(string type, string subType) { Type = type; SubType = subType; }
        public string Type { get; set; }
        public string SubType { get; set; }
    }

    public class Message
    {
        public Mailbox From { get; set; }
        public MailboxList To { get; } = new MailboxList();
        public string Subject { get; set; }
        public ContentType ContentType { get; set; }
        public string Body { get; set; }
        public string HtmlBody { get; set; }
    }
}

namespace Independentsoft.Email.Smtp
{
    public class SmtpClient
    {
        private readonly string _host;
        private readonly int _port;
        private readonly MailKit.Net.Smtp.SmtpClient _client = new MailKit.Net.Smtp.SmtpClient();

        public SmtpClient(string host, int port) { _host = host; _port = port; }

        public void Connect() { _client.Connect(_host, _port, Convert.Security); }

        public void Login(AuthenticationType type, string userName, string password)
        {
            var credentials = new System.Net.NetworkCredential(userName, password);
            switch (type)
            {
                case AuthenticationType.CramMd5: _client.Authenticate(new SaslMechanismCramMd5(credentials)); break;
                case AuthenticationType.Login: _client.Authenticate(new SaslMechanismLogin(credentials)); break;
                case AuthenticationType.Plain: _client.Authenticate(new SaslMechanismPlain(credentials)); break;
                case AuthenticationType.XOauth2: _client.Authenticate(new SaslMechanismOAuth2(userName, password)); break;
            }
        }

        public void Send(Mime.Message message) { _client.Send(Convert.ToMime(message)); }

        public void Disconnect() { _client.Disconnect(true); }
    }
}

namespace Independentsoft.Email.Pop3
{
    public class MessageInfo
    {
        /// <summary>The POP3 message number, from 1.</summary>
        public int Index { get; set; }
    }

    public class Pop3Client
    {
        private readonly string _host;
        private readonly int _port;
        private readonly MailKit.Net.Pop3.Pop3Client _client = new MailKit.Net.Pop3.Pop3Client();

        public Pop3Client(string host, int port) { _host = host; _port = port; }

        public void Connect() { _client.Connect(_host, _port, Convert.Security); }

        public void Login(string userName, string password) { _client.Authenticate(userName, password); }

        public MessageInfo[] List()
        {
            return Enumerable.Range(1, _client.Count).Select(i => new MessageInfo { Index = i }).ToArray();
        }

        public Mime.Message GetMessage(int index) { return Convert.FromMime(_client.GetMessage(index - 1)); }

        public void Delete(int index) { _client.DeleteMessage(index - 1); }

        public void Disconnect() { _client.Disconnect(true); }
    }
}
