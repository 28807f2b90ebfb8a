/*
 * Keeps the process's memory use near a target by tuning the migration pipeline while it runs. A
 * dedicated thread wakes every five seconds until Stop or cancellation and samples memory. The
 * nested BalanceState then picks a goal: Monitor, MemoryDecrease or MemoryIncrease. Each goal
 * walks a fixed sequence of actions: change the reading threads' chunk size, suspend or resume
 * reading threads, or change the writing thread's chunk count. An action that changes nothing
 * makes TryToApplyMemoryChangeAction step to the next one.
 */
using Galtarix.TaldeRo.CaptureDataMigration.Migration;
using System;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;

namespace Galtarix.TaldeRo.CaptureDataMigration.Execution
{
    internal class LoadBalancerThread : ExecutionThread
    {
        private readonly MigrationContext _context;
        private readonly WritingThread _writingThread;
        private readonly ReadingThread[] _readingThreads;
        /// <summary>
        /// Set by Stop and waited on with a five-second timeout, so a stop request ends the loop at
        /// once rather than after the next sleep.
        /// </summary>
        private readonly ManualResetEventSlim _stopEvent;

        public LoadBalancerThread(MigrationContext context, WritingThread writingThread, ReadingThread[] readingThreads) 
            : base(context.CancelToken, "Balancer")
        {
            _context = context;
            _writingThread = writingThread;
            _readingThreads = readingThreads;
            _stopEvent = new ManualResetEventSlim(false);
        }

        public Task StartAsync() => StartAsyncCore();

        public void Stop()
        {
            MigrationLog.Log(MigrationLog.Source.Balancing, "LoadBalancerThread is requested to stop");
            _stopEvent.Set();
        }

