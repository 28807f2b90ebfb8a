/*
 * Sends lists of packed report data to an Azure queue for one tenant, and moves any item too large
 * for a queue message into table storage, queuing only references to it. SendBulk packs items into
 * QueueMessage builders and sends a builder whenever the next item no longer fits.
 * TableStorageDataFormatter stores each oversized item as chunk rows and returns the references
 * that go into the queue message. After a pass succeeds, or a failure that leaves nothing to
 * retry, the tenant's state is updated through TenantInformation.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Microsoft.WindowsAzure.StorageClient;
using Galtarix.Reporting.Integration.Internal.AzureTransport;
using Galtarix.Reporting.Integration.Internal.Interfaces;

namespace Galtarix.Reporting.Integration.Internal
{
  /// <summary>
  /// Built without tenant information, the sender stays disabled: sending logs an error and Ping
  /// throws.
  /// </summary>
  internal class AzureQueueSender : ISender
  {
    private readonly TenantInformation _tenantInfo;

    /// <summary>
    /// A null tenantInfo leaves every property null and IsEnabled false.
    /// </summary>
    public AzureQueueSender(string appId, TenantInformation tenantInfo)
    {
      if (tenantInfo == null)
      {
        return;//not supported
      }
      AppId = appId;
      TenantCode = tenantInfo.TenantCode;
      Queue = tenantInfo.CreateQueueClient(logAccounting: false);
      TableContext = tenantInfo.CreateTableContext(logAccounting: false);
      _tenantInfo = tenantInfo;
    }

    /// <summary>
    /// Leaves the queue, table context and tenant unset for subclasses, which can assign Queue and
    /// TableContext and override IsEnabled, SendQueueMessage and CreateTableStorageFormatter.
    /// </summary>
    protected AzureQueueSender()
    {
    }

    #region ISender Members

    public virtual bool IsEnabled
    {
      get { return _tenantInfo != null; }
    }

    public string AppId { get; private set; }

    public string TenantCode { get; private set; }

    protected CloudQueue Queue { get; set; }
    protected TableServiceContext TableContext { get; set; }

    public void SendBulk(List<PackedData> packedDataList)
    {
      if (packedDataList == null || packedDataList.Count == 0)
      {
        return;
      }
      if (!IsEnabled)
      {
        Reporting.Logger.LogError(typeof(AzureQueueSender), "AzureQueueSender is not configured.");
        return;
      }
      // Works on a copy, so the caller's list is never changed when sent items are removed.
      var dataList = packedDataList.ToList();
      // Retries the whole remaining batch until one pass finishes; a failure marks the tenant
      // state false, logs, and loops again with whatever is still in dataList only if that pass
      // removed some items, otherwise it rethrows to the caller.
      while (true)
      {
        // Snapshot of the items still pending. The foreach walks this copy while dataList shrinks,
        // and its count is compared with dataList in the catch block.
        var readyToRemove = dataList.ToList();
        try
        {
          // Stays false after the first item goes to table storage.
          bool allInMessage = true;
          var taskBuilder = new QueueMessage();
          var dataFormatter = CreateTableStorageFormatter();
          var processedMessages = new List<PackedData>();

          foreach (var message in readyToRemove)
          {
            bool queueIsFilled = false;
            var packedMessage = new co.reportdata { function = message.FunctionName, compressed = message.Data };

            if (QueueMessage.IsFitToMessageBody(message))
            {
              // QueueMessage throws if a reporting message follows a table reference, so the
              // builder is sent first. Because allInMessage is never reset, every later inline
              // item in this pass starts in a fresh builder.
              if (!allInMessage)// flush on mode switching
              {
                queueIsFilled = SendQueueMessage(taskBuilder);
                taskBuilder = new QueueMessage();
              }
              var optimizedMessage = QueueMessage.WriteReportMessage(packedMessage);
              if (!taskBuilder.TryAddReportingMessage(optimizedMessage))
              {
                queueIsFilled = SendQueueMessage(taskBuilder);
                taskBuilder = new QueueMessage();
                taskBuilder.TryAddReportingMessage(optimizedMessage);
              }
            }
            else
            {
              allInMessage = false;
              // Chunks are written to table storage here, before the queue message that references
              // them is sent.
              var tableStorageMessages = dataFormatter.StoreTableMessage(packedMessage);
              var optimizedTableMessage = TableStorageRef.WriteTableReference(tableStorageMessages);
              if (!taskBuilder.TryAddStorageTableReference(optimizedTableMessage))
              {
                queueIsFilled = SendQueueMessage(taskBuilder);
                taskBuilder = new QueueMessage();
                taskBuilder.TryAddStorageTableReference(optimizedTableMessage);
              }
            }

            // After a send, the items added before the current one are dropped from dataList, so a
            // retry does not resend them. The current item is in the new builder and is tracked
            // from the next line on.
            if (queueIsFilled)
            {
              processedMessages.ForEach(d => dataList.Remove(d));
              processedMessages.Clear();
            }
            processedMessages.Add(message);
          }

          if (!taskBuilder.IsEmpty)
          {
            SendQueueMessage(taskBuilder);
          }
          break;
        }
        catch (Exception ex)
        {
          Reporting.Logger.LogError(GetType(), ex.ToString());
          Reporting.OnAzureError(new AzureErrorEventArgs(ex.ToString()));
          // Marks the tenant as failing each time a pass fails. Only a finished pass sets it back
          // to true.
          TenantInformation.UpdateTenantState(TenantCode, false);
          if (dataList.Count == readyToRemove.Count)
          {
            throw;
          }
        }
      }

      TenantInformation.UpdateTenantState(TenantCode, true);
    }

    public void Ping()
    {
      if (!IsEnabled)
      {
        throw new ReportingException("ping error");
      }
    }

    #endregion

    /// <summary>
    /// A null message is skipped, and the method returns true in both cases.
    /// </summary>
    protected virtual bool SendQueueMessage(QueueMessage message)
    {
      if (message != null)
      {
        // attempt to save message to Azure Queue
        byte[] outcome = message.Serialize();
        var queueMessage = new CloudQueueMessage(outcome);
        Queue.AddMessage(queueMessage);
      }
      return true;
    }

    /// <summary>
    /// Reads the table name from the tenant, so subclasses built with the protected constructor
    /// must override this method.
    /// </summary>
    protected virtual TableStorageDataFormatter CreateTableStorageFormatter()
    {
      return new TableStorageDataFormatter(TableContext, _tenantInfo.TableName);
    }
  }
}
