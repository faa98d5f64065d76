// Stand-in for System.IO.Ports.SerialPort under Mono, for the SMS helpers (034, 037) that talk to the
// modem: Mono's SerialPort never raises DataReceived and refuses a pseudo-terminal (it sets DTR/RTS
// with ioctls that a pty lacks). This class, in the global namespace, is bound before the imported
// System.IO.Ports type, so the helpers' code is unchanged. It opens the port name as a path (a
// relative name such as "COM3" beside the program, where stubs/Modem/start.sh links the modem
// stand-in's pty), and raises DataReceived on a reader thread, one call at a time.
using System;
using System.IO;
using System.IO.Ports;
using System.Reflection;
using System.Text;
using System.Threading;

public class SerialPort : IDisposable
{
    private FileStream reader, writer;
    private readonly StringBuilder received = new StringBuilder();

    public string PortName { get; set; } = "COM1";
    public int BaudRate { get; set; } = 9600;
    public int DataBits { get; set; } = 8;
    public Parity Parity { get; set; }
    public StopBits StopBits { get; set; } = StopBits.One;
    public bool DtrEnable { get; set; }
    public bool RtsEnable { get; set; }
    public bool IsOpen { get { return writer != null; } }

    public event SerialDataReceivedEventHandler DataReceived;

    public void Open()
    {
        if (IsOpen) throw new InvalidOperationException("Port is already open");
        // The program's folder; a program started by a Windows path ("...out\\brilaVik SMS Server\\x.exe") has its
        // separators mended first.
        string folder = Path.GetDirectoryName(Assembly.GetEntryAssembly().Location.Replace('\\', '/'));
        string path = Path.IsPathRooted(PortName) ? PortName : Path.Combine(folder, PortName);
        reader = new FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1);
        writer = new FileStream(path, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1);
        new Thread(ReadLoop) { IsBackground = true }.Start(reader);
    }

    private void ReadLoop(object stream)
    {
        var args = (SerialDataReceivedEventArgs)Activator.CreateInstance(typeof(SerialDataReceivedEventArgs),
            BindingFlags.NonPublic | BindingFlags.Instance, null, new object[] { SerialData.Chars }, null);
        byte[] buffer = new byte[1024];
        try
        {
            int n;
            while ((n = ((FileStream)stream).Read(buffer, 0, buffer.Length)) > 0)
            {
                lock (received) received.Append(Encoding.ASCII.GetString(buffer, 0, n));
                DataReceived?.Invoke(this, args);
            }
        }
        catch (Exception) { } // the port was closed
    }

    public string ReadExisting()
    {
        lock (received)
        {
            string s = received.ToString();
            received.Clear();
            return s;
        }
    }

    public void Write(string text)
    {
        if (!IsOpen) throw new InvalidOperationException("Port is not open");
        byte[] bytes = Encoding.ASCII.GetBytes(text);
        writer.Write(bytes, 0, bytes.Length);
        writer.Flush();
    }

    public void Close()
    {
        FileStream r = reader, w = writer;
        reader = writer = null;
        if (w != null) w.Close();
        if (r != null) r.Close();
    }

    public void Dispose() { Close(); }
}
