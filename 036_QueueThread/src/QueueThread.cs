/*
 * Hands each added item to a work distributor, which runs the supplied delegate for it on the
 * thread pool.
 */
using System;

namespace QueueThread
{
	public class QueueThread<T>
	{
		protected WorkDistributor<T> m_workDistributor;

		public QueueThread(WorkDistributor<T>.TaskExecutor taskExecutor)
		{
			if (taskExecutor == null)
			{
				throw new InvalidOperationException("[QueueThread:ctor] - A method to execute queued items must be supplied");
			}
			m_workDistributor = new WorkDistributor<T>(taskExecutor);
		}

		public void AddWorkItem(T item)
		{
			// Returns immediately; items may run concurrently and out of order.
			m_workDistributor.RunTask(item);
		}
	}
}
