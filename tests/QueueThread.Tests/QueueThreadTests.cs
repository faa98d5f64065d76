using System;
using System.Collections.Concurrent;
using System.Linq;
using System.Threading;
using QueueThread;
using Xunit;

public class QueueThreadTests
{
    [Fact]
    public void QueuedItemsAreHandedToTheWorkers()
    {
        var done = new ConcurrentBag<int>();
        var all = new CountdownEvent(5);
        var queue = new QueueThread<int>(item => { done.Add(item); all.Signal(); });
        for (int i = 1; i <= 5; i++) queue.AddWorkItem(i);
        Assert.True(all.Wait(5000));
        Assert.Equal(new[] { 1, 2, 3, 4, 5 }, done.OrderBy(i => i));
        Assert.Throws<InvalidOperationException>(() => new QueueThread<int>(null));
    }
}

