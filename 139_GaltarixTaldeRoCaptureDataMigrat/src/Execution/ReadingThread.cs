using System;
using System.Collections.Generic;
using System.Threading;
using System.Threading.Tasks;
using Galtarix.TaldeRo.CaptureDataMigration.Migration;
using Galtarix.TaldeRo.CaptureDataMigration.SourceDataReader;

namespace Galtarix.TaldeRo.CaptureDataMigration.Execution
{
    /// <summary>
    /// Takes root folder ids from the storage, CurrentTarget at a time, reads their hierarchies and
    /// hands each chunk to the storage for writing, until no id is left. The balancer changes the
    /// chunk size and may suspend the thread: it finishes the chunk in hand and waits.
    /// </summary>
    internal class ReadingThread : ExecutionThread
    {
        private readonly MigrationContext _context;
        private readonly MigrationDataStorage _storage;
        private readonly Func<MigrationContext, IReadOnlyCollection<Guid>, HierarchyToInsert[]> _read;
        private readonly ManualResetEventSlim _running = new ManualResetEventSlim(true);
        private int _target;

        public ReadingThread(MigrationContext context, MigrationDataStorage storage, string name,
            Func<MigrationContext, IReadOnlyCollection<Guid>, HierarchyToInsert[]> read)
            : base(context.CancelToken, name)
        {
            _context = context;
            _storage = storage;
            _read = read;
            _target = context.Settings.RootFoldersToReadPerChunk;
        }

        public int CurrentTarget => _target;

        public bool IsSuspended => !_running.IsSet;

        public Task StartAsync() => StartAsyncCore();

        public void UpdateTarget(int rootFoldersPerChunk) => Interlocked.Exchange(ref _target, rootFoldersPerChunk);

        public void FlushAndSuspend() => _running.Reset();

        public void Resume() => _running.Set();

        protected override void ThreadRoutine()
        {
            while (true)
            {
                _running.Wait(_context.CancelToken);
                var ids = new List<Guid>(_target);
                while (ids.Count < _target && _storage.TakeNextFolderIdToRead(_context.CancelToken, out Guid id))
                    ids.Add(id);
                if (ids.Count == 0)
                    return;
                _storage.PutMigrationChunk(_read(_context, ids), _context.CancelToken);
            }
        }
    }

    /// <summary>
    /// Takes CurrentTarget chunks of read hierarchies at a time and writes them, until the readers
    /// are done and no chunk is left.
    /// </summary>
    internal class WritingThread : ExecutionThread
    {
        private readonly MigrationContext _context;
        private readonly MigrationDataStorage _storage;
        private readonly Func<MigrationContext, IReadOnlyList<HierarchyToInsert[]>, Task> _write;
        private int _target;

        public WritingThread(MigrationContext context, MigrationDataStorage storage,
            Func<MigrationContext, IReadOnlyList<HierarchyToInsert[]>, Task> write)
            : base(context.CancelToken, "Writer")
        {
            _context = context;
            _storage = storage;
            _write = write;
            _target = context.Settings.ChunkCountPerWrite;
        }

        public int CurrentTarget => _target;

        public Task StartAsync() => StartAsyncCore();

        public void UpdateTarget(int chunksPerWrite) => Interlocked.Exchange(ref _target, chunksPerWrite);

        protected override void ThreadRoutine()
        {
            bool more = true;
            while (more)
            {
                var chunks = new List<HierarchyToInsert[]>();
                more = _storage.TakeMigrationChunks(_context.CancelToken, _target, chunks);
                if (chunks.Count > 0)
                {
                    _context.Progress.UpdateAverageFolderSize(ExecParametersCalculator.CalculateAverageHierarchySize(chunks));
                    _write(_context, chunks).GetAwaiter().GetResult();
                }
            }
        }
    }
}
