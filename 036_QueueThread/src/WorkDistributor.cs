using System.Threading;

namespace QueueThread
{
	/// <summary>
	/// Provides a single methods that will be executed on the thread pool for each
	/// work item queued.
	/// </summary>
	public class WorkDistributor<T>
	{
		private TaskExecutor m_task;

        public WorkDistributor(TaskExecutor task)
		{
			m_task = task;
		}

		public void RunTask(T context)
		{
			// Each item is queued separately, so items may run concurrently and in any order. An
			// exception thrown by the routine is unhandled on the pool thread and ends the
			// process.
			ThreadPool.QueueUserWorkItem(delegate
			                             	{ m_task(context); });
		}

		/// <summary>
		/// Method to call for each work item queued to be processed.
		/// </summary>
		public delegate void TaskExecutor(T context);
	}
}
