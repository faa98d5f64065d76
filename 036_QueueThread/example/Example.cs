// Example of the queue thread library (036), run by Mono's csharp (see the README): each file named on the
// command line is a work item; the library runs the items on pool threads, and each prints its file's line
// count and the thread it ran on.
using System.IO;
using System.Threading;

var done = new CountdownEvent(Args.Length);
var queue = new QueueThread.QueueThread<string>(file =>
{
    Console.WriteLine("{0}: {1} lines, thread {2}", file, File.ReadAllLines(file).Length, Thread.CurrentThread.ManagedThreadId);
    done.Signal();
});
foreach (string file in Args)
    queue.AddWorkItem(file);
done.Wait();
