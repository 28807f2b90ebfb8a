/*
 * Saves a serialized report message as one or more table rows and rebuilds messages from the rows'
 * references. StoreTableMessage writes the message in the same layout QueueMessage uses, cuts it
 * into chunks of at most TableStorageData.StorageSize bytes, adds one row per chunk under a
 * partition named for the current UTC day, and saves them in one batch. ExtractMessages splits a
 * flat list of references into messages, then queries each message's rows, joins their bytes and
 * parses the result with QueueMessage.ReadReportObject. Both paths use the same table context,
 * which is set to turn every entity into TableStorageData.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Linq.Expressions;
using Microsoft.WindowsAzure.StorageClient;

namespace Galtarix.Reporting.Integration.Internal.AzureTransport
{
  internal class TableStorageDataFormatter
  {
    private readonly TableServiceContext _tableContext;
    private readonly string _tableName;
    public TableStorageDataFormatter(TableServiceContext tableContext, string tableName)
    {
      _tableContext = tableContext;
      _tableName = tableName;
      if (_tableContext != null)
      {
        // Every entity the context reads is turned into TableStorageData, whatever type name the
        // table holds.
        _tableContext.ResolveType += s => typeof (TableStorageData);
      }
    }

    public virtual bool IsInitialized
    {
      get { return _tableContext != null && !String.IsNullOrEmpty(_tableName); }
    }

    /// <summary>
    /// Store request message in the table storage.
    /// </summary>
    /// <param name="message">Request message</param>
    public IList<TableStorageRef> StoreTableMessage(co.reportdata message)
    {
      int messageOffset = 0;
      var references = new List<TableStorageRef>();
      // If the context or table name is missing, nothing is stored and an empty reference list is
      // returned.
      if (IsInitialized)
      {
        byte[] allBytes = QueueMessage.WriteReportMessage(message);
        // The partition is the day of the month as two digits, from "01" to "31".
        // QueueMessage.CleanupExpiredData compares partition keys in this same form.
        string partitionKey = DateTime.UtcNow.Day.ToString("D2", CultureInfo.InvariantCulture);
        int tableStorageMessageIndex = 0;
        while (messageOffset < allBytes.Length)
        {
          // Example: a message of 2.5 × StorageSize bytes gives three chunks with indices 0, 1 and
          // 2, and the last chunk holds half of StorageSize.
          int chunkSize = Math.Min(allBytes.Length - messageOffset, TableStorageData.StorageSize);
          var chunk = new byte[chunkSize];
          string rowKey = Guid.NewGuid().ToString("N");
          Buffer.BlockCopy(allBytes, messageOffset, chunk, 0, chunkSize);
          var chunkData = new TableStorageData(partitionKey, rowKey, chunk);
          AddTableStorageMessage(chunkData);
          messageOffset += chunkSize;
          references.Add(new TableStorageRef(partitionKey, rowKey, tableStorageMessageIndex++));
        }
        // All chunks share one partition key, which an Azure table batch requires. If the save
        // fails, the error goes to the caller.
        ExecuteTableStorageBatch();
      }
      return references;
    }

    /// <summary>
    /// Extract messages by message references and remove records from the table storage
    /// </summary>
    /// <param name="tableStorageRefs"></param>
    /// <returns></returns>
    public IList<co.reportdata> ExtractMessages(IList<TableStorageRef> tableStorageRefs)
    {
      var reportdatas = new List<co.reportdata>();
      if (IsInitialized && tableStorageRefs != null && tableStorageRefs.Count > 0)
      {
        TableStorageRef prevRef = null;
        var processedRows = new Dictionary<string, int>();
        foreach (var currentRef in tableStorageRefs)
        {
          if (prevRef != null)
          {
            // A new message starts when the partition changes or the chunk index does not
            // increase. Example: (05,a,0), (05,b,1), (05,c,0): at c, 0 ≤ 1, so rows a and b become
            // one message and c starts the next.
            if (prevRef.PartitionKey != currentRef.PartitionKey || prevRef.ChunkIndex >= currentRef.ChunkIndex)
            {
              var reportData = DownloadMessageData(prevRef.PartitionKey, processedRows);
              reportdatas.Add(reportData);
              processedRows.Clear();
            }
          }
          // Keyed by row key, so a row key that appears twice within one group is queried only
          // once.
          processedRows[currentRef.RowKey] = currentRef.ChunkIndex;
          prevRef = currentRef;
        }
        // The last group has no reference after it to close it, so it is downloaded here.
        if (processedRows.Count > 0 && prevRef != null)
        {
          reportdatas.Add(DownloadMessageData(prevRef.PartitionKey, processedRows));
        }
      }
      return reportdatas;
    }

    /// <summary>
    /// Query chunk data by partition and row id, combine chunks into single message.
    /// </summary>
    /// <param name="partition"></param>
    /// <param name="chunksOrder"></param>
    /// <returns></returns>
    protected co.reportdata DownloadMessageData(string partition, Dictionary<string, int> chunksOrder)
    {
      var chunks = QueryMessageChunksData(partition, chunksOrder);
      var message = CombineMessageChunks(chunks);
      return message;
    }

    /// <summary>
    /// Query chunk data by partition and row id, 
    /// </summary>
    /// <param name="partition"></param>
    /// <param name="chunksOrder"></param>
    /// <returns></returns>
    /// <remarks>Don't use EntityKey based query, since storage client is not updating DataServiceContext tables with returned data.</remarks>
    protected virtual IList<TableStorageData> QueryMessageChunksData(string partition, IDictionary<string, int> chunksOrder)
    {
      var result = new List<TableStorageData>(chunksOrder.Count);
      foreach (var rowKey in chunksOrder.Keys)
      {
        // One query is made per row key, as the remarks require, and each query uses the context's
        // retry policy.
        var tableQuery = _tableContext.CreateQuery<TableStorageData>(_tableName).Where(d => d.PartitionKey == partition && d.RowKey == rowKey).AsTableServiceQuery();
        tableQuery.RetryPolicy = _tableContext.RetryPolicy;
        var found = tableQuery.Execute().FirstOrDefault();
        // A missing row is skipped, so the joined bytes are shorter than the stored message.
        if (found != null)
        {
          result.Add(found);
        }
      }

      return result;
    }

    /// <summary>
    /// Stores the data into context, data then needs to be stored with SaveChanges call.
    /// </summary>
    /// <param name="data"></param>
    protected virtual void AddTableStorageMessage(TableStorageData data)
    {
      if (_tableContext != null)
      {
        _tableContext.AddObject(_tableName, data);
      }
    }

    protected virtual void ExecuteTableStorageBatch()
    {
      if (_tableContext != null)
      {
        _tableContext.SaveChangesWithRetries(System.Data.Services.Client.SaveChangesOptions.Batch);
      }
    }

    /// <summary>
    /// Reads the function string, then the length, then the bytes, which is the layout
    /// QueueMessage.WriteReportMessage writes.
    /// </summary>
    private static co.reportdata CombineMessageChunks(IEnumerable<TableStorageData> chunks)
    {
      using (Stream stream = WriteChunks(chunks))
      {
        using (var reader = new BinaryReader(stream))
        {
          var message = QueueMessage.ReadReportObject(reader);
          return message;
        }
      }
    }

    private static Stream WriteChunks(IEnumerable<TableStorageData> chunks)
    {
      var result = new MemoryStream();
      try
      {
        foreach (var chunk in chunks)
        {
          var data = chunk.GetData();
          if (data != null)
          {
            result.Write(data, 0, data.Length);
          }
        }
        // The stream is moved back to the start so that the reader begins at the first chunk.
        result.Seek(0, SeekOrigin.Begin);
        return result;
      }
      catch (Exception)
      {
        // A failure while joining chunks releases the buffer and passes the original error on.
        result.Dispose();
        throw;
      }
    }
  }
}
