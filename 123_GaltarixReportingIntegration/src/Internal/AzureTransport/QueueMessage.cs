using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Linq.Expressions;
using Microsoft.WindowsAzure.StorageClient;

namespace Galtarix.Reporting.Integration.Internal.AzureTransport
{
  /// <summary>
  /// Azure queue represents queue of message to communicate between processors 
  /// and reporting server.
  /// </summary>
  /// <para>Azure Queue services is using this class and serialized instance as 
  /// wire transfer format.</para>
  internal class QueueMessage
  {
    private readonly IList<byte[]> _messages = new List<byte[]>();
    private const int QueueBufferLength = 49052;

    /// <summary>
    /// Stored stored messages of the queue message, usually points
    /// to rows in the table storage.
    /// </summary>
    private readonly IList<byte[]> _tableStorageReferences = new List<byte[]>();

    /// <summary>
    /// Keep track what is containing in queue message
    /// </summary>
    private int _length;

    /// <summary>
    /// Table storage reference mode - a mode when processor uses storage references on other queue messages 
    /// </summary>
    private bool _tableRefMode;

    /// <summary>
    /// Returns whether the queue message is empty
    /// </summary>
    public bool IsEmpty
    {
      get { return _length == 0; }
    }

    /// <summary>
    /// Removes data from table storage that is outdated.
    /// </summary>
    /// <param name="expirationInterval">period in days.</param>
    /// <param name="tenant"></param>
    /// <returns></returns>
    public static bool CleanupExpiredData(Int32 expirationInterval, TenantInformation tenant)
    {
      // Rows must outlive the queue's seven-day message expiry, so a queue message never
      // references an already deleted chunk.
      if (expirationInterval < 7)
      {
        throw new ArgumentOutOfRangeException("expirationInterval", "Expiration timeout should be greater than 7 days, since it's Azure queue message expiration interval.");
      }
      var ctx = tenant.CreateTableContext(logAccounting: false);
      if (ctx != null)
      {
        try
        {
          ctx.MergeOption = System.Data.Services.Client.MergeOption.NoTracking;
          var outdated = QueryExpiredData(ctx.CreateQuery<TableStorageData>(tenant.TableName), expirationInterval);
          foreach (TableStorageData tableStorageData in outdated)
          {
            // Attaching with ETag "*" lets the delete go through without the entity being tracked,
            // since the query used NoTracking.
            ctx.AttachTo(tenant.TableName, tableStorageData, "*");
            ctx.DeleteObject(tableStorageData);
          }
          // All deletes are sent in one save; any failure is logged and reported as false.
          ctx.SaveChangesWithRetries();
          return true;
        }
        catch (Exception ex)
        {
          Reporting.Logger.LogError(typeof (QueueMessage), "CleanupExpiredData error. period: {0}", expirationInterval.ToString(CultureInfo.InvariantCulture), ex);
        }
      }

      return false;
    }

    public static bool IsFitToMessageBody(PackedData packedData)
    {
      // Estimates the BinaryWriter size of the function name as two bytes per char plus eight, on
      // top of the data length; a name of 10 chars adds 28 bytes.
      int messageLength = packedData.Data.Length + (!string.IsNullOrEmpty(packedData.FunctionName) ? (packedData.FunctionName.Length * 2 + 8) : 0);//BinaryReader/Writer (7bit encoding UTF-16)
      return messageLength < QueueBufferLength;
    }

    public static byte[] WriteReportMessage(co.reportdata message)
    {
      using (var ms = new MemoryStream())
      {
        using (var writer = new BinaryWriter(ms))
        {
          // Layout: length-prefixed string, int32 data length, then raw bytes; ReadReportObject
          // reads it back in the same order.
          writer.Write(message.function);
          writer.Write(message.compressed.Length);
          writer.Write(message.compressed);
          writer.Flush();
        }
        return ms.ToArray();
      }
    }

    public static void ReadFromBytes(byte[] buffer, out IList<co.reportdata> messages, out IList<TableStorageRef> tableStorageRefs)
    {
      using (var ms = new MemoryStream(buffer))
      {
        using (var reader = new BinaryReader(ms))
        {
          // The int32 count covers report messages only; table references follow and are read by
          // TableStorageRef until the stream ends.
          int mesagesCount = reader.ReadInt32();
          messages = new List<co.reportdata>();
          for (int mesageIndex = 0; mesageIndex < mesagesCount; mesageIndex++)
          {
            messages.Add(ReadReportObject(reader));
          }

          tableStorageRefs = TableStorageRef.ReadTableReferences(reader);
        }
      }
    }