        protected override void ThreadRoutine()
        {
            var totMem = OSMemory.TotalMemoryInMB;
            var usedMem = 1.0 - (double)OSMemory.PhysicalAvailableMemoryInMB / (double)totMem;
            // Math.Max(0.5, Math.Max(0.6, usedMem)) is the larger of 0.6 and the starting usage.
            // With 16000 MB total and 0.4 used that is 0.6. Since 16000 × 0.6 exceeds 8, the ratio
            // becomes max(0.5, 0.4, 1 − 15992/16000) = 0.5.
            double desiredMemoryRatio = Math.Max(0.5, Math.Max(0.6, usedMem));
            if (totMem * desiredMemoryRatio > 8)
            {
                desiredMemoryRatio = Math.Max(0.5, Math.Max(usedMem, 1.0 - ((double)(totMem - 8)) / totMem));
            }

            // Starting in Monitor means every five-second wake reviews memory; the 10-second
            // review timeout applies only once a decrease or increase goal is active.
            var balance = new BalanceState(BalanceState.State.Monitor, 10);
            MigrationLog.Log(MigrationLog.Source.Balancing,
                $"Balancer: Initial memory ratio: {usedMem} \n" +
                $"Desired ratio= {desiredMemoryRatio} \n" +
                $"Total memory: {MemoryStatus.TotalMemory} \n" +
                $"Memory decrease threshold = {MemoryStatus.MemoryDecreaseThreshold}");

            while (true)
            {
                // Returns true when Stop set the event. A cancelled token makes Wait throw
                // OperationCanceledException, which ThreadRoutineCore logs and turns into a
                // faulted task.
                if (_stopEvent.Wait(TimeSpan.FromSeconds(5), _context.CancelToken))
                {
                    MigrationLog.Log(MigrationLog.Source.Balancing, "Balancer: migration is done, finishing.");
                    _stopEvent.Reset();
                    break;
                }

                // stateElapsedSec counts from the last ChangeState or RestartStateElapsedTime and
                // decides below whether the next step is due.
                if (balance.IsTimeToReviewState(out var stateElapsedSec))
                {
                    // check memory
                    var memoryStatus = MemoryStatus.TakeMemorySnapshot();
                    // Either 5, 10 or 15 seconds, depending on how scarce free memory is. It is
                    // the least time one step is given to show its effect before another follows.
                    var actionTimeout = CalculateActionTimeout(memoryStatus);

                    // Only the first reading thread's target is logged, so at least one reading
                    // thread must exist.
                    MigrationLog.Log(MigrationLog.Source.Balancing,
                        $"Balancer: Goal = {balance.CurState}. "
                        + $"CurrentRatio= {memoryStatus.UsedMemoryRatio:0.##} ({memoryStatus.AvailableMemoryMb}Mb) "
                        + $"Memory status: {memoryStatus.FreeMemoryStatus} "
                        + $"ChunkSize: {_readingThreads[0].CurrentTarget}. "
                        + $"WriteChunk: {_writingThread.CurrentTarget}. "
                        + $"RThreads: {NumberOfRunningThreads()}");

                    if (memoryStatus.UsedMemoryRatio > MemoryStatus.MemoryDecreaseThreshold)
                    {
                        if (balance.CurState == BalanceState.State.MemoryDecrease)
                        {
                            // While already decreasing, a further step waits until actionTimeout
                            // has passed since the previous one. The elapsed time is restarted
                            // after each step, so the wait starts over.
                            if (stateElapsedSec > actionTimeout)
                            {
                                MigrationLog.Log(MigrationLog.Source.Balancing,
                                    "Balancer: Memory is still exceeded, next action");

                                TryToApplyMemoryChangeAction(balance, memoryStatus);

                                balance.RestartStateElapsedTime();
                            }
                        }
                        else
                        {
                            MigrationLog.Log(MigrationLog.Source.Balancing,
                                "Balancer: Memory is exceeded, switching to memory decrease mode");

                            // ChangeState resets the action to the start of the decrease sequence
                            // and restarts both timers. The first step is then applied at once
                            // rather than after a timeout.
                            balance.ChangeState(BalanceState.State.MemoryDecrease);

                            TryToApplyMemoryChangeAction(balance, memoryStatus);
                        }
                    }
                    else
                    {
                        // Memory is not exceeded
                        var mayIncrease = false;

                        // mayIncrease is still false here, so this block always runs and decides
                        // it.
                        if (!mayIncrease)
                        {
                            // Being within 0.1 of the target counts as balanced. With a target of
                            // 0.5, a ratio of 0.55 switches to Monitor, whose action stays
                            // Nothing.
                            if (Math.Abs(desiredMemoryRatio - memoryStatus.UsedMemoryRatio) < 0.1)
                            {
                                if (balance.CurState != BalanceState.State.Monitor)
                                {
                                    MigrationLog.Log(MigrationLog.Source.Balancing,
                                        "Balancer: Memory is balanced! Switching to monitoring mode");

                                    balance.ChangeState(BalanceState.State.Monitor);
                                }
                            }
                            else if (memoryStatus.UsedMemoryRatio < desiredMemoryRatio)
                            {
                                // no memory pressure, can increase more memory if user wants
                                mayIncrease = true;
                            }
                        }

                        // Set only when usage is 0.1 or more below the target. Usage 0.1 or more
                        // above the target but under the decrease threshold leaves goal and
                        // settings as they are.
                        if (mayIncrease)
                        {
                            if (balance.CurState != BalanceState.State.MemoryIncrease)
                            {
                                MigrationLog.Log(MigrationLog.Source.Balancing,
                                    "Balancer: Memory is under utilized. Switching to memory increasing mode");

                                balance.ChangeState(BalanceState.State.MemoryIncrease);

                                // Switching to increase applies that goal's first action, a larger
                                // read chunk, immediately.
                                TryToApplyMemoryChangeAction(balance, memoryStatus);
                            }
                            else if (stateElapsedSec > actionTimeout)
                            {
                                MigrationLog.Log(MigrationLog.Source.Balancing,
                                    "Balancer: Memory is still under utilized. Taking next action");

                                TryToApplyMemoryChangeAction(balance, memoryStatus);

                                balance.RestartStateElapsedTime();
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Scarcer memory gets a shorter wait between steps: Critical 5 s, Alarm 10 s, anything
        /// else 15 s.
        /// </summary>
        private static int CalculateActionTimeout(MemoryStatus memoryStatus)
        {
            switch (memoryStatus.FreeMemoryStatus)
            {
                case MemoryStatus.AvailStatus.Alarm:
                    return 10;
                case MemoryStatus.AvailStatus.Critical:
                    return 5;
                default:
                    return 15;
            }
        }

        private int NumberOfRunningThreads() => _readingThreads.Count(rt => !rt.IsSuspended);

        /// <summary>
        /// Tries the current action; if it changes nothing, advances the sequence once and tries
        /// again. At the end of a sequence UpdateToNextAction keeps the last action, so the retry
        /// repeats it. A second false only logs that nothing could be applied.
        /// </summary>
        private void TryToApplyMemoryChangeAction(BalanceState state, MemoryStatus memStatus)
        {
            if (!RunMemoryChangeAction(state, memStatus))
            {
                state.UpdateToNextAction();
                if (!RunMemoryChangeAction(state, memStatus))
                {
                    MigrationLog.Log(MigrationLog.Source.Balancing, 
                        "Balancer: TryToApplyMemoryChangeAction has no actions to apply.");
                }
            }
        }

        private bool RunMemoryChangeAction(BalanceState state, MemoryStatus memStatus)
        {
            // Steps are signed by direction, and Alarm or Critical count only while decreasing.
            // Decreasing under Alarm gives a read-chunk step of −300 and a write step of −5;
            // increasing gives +100 and +1.
            bool isMemDecrease = state.CurState == BalanceState.State.MemoryDecrease;
            int adjustDir = isMemDecrease ? -1 : 1;
            bool isAlarm = isMemDecrease && memStatus.FreeMemoryStatus == MemoryStatus.AvailStatus.Alarm;
            bool isCritical = isMemDecrease && memStatus.FreeMemoryStatus == MemoryStatus.AvailStatus.Critical;

            var chBigStep = (isAlarm ? 300 : 100) * adjustDir;
            var chStep = (isAlarm ? 5 : 1) * adjustDir;

            switch (state.CurrentAction)
            {
                case BalanceState.StateAction.ChangeChunkSize:
                    var chunkChanged = ChangeChunkSize(chBigStep);
                    // Under Critical the chunk size is cut and one reading thread, thread 0
                    // included, is also suspended. The result then reflects only the suspension.
                    if (isCritical)
                    {
                        return SuspendOneReadingThread(aggressive: true);
                    }

                    return chunkChanged;
                case BalanceState.StateAction.ChangeReadThreadsCount:
                    if (isMemDecrease)
                    {
                        // Only under Alarm may the suspension reach thread 0; otherwise thread 0
                        // keeps running.
                        return SuspendOneReadingThread(aggressive: isAlarm);
                    }
                    else
                    {
                        return ResumeOneReadingThread();
                    }
                case BalanceState.StateAction.ChangeWriteChunkSize:
                    return ChangeWriteChunkSize(chStep);

                default: 
                    return false; // no actions
            }
        }

        private bool ChangeWriteChunkSize(int diff)
        {
            // The write chunk count stays between 1 and MaximumWriteChunksNum. A value outside
            // that range returns false, so the caller moves to the next action.
            var newValue = _writingThread.CurrentTarget + diff;
            var updated = false;
            if (newValue >= 1 && newValue <= _context.Settings.MaximumWriteChunksNum)
            {
                // An increase is refused while reading is 5 or more percentage points ahead of
                // migration. Read 42 and migrated 36 gives 6, so false is returned.
                if (diff > 0 && _context.Progress.ReadPercent - _context.Progress.MigratedPercent >= 5)
                {
                    return false;
                }

                _writingThread.UpdateTarget(newValue);
                MigrationLog.Log(MigrationLog.Source.Balancing, $"Balancer: WriteChunksNum is change by {diff} to {newValue}");
                updated = true;
            }

            return updated;
        }

        /// <summary>
        /// Applies the same step to every reading thread, clamped to MinimalChunkSize and
        /// MaximumChunkSize: a target of 120 with a step of −100 becomes 50, not 20. Returns true
        /// if any thread's target changed, so a step that only hits the limits counts as no action.
        /// </summary>
        private bool ChangeChunkSize(int diff)
        {
            var updated = false;
            foreach (var rt in _readingThreads)
            {
                var newValue = rt.CurrentTarget + diff;
                if (newValue < _context.Settings.MinimalChunkSize)
                {
                    newValue = _context.Settings.MinimalChunkSize;
                }
                if (newValue > _context.Settings.MaximumChunkSize)
                {
                    newValue = _context.Settings.MaximumChunkSize;
                }

                if (newValue != rt.CurrentTarget)
                {
                    rt.UpdateTarget(newValue);
                    updated = true;
                }
            }

            if (updated)
            {
                MigrationLog.Log(MigrationLog.Source.Balancing, 
                    $"Balancer: ReadChunkSize is changed by {diff} to {_readingThreads[0].CurrentTarget}");
            }

            return updated;
        }

        /// <summary>
        /// Scans from the last reading thread down, so the highest-indexed running thread is
        /// suspended first; thread 0 is reached only when aggressive. The first running thread
        /// found is flushed and suspended. False means none could be.
        /// </summary>
        private bool SuspendOneReadingThread(bool aggressive)
        {
            for (int i = _readingThreads.Length - 1; i >= 0; i--)
            {
                var rt = _readingThreads[i];

                if (i == 0 && !aggressive)
                {
                    break;
                }

                if (!rt.IsSuspended)
                {
                    rt.FlushAndSuspend();

                    MigrationLog.Log(MigrationLog.Source.Balancing, 
                        $"Balancer: Suspended one more reading thread, working read threads count: " 
                        + $"{_readingThreads.Count(r => !r.IsSuspended)}");

                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Resumes the lowest-indexed suspended thread, so threads come back in reverse of their
        /// suspension order; false when all are running.
        /// </summary>
        private bool ResumeOneReadingThread()
        {
            for (int i = 0; i < _readingThreads.Length; i++)
            {
                var rt = _readingThreads[i];
                if (rt.IsSuspended)
                {
                    rt.Resume();

                    MigrationLog.Log(MigrationLog.Source.Balancing, 
                        $"Balancer: Resumed one more reading thread, working read threads count: " 
                        + $"{_readingThreads.Count(r => !r.IsSuspended)}");

                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Holds the current goal and the current action within that goal's sequence. It also keeps
        /// two timers: one since the goal or last step began, and one pacing reviews.
        /// </summary>
        private class BalanceState
        {
            public enum State
            {
                Monitor,
                MemoryDecrease,
                MemoryIncrease
            }

            public enum StateAction
            {
                Nothing,
                ChangeChunkSize,
                ChangeReadThreadsCount,
                ChangeWriteChunkSize
            }

            private readonly int _stateReviewTimeoutSec;

            public State CurState { get; private set; }

            public StateAction CurrentAction { get; private set; }

            public BalanceState(State initialState, int stateReviewTimeoutSec = 10)
            {
                _stateReviewTimeoutSec = stateReviewTimeoutSec;
                ChangeState(initialState);
            }

            public bool IsTimeToReviewState(out long stateElapsedSeconds)
            {
                // Whole seconds, truncated, since the goal was set or the last step restarted the
                // timer.
                stateElapsedSeconds = _stateApplyTime.ElapsedMilliseconds / 1000;

                if (CurState == State.Monitor)
                {
                    return true;
                }

                // The test is strictly greater on truncated seconds. With a 10-second timeout, a
                // review comes only once 11 full seconds have passed, and the tick timer then
                // restarts.
                var tick = _tickTime.ElapsedMilliseconds / 1000 > _stateReviewTimeoutSec;
                if (tick)
                {
                    _tickTime.Restart();
                }

                return tick;
            }

            public void ChangeState(State newState)
            {
                CurState = newState;
                // Each new goal starts its sequence from Nothing, so the current action becomes
                // that goal's first step.
                CurrentAction = NextAction(CurState, StateAction.Nothing);
                _stateApplyTime.Restart();
                _tickTime.Restart();
            }

            /// <summary>
            /// Stays on the current action when the sequence has no further step.
            /// </summary>
            public void UpdateToNextAction()
            {
                var next = NextAction(CurState, CurrentAction);
                if (next != StateAction.Nothing)
                {
                    CurrentAction = next;
                }
            }

            public void RestartStateElapsedTime()
            {
                _stateApplyTime.Restart();
            }

            /// <summary>
            /// Increase runs chunk size, then reading thread count, then write chunk count.
            /// Decrease runs write chunk count, then chunk size, then reading thread count. Monitor
            /// and the last step of each sequence return the action unchanged.
            /// </summary>
            private static StateAction NextAction(State state, StateAction action)
            {
                if (state == State.Monitor)
                {
                    return action;
                }
                else if (state == State.MemoryIncrease)
                {
                    switch (action)
                    {
                        case StateAction.Nothing:
                            return StateAction.ChangeChunkSize;
                        case StateAction.ChangeChunkSize:
                            return StateAction.ChangeReadThreadsCount;
                        case StateAction.ChangeReadThreadsCount: 
                            return StateAction.ChangeWriteChunkSize;
                        default:
                            return action;
                    }
                }
                else // decrease
                {
                    switch (action)
                    {
                        case StateAction.Nothing: 
                            return StateAction.ChangeWriteChunkSize;
                        case StateAction.ChangeWriteChunkSize: 
                            return StateAction.ChangeChunkSize;
                        case StateAction.ChangeChunkSize: 
                            return StateAction.ChangeReadThreadsCount;
                        default:
                            return action;
                    }
                }
            }

            /// <summary>
            /// Field initializers run before the constructor body, so the ChangeState call in the
            /// constructor finds both stopwatches created and starts them through Restart.
            /// </summary>
            private readonly System.Diagnostics.Stopwatch _stateApplyTime =
                new System.Diagnostics.Stopwatch();

            private readonly System.Diagnostics.Stopwatch _tickTime = new System.Diagnostics.Stopwatch();
        }
    }
}
