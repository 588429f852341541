using System;
using System.Threading.Tasks;
using System.Threading;

namespace gsa_statica_link
{
    /// <summary>
    /// Runs progress actions on the synchronization context that was current when the reporter was
    /// built.
    /// </summary>
    public class StringProgressReporter : IProgress<string>
    {
        private readonly TaskScheduler scheduler;

        public StringProgressReporter(Action<string> action)
        {
            // FromCurrentSynchronizationContext throws if there is no context, so construct this
            // on the UI thread.
            this.scheduler = TaskScheduler.FromCurrentSynchronizationContext();
            this.UpdateAction = action;
        }

        private Action<string> UpdateAction
        {
            get;
            set;
        }

        public TaskScheduler Scheduler
        {
            get { return this.scheduler; }
        }

        public Task ReportProgressAsync(Action action)
        {
            Task t = Task.Factory.StartNew(action, CancellationToken.None, TaskCreationOptions.None, this.scheduler);         
            return t;
        }

        public void ReportProgress(Action action)
        {
            // Blocks until the action finishes; calling this on the scheduler's own thread can
            // deadlock.
            ReportProgressAsync(action).Wait();
        }

        void IProgress<string>.Report(string value)
        {
            // Runs the action on the caller's thread, not through the scheduler.
            this.UpdateAction.Invoke(value);
        }
    }
}
