// Stand-in for Microsoft Message Queuing (System.Messaging), which Mono does not implement and which has
// no server here: the queues of this machine. A queue path "<machine>\<name>" (also
// "<machine>\private$\<name>") on this machine (".", "localhost" or its name) is the folder
// <temp>/brilavik-msmq/<name>, holding one file per message, its body as the formatter wrote it, read
// oldest first. A queue without its folder, or on another machine, can't be read or written.
using System.IO;
using System.Linq;
using System.Xml;
using System.Xml.Serialization;

namespace System.Messaging
{
    public interface IMessageFormatter
    {
        object Read(Message message);
        void Write(Message message, object obj);
    }

    /// <summary>The body as XML, written from the object's type, read as the first target type that fits.</summary>
    public class XmlMessageFormatter : IMessageFormatter
    {
        private readonly Type[] targetTypes;

        public XmlMessageFormatter() : this(new string[0])
        {
        }

        public XmlMessageFormatter(string[] targetTypeNames)
        {
            targetTypes = targetTypeNames.Select(name => Type.GetType(name, true)).ToArray();
        }

        public object Read(Message message)
        {
            foreach (Type type in targetTypes)
            {
                message.BodyStream.Position = 0;
                XmlSerializer serializer = new XmlSerializer(type);
                XmlReader reader = XmlReader.Create(message.BodyStream);
                if (serializer.CanDeserialize(reader))
                    return serializer.Deserialize(reader);
            }
            throw new InvalidOperationException("The message body fits none of the formatter's target types");
        }

        public void Write(Message message, object obj)
        {
            MemoryStream body = new MemoryStream();
            new XmlSerializer(obj.GetType()).Serialize(body, obj);
            message.BodyStream = body;
        }
    }

    public class Message
    {
        public string Id { get; set; }
        public IMessageFormatter Formatter { get; set; } = new XmlMessageFormatter();
        public Stream BodyStream { get; set; } = new MemoryStream();
        public object Body => Formatter.Read(this);
    }

    public class MessageQueue
    {
        public static readonly string Root = Path.Combine(Path.GetTempPath(), "brilavik-msmq");
        private readonly string path;
        private readonly string folder;

        public MessageQueue(string path)
        {
            this.path = path;
            string[] parts = (path ?? "").Split(new[] { '\\' }, 2);
            bool local = parts[0] == "." || parts[0].Equals("localhost", StringComparison.OrdinalIgnoreCase) || parts[0].Equals(Environment.MachineName, StringComparison.OrdinalIgnoreCase);
            if (parts.Length == 2 && parts[1] != "" && local)
                folder = Path.Combine(Root, parts[1].Replace('\\', Path.DirectorySeparatorChar));
        }

        public IMessageFormatter Formatter { get; set; } = new XmlMessageFormatter();
        public bool CanRead => folder != null && Directory.Exists(folder);
        public bool CanWrite => CanRead;

        public Message[] GetAllMessages()
        {
            return Files().Select(file => new Message { Id = Path.GetFileNameWithoutExtension(file), Formatter = Formatter, BodyStream = new MemoryStream(File.ReadAllBytes(file)) }).ToArray();
        }

        /// <summary>Takes the message of that id off the queue.</summary>
        public Message ReceiveById(string id)
        {
            string file = Path.Combine(Folder(), id + ".msg");
            Message message = new Message { Id = id, Formatter = Formatter, BodyStream = new MemoryStream(File.ReadAllBytes(file)) };
            File.Delete(file);
            return message;
        }

        public void Send(object obj)
        {
            Message message = new Message();
            Formatter.Write(message, obj);
            message.BodyStream.Position = 0;
            using (FileStream file = File.Create(Path.Combine(Folder(), DateTime.UtcNow.Ticks.ToString("D20") + "-" + Guid.NewGuid().ToString("N") + ".msg")))
                message.BodyStream.CopyTo(file);
        }

        private string[] Files()
        {
            return Directory.GetFiles(Folder(), "*.msg").OrderBy(file => file, StringComparer.Ordinal).ToArray();
        }

        private string Folder()
        {
            if (!CanRead)
                throw new InvalidOperationException("The queue " + path + " does not exist on this machine");
            return folder;
        }
    }
}
