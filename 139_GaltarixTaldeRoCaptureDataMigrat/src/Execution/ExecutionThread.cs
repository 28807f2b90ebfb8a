/*
 * Runs a derived class's routine on a dedicated, named thread and reports its end through a Task.
 * StartAsyncCore creates a new completion source, starts the thread and returns the source's task.
 * ThreadRoutineCore then completes that task in one of three ways: cancelled if the token is
 * signalled when the routine returns, successful otherwise, or faulted with the logged exception.
 */
using Galtarix.TaldeRo.CaptureDataMigration.Migration;
using System;
using System.Threading;
using System.Threading.Tasks;

namespace Galtarix.TaldeRo.CaptureDataMigration.Execution
{
    internal abstract class ExecutionThread
    {
        private readonly CancellationToken _cancellationToken;
        private readonly string _threadName;
        private TaskCompletionSource<bool> _threadExecutionCompletionSource;

        private protected ExecutionThread(CancellationToken cancellationToken, string threadName)
        {
            _cancellationToken = cancellationToken;
            _threadName = threadName;
        }

        protected abstract void ThreadRoutine();

        protected Task StartAsyncCore()
        {
            _threadExecutionCompletionSource = new TaskCompletionSource<bool>();
            var thread = new Thread(ThreadRoutineCore)
            {
                Name = _threadName
            };

            thread.Start();

            return _threadExecutionCompletionSource.Task;
        }

        private void ThreadRoutineCore()
        {
            try
            {
                ThreadRoutine();
                // Cancellation is checked only after the routine returns, so the routine itself
                // must watch the token to stop early.
                if (_cancellationToken.IsCancellationRequested)
                {
                    _threadExecutionCompletionSource.SetCanceled();
                }
                else
                {
                    _threadExecutionCompletionSource.SetResult(true);
                }
            }
            catch (Exception e)
            {
                MigrationLog.LogErrorWithException(_threadName+" thrown an exception.", e);
                _threadExecutionCompletionSource.SetException(e);
            }
        }
    }
}