    public static co.reportdata ReadReportObject(BinaryReader reader)
    {
      string function = reader.ReadString();
      int oldMessageLength = reader.ReadInt32();
      byte[] oldMessageData = reader.ReadBytes(oldMessageLength);

      return new co.reportdata
        {
          compressed = oldMessageData,
          function = function,
        };
    }

    /// <summary>
    /// Adds report request message, this message can be just
    /// a string, that contains it's own xml or binary representation.
    /// </summary>
    /// <param name="message">report request message</param>
    public bool TryAddReportingMessage(byte[] message)
    {
      if (_tableRefMode)
      {
        throw new InvalidOperationException("Table reference records couldn't be followed by reporting messages.");
      }

      // The limit is strict, so a message that would make the total exactly 49052 bytes is
      // refused.
      if ((message.Length + _length) >= QueueBufferLength)
      {
        return false;
      }

      _messages.Add(message);
      _length += message.Length;

      return true;
    }

    /// <summary>
    /// Adds report request message, this message can be just
    /// a string, that contains it's own xml or binary representation.
    /// </summary>
    /// <param name="message">report request message</param>
    public bool TryAddStorageTableReference(byte[] message)
    {
      // Set before the size check, so even a refused reference locks this builder against report
      // messages.
      _tableRefMode = true;
      if ((message.Length + _length) >= QueueBufferLength)
      {
        return false;
      }

      _tableStorageReferences.Add(message);
      _length += message.Length;

      return true;
    }

    /// <summary>
    /// Serialize queue message into byte array stream.
    /// </summary>
    /// <returns></returns>
    public byte[] Serialize()
    {
      byte[] ret;
      using (var ms = new MemoryStream())
      {
        using (var writer = new BinaryWriter(ms))
        {
          // Entries are written without their own length prefix, so each must already be
          // self-delimiting for ReadFromBytes.
          writer.Write(_messages.Count);

          foreach (var entry in _messages)
          {
            writer.Write(entry);
          }
          foreach (var entry in _tableStorageReferences)
          {
            writer.Write(entry);
          }
        }
        ret = ms.ToArray();
      }
      return ret;
    }
    #region Query helpers

    private static IEnumerable<TableStorageData> QueryExpiredData(IQueryable<TableStorageData> query, Int32 expirationInterval)
    {
      DateTime utcNow = DateTime.UtcNow;
      // Partition keys are two-digit day-of-month strings, so expiry is decided by comparing day
      // numbers across the current and previous month.
      int dayOfMonth = utcNow.Day;
      DateTime lastMonth = utcNow.AddMonths(-1);
      int daysInMonth = DateTime.DaysInMonth(lastMonth.Year, lastMonth.Month);
      // Example: on day 20 with interval 7, keys below "13" are expired; keys between "20" and the
      // last-month bound are also matched.
      string lowerBound = AsString(Math.Max(0, dayOfMonth - expirationInterval));
      // Example: on day 3 with interval 7 and 30 days last month, the bound is "26", so keys "04"
      // to "25" fall in the expired range.
      string lastMonthBound = AsString(Math.Min(daysInMonth + 1, daysInMonth + (dayOfMonth - expirationInterval)));
      string todayBound = AsString(dayOfMonth);
      IQueryable<TableStorageData> projected = query.Where(storageData =>
        (String.Compare(storageData.PartitionKey, lowerBound, StringComparison.Ordinal) < 0) ||
        (String.Compare(storageData.PartitionKey, todayBound, StringComparison.Ordinal) > 0 && String.Compare(storageData.PartitionKey, lastMonthBound, StringComparison.Ordinal) < 0));
      // Only key and timestamp columns are fetched, enough to delete the rows.
      CloudTableQuery<TableStorageData> tableQuery = projected
        .Select(storageData => new TableStorageData
          {
            PartitionKey = storageData.PartitionKey,
            RowKey = storageData.RowKey,
            Timestamp = storageData.Timestamp,
          }).AsTableServiceQuery();
      List<TableStorageData> enumerable = tableQuery.Execute().ToList();
      return enumerable;
    }

    private static string AsString(int day)
    {
      return day.ToString("D2", CultureInfo.InvariantCulture);
    }
    #endregion
  }
}
