// Stand-in for IBM MQ's .NET client (IBM.WMQ), which can't be had here: a plain queue manager on this
// machine. A queue manager is a folder, <temp>/brilavik-mq/<manager>, and each queue a folder in it
// holding one file per message (its format on the first line, then its text), taken oldest first.
// A manager without its folder is not available (reason 2059), a queue without one is unknown (2085),
// and an empty queue answers 2033 once the wait has passed.
using System;
using System.IO;
using System.Linq;
using System.Threading;

namespace IBM.WMQ
{
    public static class MQC
    {
        public const int MQGMO_WAIT = 0x1;
        public const int MQGMO_FAIL_IF_QUIESCING = 0x2000;
        public const int MQOO_INPUT_AS_Q_DEF = 0x1;
        public const int MQOO_FAIL_IF_QUIESCING = 0x2000;
        public const int MQPMO_NO_SYNCPOINT = 0x4;
        public const int MQRC_NO_MSG_AVAILABLE = 2033;
        public const int MQRC_Q_MGR_NOT_AVAILABLE = 2059;
        public const int MQRC_UNKNOWN_OBJECT_NAME = 2085;
    }

    public class MQException : Exception
    {
        public int Reason { get; }

        public MQException(int reason, string message) : base(message + " (reason " + reason + ")")
        {
            Reason = reason;
        }
    }

    public class MQGetMessageOptions
    {
        public int Options;
        public int WaitInterval;
    }

    public class MQPutMessageOptions
    {
        public int Options;
    }

    public class MQMessage
    {
        public string Format = "        ";
        public int CharacterSet;
        private string text = "";
        private int position;

        public int MessageLength => text.Length;

        public void WriteString(string value)
        {
            text += value;
        }

        public string ReadString(int length)
        {
            string read = text.Substring(position, length);
            position += length;
            return read;
        }

        internal void Load(string file)
        {
            string[] content = File.ReadAllText(file).Split(new[] { '\n' }, 2);
            Format = content[0];
            text = content.Length > 1 ? content[1] : "";
            position = 0;
        }

        internal void Save(string folder)
        {
            File.WriteAllText(Path.Combine(folder, DateTime.UtcNow.Ticks.ToString("D20") + "-" + Guid.NewGuid().ToString("N") + ".msg"), Format + "\n" + text);
        }
    }

    public class MQQueueManager
    {
        public static readonly string Root = Path.Combine(Path.GetTempPath(), "brilavik-mq");
        private readonly string folder;

        public MQQueueManager(string queueManagerName, string channel, string connectionName)
        {
            folder = Path.Combine(Root, queueManagerName ?? "");
            if (string.IsNullOrEmpty(queueManagerName) || !Directory.Exists(folder))
                throw new MQException(MQC.MQRC_Q_MGR_NOT_AVAILABLE, "The queue manager " + queueManagerName + " is not available");
        }

        public MQQueue AccessQueue(string queueName, int openOptions)
        {
            return new MQQueue(QueueFolder(queueName));
        }

        public void Put(string queueName, MQMessage message, MQPutMessageOptions options)
        {
            message.Save(QueueFolder(queueName));
        }

        public void Commit()
        {
        }

        public void Disconnect()
        {
        }

        private string QueueFolder(string queueName)
        {
            string queue = Path.Combine(folder, queueName ?? "");
            if (string.IsNullOrEmpty(queueName) || !Directory.Exists(queue))
                throw new MQException(MQC.MQRC_UNKNOWN_OBJECT_NAME, "The queue " + queueName + " is unknown");
            return queue;
        }
    }

    public class MQQueue
    {
        private readonly string folder;

        internal MQQueue(string folder)
        {
            this.folder = folder;
        }

        public void Get(MQMessage message, MQGetMessageOptions options)
        {
            DateTime until = DateTime.Now.AddMilliseconds((options.Options & MQC.MQGMO_WAIT) != 0 ? options.WaitInterval : 0);
            while (true)
            {
                string file = Directory.GetFiles(folder, "*.msg").OrderBy(f => f, StringComparer.Ordinal).FirstOrDefault();
                if (file != null)
                {
                    message.Load(file);
                    File.Delete(file);
                    return;
                }
                if (DateTime.Now >= until)
                    throw new MQException(MQC.MQRC_NO_MSG_AVAILABLE, "No message is available");
                Thread.Sleep(100);
            }
        }
    }
}
