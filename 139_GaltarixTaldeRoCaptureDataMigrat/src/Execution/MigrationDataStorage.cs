/*
 * Connects reading and writing through two unbounded blocking queues. One holds folder ids waiting
 * to be read, the other chunks of hierarchies waiting to be written. Producers add and consumers
 * take, each with a token. The CompleteAdding calls mark a queue finished, so that once it is
 * empty its Take methods return false instead of blocking.
 */
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Threading;
using Galtarix.TaldeRo.CaptureDataMigration.Migration;
using Galtarix.TaldeRo.CaptureDataMigration.SourceDataReader;

namespace Galtarix.TaldeRo.CaptureDataMigration.Execution
{
    internal class MigrationDataStorage
    {
        /// <summary>
        /// A momentary count that can change as soon as it is read.
        /// </summary>
        public int FoldersToRead => _folderIdsToRead.Count;

        public void PutFolderId(Guid id, CancellationToken token)
        {
            _folderIdsToRead.Add(id, token);
        }

        public void CompleteAddingFoldersToRead()
        {
            MigrationLog.Log(MigrationLog.Source.Migration, $"{nameof(MigrationDataStorage)}.{nameof(CompleteAddingFoldersToRead)}");
            _folderIdsToRead.CompleteAdding();
        }

        public void CompleteAddingFoldersToMigrate()
        {
            MigrationLog.Log(MigrationLog.Source.Migration, $"{nameof(MigrationDataStorage)}.{nameof(CompleteAddingFoldersToMigrate)}");
            _foldersToMigrate.CompleteAdding();
        }

        public void CompleteAll()
        {
            MigrationLog.Log(MigrationLog.Source.Migration, $"{nameof(MigrationDataStorage)}.{nameof(CompleteAll)}");
            CompleteAddingFoldersToRead();
            CompleteAddingFoldersToMigrate();
        }

        public bool TakeNextFolderIdToRead(CancellationToken token, out Guid result)
        {
            // Take throws InvalidOperationException when the queue is completed and empty,
            // including when that happens while waiting; that case falls through to false.
            // Cancellation throws OperationCanceledException, which is not caught here.
            if (!_folderIdsToRead.IsCompleted) 
            {
                try
                {
                    result = _folderIdsToRead.Take(token);
                    return true;
                }
                catch (InvalidOperationException)
                {
                }
            }

            MigrationLog.Log(MigrationLog.Source.Migration, "No folders left for reading");
            result = Guid.Empty;
            return false;
        }

        public void PutMigrationChunk(HierarchyToInsert[] chunk, CancellationToken token)
        {
            _foldersToMigrate.Add(chunk, token);
        }

        /// <summary>
        /// Blocks until minimumItemsToTake chunks are taken. Chunks taken before the queue
        /// completes stay in takenItems even when false is returned: asking for 3 and getting 2
        /// before completion leaves 2 in the list.
        /// </summary>
        public bool TakeMigrationChunks(CancellationToken token, int minimumItemsToTake, IList<HierarchyToInsert[]> takenItems)
        {
            if (!_foldersToMigrate.IsCompleted)
            {
                try
                {
                    for (int i = 0; i < minimumItemsToTake; i++)
                    {
                        takenItems.Add(_foldersToMigrate.Take(token));
                    }

                    return true;
                }
                catch (InvalidOperationException)
                {
                }
            }

            MigrationLog.Log(MigrationLog.Source.Migration, "No hierarchies left for writing");
            return false;
        }

        /// <summary>
        /// Enumerates the queued chunks without removing them.
        /// </summary>
        public IEnumerable<HierarchyToInsert[]> GetMigrationChunks(CancellationToken token) => _foldersToMigrate;

        /// <summary>
        /// No capacity is given, so adding never waits for space.
        /// </summary>
        private readonly BlockingCollection<Guid> _folderIdsToRead = new BlockingCollection<Guid>();
        private readonly BlockingCollection<HierarchyToInsert[]> _foldersToMigrate = new BlockingCollection<HierarchyToInsert[]>();
    }
}
