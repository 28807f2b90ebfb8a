/*
 * Runs one batch at a time through an interactive capture module: opening it (from a selection
 * dialog, by id, or automatically as the next waiting batch), initializing it, and ending it by
 * close, suspend or reject. Screen work is left to the host through the events below, which the
 * class raises at fixed points in each path. The open batch lives in _mailroomBatch; null means no
 * batch is open, and InternalClearBatch disposes it and resets the UI. After a batch ends,
 * InternalCheckOpenBatch either shuts the module down in single-batch mode or starts a short timer
 * that calls InternalOpenNextBatch. When nothing is waiting, a one-second polling timer counts
 * down before trying again. StopTimers and ReleaseTimers surround host actions so that a timer
 * tick cannot open a batch while one of those actions is running.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Galtarix.Capture.Mailroom.BatchData;
using Galtarix.Capture.Mailroom.Common;
using Galtarix.Capture.Mailroom.Common.Logging;
using Galtarix.Capture.BatchData;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.XDoc;
using Galtarix.Capture.BatchData.Interfaces;
using Galtarix.Capture.Backend;
using Galtarix.Capture.Backend.Interfaces;
using Galtarix.Mailroom.ClientLogic;
using Galtarix.Mailroom.Common;
using Galtarix.Mailroom.Licensing;
using Galtarix.Reporting.Integration;
using Galtarix.Mailroom.Logger;
using Galtarix.Mailroom.Reporting.Session;
using Galtarix.OEM;
using System.Windows.Forms;
using System.IO;
using Galtarix.Capture.SDK.CustomModule;
using Galtarix.Cascade.Extensions;
using ModifiedInfo = Galtarix.Mailroom.Common.ModifiedInfo;

namespace Galtarix.Capture.Modules
{
  public class BatchManagement
  {
    /// <summary>
    /// Carries the selection-dialog inputs to the host. The handler may replace BatchCollectionInfo
    /// and set SelectedBatchName, and both values are copied back into the backend's ref parameters
    /// once the handler returns.
    /// </summary>
    public class ShowSelectBatchWindowEventArgs : EventArgs
    {
      public BatchCollectionInfo BatchCollectionInfo;
      public BatchFilteringData FilteringData;
      public List<string> BatchFieldNames;
      public List<string> PublishedBatchClasses;
      public string ModuleId;
      /// <summary>
      /// Neither the constructor nor any other code in this class assigns this field.
      /// </summary>
      public IWin32Window OwnerWindow;
      /// <summary>
      /// Filled from GetRegRoot, so it holds a per-module registry key path, or an empty string for
      /// a module type with no path.
      /// </summary>
      public string RegRoot;
      public IOEM_BaseRichClient Oem;

      /// <summary>
      /// If this field is set to an valid batch name the selection of a batch by the user will
      /// be ignored and this batch is opened.
      /// </summary>
      public string SelectedBatchName;

      /// <summary>
      /// SelectedBatchName and OwnerWindow are not set here. The raising method sets
      /// SelectedBatchName to an empty string before the handler runs.
      /// </summary>
      public ShowSelectBatchWindowEventArgs(BatchCollectionInfo batchCollectionInfo, BatchFilteringData filterData, List<string> batchFieldNames,
        List<string> publishedBatchClasses, string moduleId, string regRoot, IOEM_BaseRichClient oem)
      {
        BatchCollectionInfo = batchCollectionInfo;
        FilteringData = filterData;
        BatchFieldNames = batchFieldNames;
        PublishedBatchClasses = publishedBatchClasses;
        RegRoot = regRoot;
        Oem = oem;
        ModuleId = moduleId;
      }
    }
    
    /// <summary>
    /// Raised from the finally block of each Internal*Batch method after the batch has been
    /// cleared. ErrorDuringClose is true when that method's try block threw.
    /// </summary>
    public class BatchClosedEventArgs : EventArgs
    {
      public CloseMode CloseMode;
      public bool ErrorDuringClose;

      public BatchClosedEventArgs(CloseMode closeMode, bool errorDuringClose)
      {
        CloseMode = closeMode;
        ErrorDuringClose = errorDuringClose;
      }
    }

    /// <summary>
    /// Passed to OnBatchClose before any close work starts. That event is declared as a plain
    /// EventHandler, so a handler receives this object typed as EventArgs and must cast it to read
    /// CloseMode.
    /// </summary>
    public class OnBatchCloseEventArgs : EventArgs
    {
      public CloseMode CloseMode;

      public OnBatchCloseEventArgs(CloseMode closeMode)
      {
        CloseMode = closeMode;
      }
    }

    /// <summary>
    /// Raised by InitBatch only when KeepBatchOpen is false. Both flags start false. A handler that
    /// sets either flag sends the batch down the automatic close path instead of leaving it open
    /// for the user.
    /// </summary>
    public class OnAutomaticCheckBatchCanBeClosedEventArgs : EventArgs
    {
      public bool Close;
      public bool Reject;

      public OnAutomaticCheckBatchCanBeClosedEventArgs(bool close, bool reject)
      {
        Close = close;
        Reject = reject;
      }

    }

    /// <summary>
    /// Sent after the BatchOpen script event has run, so RootXFolder reflects any restructuring
    /// that script made.
    /// </summary>
    public class BatchOpenEventArgs : EventArgs
    {
      public CscXFolder RootXFolder;

      public BatchOpenEventArgs(CscXFolder rootXFolder)
      {
        RootXFolder = rootXFolder;
      } 
    }

    /// <summary>
    /// Holds the class names a before-sort script event supplied, with null and empty entries
    /// already removed.
    /// </summary>
    public class BatchSortArgs : EventArgs
    {
      public string[] ClassNamelist;

      public BatchSortArgs(string[] classNameListFromScript)
      {
        ClassNamelist = classNameListFromScript;
      } 
    }

    /// <summary>
    /// A handler may set Canceled to stop the close or suspend. For a close, the handler also picks
    /// ClosingMode. If the mode is left Undefined, InteractiveClosingCanceled throws, and
    /// ExecuteCloseBatch turns that exception into a rejection.
    /// </summary>
    public class OnCheckBatchCloseEventArgs : EventArgs
    {
      public CloseMode ClosingMode;
      public bool Canceled;
    }

    /// <summary>
    /// Filled by the host's OnLoadProject handler. When SuccessLoading is left false, InitBatch
    /// rejects the batch and passes ErrMessage as the reason.
    /// </summary>
    public class OnLoadProjectEventArgs : EventArgs
    {
      public CscProject CscProject;
      public string ErrMessage;
      public bool SuccessLoading;
    }

    public class SetStatusbarInfoEventArgs : EventArgs
    {
      public string InfoMessage;

      /// <summary>
      /// A null or empty message becomes the localized Ready text, so callers pass string.Empty to
      /// reset the status bar.
      /// </summary>
      public SetStatusbarInfoEventArgs(string infoMessage)
      {
        if (string.IsNullOrEmpty(infoMessage))
          infoMessage = BatchManagement_lng.StatusBar_Ready;

        InfoMessage = infoMessage;
      }
    }

    public class LogEventArgs : EventArgs
    {
      public LogLevels LogType;
      public string LogFunction;
      public string LogMessage;
      public bool ShowOnUi;

      public LogEventArgs(LogLevels logType, string logFunction, string logMessage, bool bShowOnUi)
      {
        LogType = logType;
        LogFunction = logFunction;
        LogMessage = logMessage;
        ShowOnUi = bShowOnUi;
      }
    }

    /// <summary>
    /// An empty BatchName is sent when the batch is cleared, so the host can drop the name from its
    /// title.
    /// </summary>
    public class SetApplicationTitleEventArgs : EventArgs
    {
      public string BatchName;

      public SetApplicationTitleEventArgs(string batchName)
      {
        BatchName = batchName;
      }
    }

    /// <summary>
    /// Most of these events are invoked directly, not through a null check, so the host attaches a
    /// handler to each one it expects to be raised.
    /// </summary>
    public event EventHandler BlockUI;
    public event EventHandler InitUI;
    public event EventHandler ShutDownModule;
    public event EventHandler<SetApplicationTitleEventArgs> SetApplicationTitle;
    public event EventHandler<SetStatusbarInfoEventArgs> SetStatusbarInfo;
    public event EventHandler<LogEventArgs> Log;
    public event EventHandler SetWaitCursor;
    public event EventHandler SetDefaultCursor;
    public event EventHandler<OnLoadProjectEventArgs> OnLoadProject;
    public event EventHandler<OnCheckBatchCloseEventArgs> OnCheckBatchClose;
    public event EventHandler<OnCheckBatchCloseEventArgs> OnCheckBatchSuspend;
    public event EventHandler BatchInitialized;
    public event EventHandler<BatchOpenEventArgs> BatchOpen;
    public event EventHandler BatchOpened;
    /// <summary>
    /// Raised with an OnBatchCloseEventArgs, even though the declared type is the non-generic
    /// EventHandler.
    /// </summary>
    public event EventHandler OnBatchClose;
    public event EventHandler<BatchClosedEventArgs> BatchClosed;
    /// <summary>
    /// Raised only from InternalRejectBatchErrorCase, before the partly initialized batch is
    /// rejected.
    /// </summary>
    public event EventHandler BatchClosedError;
    public event EventHandler<OnAutomaticCheckBatchCanBeClosedEventArgs> OnAutomaticCheckBatchCanBeClosed;
    public event EventHandler<BatchSortArgs> SortingBatchDocument;

    /// <summary>
    /// Event is raised by 'BatchManagement' object when another batch needs to be opened.
    /// This event handler must be attached when calling 'OpenBatch' method of 'BatchManagement' object.
    /// </summary>
    public event EventHandler<ShowSelectBatchWindowEventArgs> ShowSelectBatchWindow;

    /// <summary>
    /// Set by StopTimers and cleared by ReleaseTimers. Both tick handlers check it, so a tick that
    /// is already queued does nothing while the host holds the timers.
    /// </summary>
    private bool _timerStopped;
    /// <summary>
    /// Used as a one-shot timer. It is started with a 100 ms interval and stopped on its first
    /// tick, which then opens the next batch.
    /// </summary>
    private readonly Timer _timerOpenBatch = new Timer();
    /// <summary>
    /// Ticks once per second while polling. Each tick lowers _remaingSeconds and updates the status
    /// bar.
    /// </summary>
    private readonly Timer _timerPolling = new Timer();
    /// <summary>
    /// Holds -1 until polling first starts. ActivateTimerPolling resets it to PollInterval each
    /// time polling starts.
    /// </summary>
    private int _remaingSeconds = -1;
    private readonly ModuleType _moduleType;
    private readonly IOEM_BaseRichClient _oem;
    /// <summary>
    /// Assigned only through the BatchManager property, so the backend event subscriptions follow
    /// the current instance.
    /// </summary>
    private IBatchManager _batchManager;
    private readonly Module _reportingSession;
    private readonly ILicenseProvider _licenseProvider;
    /// <summary>
    /// Set from the OnLoadProject result. InternalClearBatch does not reset it, so it can still
    /// point to the previous batch's project.
    /// </summary>
    private CscProject _cscProject;
    /// <summary>
    /// Null whenever no batch is open. Public entry points return early on null, and
    /// ActivateTimerBatchOpen refuses to schedule an open while this is set.
    /// </summary>
    private MailroomBatch _mailroomBatch;
    private readonly BatchSettings _batchSettings;

    /// <summary>
    /// The backend is assigned through the property setter so its events get subscribed. Both timer
    /// handlers are attached here, but no timer starts until Start or a close path schedules one.
    /// </summary>
    public BatchManagement(IBatchManager batchManager, ModuleType moduleType, IOEM_BaseRichClient oemBaseRichClient, 
      ILicenseProvider licenseProvider, Module reportingSession, bool justRunOneBatch)
    {
      _batchSettings = new BatchSettings(justRunOneBatch);
      _moduleType = moduleType;
      _licenseProvider = licenseProvider;
      _reportingSession = reportingSession;
      _oem = oemBaseRichClient;
      BatchManager = batchManager;

      _timerOpenBatch.Tick += TimerOpenBatchOnTick;
      _timerPolling.Tick += TimerPollingOnTick;
    }

    ~BatchManagement()
    {
      _timerOpenBatch.Tick -= TimerOpenBatchOnTick;
      _timerPolling.Tick -= TimerPollingOnTick;
    }

    /// <summary>
    /// Lets the batch save its statistics with the state the backend is about to write. Nothing is
    /// saved when no batch is open.
    /// </summary>
    private void _batchManager_BeforeBatchClose(DorvolinDbState newBatchState)
    {
      if (_mailroomBatch != null)
      {
        _mailroomBatch.SaveStatistics(newBatchState);
      }
    }

    public IBatchManager BatchManager
    {
      get { return _batchManager; }
      // Detaches the handlers from the old backend before attaching them to the new one, so
      // assigning a replacement never leaves duplicate subscriptions. Assigning null just
      // detaches.
      set
      {
        if (_batchManager != null)
        {
          _batchManager.BeforeBatchClose -= _batchManager_BeforeBatchClose;
          _batchManager.ShowSelectBatchWindow -= _batchManager_ShowSelectBatchWindow;
        }

        _batchManager = value;
        if (_batchManager != null)
        {
          _batchManager.BeforeBatchClose += _batchManager_BeforeBatchClose;
          _batchManager.ShowSelectBatchWindow += _batchManager_ShowSelectBatchWindow;
        }
      }
    }

    /// <summary>
    /// An empty handler is required for ShowSelectBatchWindow! See the AC SDK documentation for more details
    /// </summary>
    /// <param name="batchCollectionInfo">Information about batches is gathered from ImageServer</param>
    /// <param name="filterData">Batch class names and names of fields to display is provided</param>
    /// <param name="batchFieldNames">List of batch fields that displayed to user.</param>
    /// <param name="publishedBatchClasses">Sorted list of batch class name it a description</param>
    /// <param name="moduleId">Provides the module ID for filter batch regarding another module</param>
    /// <param name="selectedBatchName">Returns the batch name which is to be opened</param>
    private void _batchManager_ShowSelectBatchWindow(ref BatchCollectionInfo batchCollectionInfo, BatchFilteringData filterData,
      List<string> batchFieldNames, List<string> publishedBatchClasses, string moduleId, ref string selectedBatchName)
    {
      // The dialog itself belongs to the host, so without a handler there is no way to produce a
      // selection, and the backend request fails with this exception.
      if (ShowSelectBatchWindow == null)
      {
        throw new Exception(
          "ShowSelectBatchWindow event of BatchManagement needs to be attached when calling ShowSelectBatchWindow");
      }

      var eventArgs = new ShowSelectBatchWindowEventArgs(batchCollectionInfo, filterData, batchFieldNames,
        publishedBatchClasses, moduleId, GetRegRoot(), _oem);
      
      // Starts empty so that a handler that chooses nothing leaves no batch name to override the
      // user's selection.
      eventArgs.SelectedBatchName = string.Empty;
      ShowSelectBatchWindow.Invoke(this, eventArgs);
      // Copies the handler's results back into the ref parameters, which is how the backend sees
      // the changes.
      batchCollectionInfo = eventArgs.BatchCollectionInfo;
      selectedBatchName = eventArgs.SelectedBatchName;
    }

    public MailroomBatch ActiveBatch
    {
      get
      {
        return _mailroomBatch;
      }
    }

    public void SetBatchSettings(BatchSettingsBase batchSettings)
    {
      _batchSettings.Update(batchSettings);
    }

    /// <summary>
    /// Returns the backend's result from BatchSelect. A COMException is shown as a warning and
    /// turns into false. The one error code tested here is shown as the localized batch-deleted
    /// message, and any other code shows the exception text.
    /// </summary>
    private bool OpenBatchBySelectionDialog()
    {
      SetStatusbarInfo(this, new SetStatusbarInfoEventArgs(BatchManagement_lng.Statusbar_OpenBatch));
      try
      {
        return _batchManager.BatchSelect(_oem.MsgBoxTitle);
      }
      catch (System.Runtime.InteropServices.COMException comException)
      {
        string errorMessage = comException.ErrorCode == -2147220732
          ? BatchManagement_lng.Msg_Err_BatchDeleted
          : comException.Message;
        MessageBox.Show(errorMessage, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning);
        return false;
      }
    }

    /// <summary>
    /// In manual mode the dialog runs and InitBatch follows whatever the outcome, because InitBatch
    /// just clears the UI when the backend has no active batch. In automatic mode the UI is blocked
    /// and BatchOpenNext is tried. A failure there is only shown, and the result is then judged by
    /// ActiveBatch.
    /// </summary>
    private void InternalOpenNextBatch()
    {
      try
      {
        if (!_batchSettings.AutomaticOpenNext)
        {
          OpenBatchBySelectionDialog();
          InitBatch();
          return;
        }

        BlockUI(this, new EventArgs());
        try
        {
          _batchManager.BatchOpenNext();
        }
        catch (Exception exc)
        {
          MessageBox.Show(exc.Message, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }

        if (_batchManager.ActiveBatch != null)
        {
          InitBatch();
        }
        else
        {
          // No batch was waiting. If polling is switched off, the user is told that nothing is
          // waiting, because nothing will retry automatically.
          InternalClearBatch();
          if (!ActivateTimerPolling())
          {
            MessageBox.Show(BatchManagement_lng.Msg_Info_NoWaitingBatches, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information);
          }
          InitUI(this, new EventArgs());
        }
      }
      catch (Exception exc)
      {
        MessageBox.Show(exc.Message, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning);
      }
    }

    /// <summary>
    /// In single-batch mode an id of zero or more is required. For example, Start() with the
    /// default -1 throws. If the open fails, a message is shown and the module shuts down. A
    /// COMException shows its own warning first, then the not-found message, because result stays
    /// false.
    /// </summary>
    public void Start(int batchId = -1)
    {
      if (_batchSettings.JustRunOneBatch && batchId <= -1)
      {
        throw new Exception("If batchManager was initialized with justRunOnce a valid batchId must be specified.");
      }

      if (_batchSettings.JustRunOneBatch)
      {
        bool result = false;
        try
        {
          result = _batchManager.BatchOpenById(batchId);
        }
        catch (System.Runtime.InteropServices.COMException comException)
        {
          string errorMessage = comException.ErrorCode == -2147220732
            ? BatchManagement_lng.Msg_Err_BatchDeleted
            : comException.Message;
          MessageBox.Show(errorMessage, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }
        if (result)
        {
          InitBatch();
        }
        else
        {
          MessageBox.Show(string.Format("Batch for given Id '{0}' was not found.", batchId), _oem.MsgBoxTitle,
            MessageBoxButtons.OK);
          ShutDownModule(this, new EventArgs());
        }
      }
      else
      {
        InternalOpenNextBatch();
      }
    }

    /// <summary>
    /// Opens a batch at the user's request. The timers are stopped first so that a pending
    /// automatic open cannot run while the current batch is closed and the dialog is shown. The
    /// current batch is closed without scheduling the next one, and if that close is refused the
    /// timers are released and the batch stays open.
    /// </summary>
    public void OpenBatch()
    {
      StopTimers();

      bool bOpenedNextBatch = false;

      try
      {
        if (_mailroomBatch != null)
        {
          if (!CloseBatch(false))
          {
            ReleaseTimers();
            return;
          }
        }

        bOpenedNextBatch = OpenBatchBySelectionDialog();
      }
      catch (Exception exc)
      {
        MessageBox.Show(exc.Message, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning);
      }

      // ReleaseTimers can start polling, because _mailroomBatch is null after a close. That is why
      // polling is stopped again below once a batch has been chosen.
      ReleaseTimers();

      if (bOpenedNextBatch)
      {
        _timerPolling.Stop();
        InitBatch();
      }
      else
      {
        SetStatusbarInfo(this, new SetStatusbarInfoEventArgs(string.Empty));
      }
    }

    /// <summary>
    /// Saves unsaved root-folder changes before any script runs. A script that cancels stops the
    /// rejection. An exception from the interactive check is swallowed, so the batch is still
    /// rejected and the next open is scheduled.
    /// </summary>
    public void RejectBatch(string rejectionMessage)
    {
      if (_mailroomBatch == null)
        return;

      if (_mailroomBatch.XRootFolder.Modified)
      {
        _mailroomBatch.SaveXRootFolder(_mailroomBatch.XRootFolder);
      }

      try
      {
        if (InteractiveClosingCanceled(CloseMode.Reject))
        {
          return;
        }
      }
      catch
      {
      }

      InternalRejectBatch(rejectionMessage);
      InternalCheckOpenBatch();
    }

    /// <summary>
    /// During a Windows shutdown the root folder is not saved and no next batch is scheduled. The
    /// OnCheckBatchSuspend handler may cancel. If the interactive-closing script throws, the batch
    /// is rejected with that exception's message instead of being suspended.
    /// </summary>
    public void SuspendBatch(bool isWindowsShutdown)
    {
      if (_mailroomBatch == null)
        return;

      if (_mailroomBatch.XRootFolder.Modified && !isWindowsShutdown)
      {
        _mailroomBatch.SaveXRootFolder(_mailroomBatch.XRootFolder);
      }

      //Must be a functioning Suspend with SOW, so we are either going to fire 
      //the  event here or do not do it at all.
      var info = new OnCheckBatchCloseEventArgs {ClosingMode = CloseMode.Suspend};
      OnCheckBatchSuspend(this, info);
      if (info.Canceled)
      {
        InternalLog(LogLevels.logINFO_DETAILED, "BatchManagement.SuspendBatch", "Suspending batch was canceled.");
        return;
      }

      //Because SuspendBatch happens in the context of another event, and may fail (as in 0017196:
      //   Validation-default.js does not commit add-path to the store in checkSelectSuspend), 
      //we must be sure a failure in it does not cause our seemingly recursive code to fire.
      string errorMessage = string.Empty;
      try
      {
        if (InteractiveClosingCanceled(CloseMode.Suspend))
        {
          return;
        }
      }
      catch (Exception exc)
      {
        MessageBox.Show(exc.Message, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning);
        errorMessage = exc.Message;
      }

      if (string.IsNullOrEmpty(errorMessage))
      {
        InternalSuspendBatch(isWindowsShutdown);
      }
      else
      {
        InternalRejectBatch(errorMessage);
      }

      if (!isWindowsShutdown)
      {
        InternalCheckOpenBatch();
      }
    }

    /// <summary>
    /// Does nothing without an open batch and a loaded project. The array is sized to ClassCount
    /// and given by ref to the project's before-sort script event. Unfilled slots are dropped, so
    /// with 5 classes and 2 names filled in, the host receives 2 names.
    /// </summary>
    public void SortBatch()
    {
      if (_mailroomBatch == null || _cscProject == null)
        return;

      int count = _cscProject.ClassCount;

      string[] names = new string[count];
      _cscProject.RaiseEventBeforeSortDocuments(ref names);

      names = names.Where(val => !string.IsNullOrEmpty(val)).ToArray();
      var batchSortArgs = new BatchSortArgs(names);
      SortingBatchDocument(this, batchSortArgs);
    }

    /// <summary>
    /// Returns false when no batch is open or the close was canceled. Otherwise it returns true,
    /// even when the close itself failed, because the Internal*Batch methods handle their own
    /// errors. OpenBatch passes openNext false because it opens the next batch itself.
    /// </summary>
    public bool CloseBatch(bool openNext = true)
    {
      if (_mailroomBatch == null)
      {
        return false;
      }

      if (!ExecuteCloseBatch())
      {
        return false;
      }

      if (openNext)
      {
        InternalCheckOpenBatch();
      }

      return true;
    }

    /// <summary>
    /// Saves the root folder, lets the host cancel or choose a mode, runs the interactive-closing
    /// script, and then dispatches on the mode. If the script throws, it is shown, and the mode is
    /// forced to Reject with the exception text as the reason.
    /// </summary>
    private bool ExecuteCloseBatch()
    {
      if (_mailroomBatch == null)
        return true;

      if (_mailroomBatch.XRootFolder.Modified)
      {
        _mailroomBatch.SaveXRootFolder(_mailroomBatch.XRootFolder);
      }

      var info = new OnCheckBatchCloseEventArgs {ClosingMode = CloseMode.Undefined};
      OnCheckBatchClose(this, info);
      if (info.Canceled)
      {
        InternalLog(LogLevels.logINFO_DETAILED, "BatchManagement.CloseBatch", "Closing batch was canceled.");
        return false;
      }

      //Because a close batch may happen in the context of another event, and may fail (as some 
      //validation scripts do), we must be sure a failure in it does not cause our seemingly 
      //recursive code (such as SuspendBatch in the context of an SHA event) to fire.
      string errorMessage = string.Empty;
      try
      {
        if (InteractiveClosingCanceled(info.ClosingMode))
        {
          return false;
        }
      }
      catch (Exception exc)
      {
        MessageBox.Show(exc.Message, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning);
        errorMessage = exc.Message;
        info.ClosingMode = CloseMode.Reject;
      }

      switch (info.ClosingMode)
      {
        case CloseMode.Close:
          InternalCloseBatch();
          break;
        case CloseMode.Suspend:
          InternalSuspendBatch(false);
          break;
        case CloseMode.Reject:
          InternalRejectBatch(errorMessage);
          break;
        default:
          InternalLog(LogLevels.logWARN, "BatchManagement.CloseBatch", "Batch was not closed, rejected or suspended!");
          break;
      }

      return true;
    }

    /// <summary>
    /// Status, log and OnBatchClose come first. The BatchClose script event runs inside a reporting
    /// bulk update, and document review is ended before the batch reject and the reporting close.
    /// On failure, review is ended only if that point was not yet reached, and the backend batch is
    /// closed as rejected with the exception text. The finally block always clears the batch and
    /// raises BatchClosed.
    /// </summary>
    private void InternalRejectBatch(string errorMessage = "")
    {
      SetStatusbarInfo(this, new SetStatusbarInfoEventArgs(BatchManagement_lng.Statusbar_RejectBatch));
      InternalLog(LogLevels.logINFO, "BatchManagement.InternalRejectBatch",
        BatchManagement_lng.Log_Info_RejectBatch + " " + errorMessage);
      OnBatchClose(this, new OnBatchCloseEventArgs(CloseMode.Reject));

      ModifiedInfo modInfo = null;
      bool batchHasBeenClosedByDorvolinBatchRelease = false;
      bool errorDuringClose = false;

      try
      {
        _reportingSession.StartBulkUpdate(ItemSource.Batch, false);
        // InternalSuspendBatch sets these two flags false on Windows shutdown to keep session
        // variables. A rejection always passes true.
        modMain.RaiseEventBatchClose(_cscProject, _mailroomBatch.XRootFolder, ref modInfo, true, true,
          CscBatchCloseMode.cscBatchCloseReject);
        _reportingSession.EndBulkUpdate(ItemSource.Batch, _mailroomBatch.XRootFolder, modInfo);
        if (_moduleType == ModuleType.DocumentReview)
        {
          ((DocumentReview)_reportingSession).EndDocumentReview(_mailroomBatch.XRootFolder);
        }
        // Marks that document review has already been ended, so the catch block does not end it a
        // second time.
        batchHasBeenClosedByDorvolinBatchRelease = true;
        _mailroomBatch.RejectBatch(_batchManager, modInfo, errorMessage);
        _reportingSession.CloseBatch(_mailroomBatch.XRootFolder,  BatchState.DS_REJECTED);
      }
      catch (Exception exc)
      {
        MessageBox.Show(exc.Message, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning);
        InternalLog(LogLevels.logERROR, "BatchManagement.InternalRejectBatch", exc.Message);
        errorDuringClose = true;
        if (!batchHasBeenClosedByDorvolinBatchRelease && _moduleType == ModuleType.DocumentReview)
        {
          ((DocumentReview)_reportingSession).EndDocumentReview(_mailroomBatch.XRootFolder);
        }
        _reportingSession.CloseBatch(_mailroomBatch.XRootFolder, BatchState.DS_REJECTED);
        _batchManager.BatchClose(_mailroomBatch.PartialBatchReleaseResolved, DorvolinDbState.DS_REJECTED, 0, exc.Message);
      }
      finally
      {
        InternalClearBatch();
        BatchClosed(this, new BatchClosedEventArgs(CloseMode.Reject, errorDuringClose));
      }
      InternalLog(LogLevels.logINFO, "BatchManagement.InternalRejectBatch", BatchManagement_lng.Log_Info_RejectBatch);
    }

    /// <summary>
    /// Follows the same sequence as InternalRejectBatch, but uses the suspend script mode and
    /// suspends the batch in the backend. If an error occurs, reporting records the batch as
    /// suspended while the backend closes it as rejected.
    /// </summary>
    private void InternalSuspendBatch(bool isWindowsShutdown)
    {
      SetStatusbarInfo(this, new SetStatusbarInfoEventArgs(BatchManagement_lng.Statusbar_SuspendBatch));
      InternalLog(LogLevels.logINFO, "BatchManagement.InternalSuspendBatch", BatchManagement_lng.Log_Info_SuspendBatch);
      OnBatchClose(this, new OnBatchCloseEventArgs(CloseMode.Suspend));

      ModifiedInfo modInfo = null;
      bool batchHasBeenClosedByDorvolinBatchRelease = false;
      bool errorDuringClose = false;
      bool clearedPersistSessionVar = true;

      // The suspend call below still runs in full. Only the two session-variable flags change.
      if (isWindowsShutdown)
      {
        // set the this flag to false, so we would keep the PersistSessionVar in the batch.
        // then when foldering is enabled and validation deletes a parent document the recognition 
        // can read its relationship from validation and send the documents to the right folders.
        clearedPersistSessionVar = false;
      }

      try
      {
        _reportingSession.StartBulkUpdate(ItemSource.Batch, false);
        modMain.RaiseEventBatchClose(_cscProject, _mailroomBatch.XRootFolder, ref modInfo, clearedPersistSessionVar, clearedPersistSessionVar,
          CscBatchCloseMode.cscBatchCloseSuspend);
        _reportingSession.EndBulkUpdate(ItemSource.Batch, _mailroomBatch.XRootFolder, modInfo);

        if (_moduleType == ModuleType.DocumentReview)
        {
          ((DocumentReview)_reportingSession).EndDocumentReview(_mailroomBatch.XRootFolder);
        }

        batchHasBeenClosedByDorvolinBatchRelease = true;
        _mailroomBatch.SuspendBatch(_batchManager, modInfo);
        _reportingSession.CloseBatch(_mailroomBatch.XRootFolder, BatchState.DS_SUSPENDED);
      }
      catch (Exception exc)
      {
        MessageBox.Show(exc.Message, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning);
        InternalLog(LogLevels.logERROR, "BatchManagement.InternalSuspendBatch", exc.Message);
        errorDuringClose = true;

        if (!batchHasBeenClosedByDorvolinBatchRelease && _moduleType == ModuleType.DocumentReview)
        {
          ((DocumentReview)_reportingSession).EndDocumentReview(_mailroomBatch.XRootFolder);
        }
        _reportingSession.CloseBatch(_mailroomBatch.XRootFolder, BatchState.DS_SUSPENDED);
        //Because this is a fatal error, we had better set the state to rejected in order to prevent a lock on
        //SisApp DorvolinLink (Refer to ticket 0017065).
        _batchManager.BatchClose(_mailroomBatch.PartialBatchReleaseResolved, DorvolinDbState.DS_REJECTED, 0, exc.Message);
      }
      finally
      {
        InternalClearBatch();
        BatchClosed(this, new BatchClosedEventArgs(CloseMode.Suspend, errorDuringClose));
      }
      InternalLog(LogLevels.logINFO, "BatchManagement.InternalSuspendBatch", BatchManagement_lng.Log_Info_SuspendBatch);
    }

    /// <summary>
    /// Follows the same sequence as InternalRejectBatch, using the plain close mode.
    /// MailroomBatch.CloseBatch reports through the rejected flag whether the batch ended as an
    /// error. That flag picks DS_ERROR or DS_CLOSED for reporting, and a caught exception reports
    /// DS_REJECTED.
    /// </summary>
    private void InternalCloseBatch()
    {
      SetStatusbarInfo(this, new SetStatusbarInfoEventArgs(BatchManagement_lng.Statusbar_CloseBatch));
      InternalLog(LogLevels.logINFO, "BatchManagement.InternalCloseBatch", BatchManagement_lng.Log_Info_CloseBatch);
      OnBatchClose(this, new OnBatchCloseEventArgs(CloseMode.Close));
      ModifiedInfo modInfo = null;
      bool batchHasBeenClosedByDorvolinBatchRelease = false;
      bool errorDuringClose = false;
      try
      {
        _reportingSession.StartBulkUpdate(ItemSource.Batch, false);
        modMain.RaiseEventBatchClose(_cscProject, _mailroomBatch.XRootFolder, ref modInfo, true, true,
          CscBatchCloseMode.cscBatchClose);
        _reportingSession.EndBulkUpdate(ItemSource.Batch, _mailroomBatch.XRootFolder, modInfo);

        if (_moduleType == ModuleType.DocumentReview)
        {
          ((DocumentReview)_reportingSession).EndDocumentReview(_mailroomBatch.XRootFolder);
        }

        batchHasBeenClosedByDorvolinBatchRelease = true;
        bool rejected = false;
        _mailroomBatch.CloseBatch(_batchManager, modInfo, ref rejected);
        _reportingSession.CloseBatch(_mailroomBatch.XRootFolder, rejected ? BatchState.DS_ERROR : BatchState.DS_CLOSED);
      }
      catch (Exception exc)
      {
        MessageBox.Show(exc.Message, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning);
        InternalLog(LogLevels.logERROR, "BatchManagement.InternalCloseBatch", exc.Message);
        errorDuringClose = true;

        if (!batchHasBeenClosedByDorvolinBatchRelease && _moduleType == ModuleType.DocumentReview)
        {
          ((DocumentReview)_reportingSession).EndDocumentReview(_mailroomBatch.XRootFolder);
        }

        _reportingSession.CloseBatch(_mailroomBatch.XRootFolder, BatchState.DS_REJECTED);
        _batchManager.BatchClose(_mailroomBatch.PartialBatchReleaseResolved, DorvolinDbState.DS_REJECTED, 0, exc.Message);
      }
      finally
      {
        InternalClearBatch();
        BatchClosed(this, new BatchClosedEventArgs(CloseMode.Close, errorDuringClose));
      }

      InternalLog(LogLevels.logINFO, "BatchManagement.InternalCloseBatch", BatchManagement_lng.Log_Info_CloseBatch);
    }

    /// <summary>
    /// Builds the backend's active batch into a MailroomBatch and checks and initializes it step by
    /// step. A failure before the reporting session opens is handled by
    /// InternalRejectBatchErrorCase, without the script close event. A failure in the BatchOpen
    /// script is handled by the full InternalRejectBatch. Each failure then schedules the next
    /// batch. A batch that passes either closes automatically or is handed to the user.
    /// </summary>
    private void InitBatch()
    {
      // Ends any logging left over from the previous batch before the new batch starts its own.
      BatchLogging.EndBatchLogging(_oem);

      if (_batchManager.ActiveBatch == null)
      {
        InternalClearBatch();
        return;
      }

      BlockUI(this, new EventArgs());
      SetWaitCursor(this, new EventArgs());

      InternalLog(LogLevels.logINFO_DETAILED, "BatchManagement.InitBatch", "Before creating MailroomBatch");

      // From here on _mailroomBatch is set, so every early return below ends through a path that
      // calls InternalClearBatch.
      _mailroomBatch = new MailroomBatch(_licenseProvider, _batchManager.ActiveBatch, MailroomBatch.eModuleType.Validation,
          false, _reportingSession);

      InternalLog(LogLevels.logINFO_DETAILED, "BatchManagement.InitBatch", "After creating MailroomBatch");

      string errMessage = string.Empty;
      if (!_mailroomBatch.CheckForSupportedEDocuments(ref errMessage))
      {
        errMessage = BatchManagement_lng.Message_ErrorLoadingBatch + Environment.NewLine + errMessage;
        MessageBox.Show(errMessage, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Error);

        InternalLog(LogLevels.logERROR, "BatchManagement.InitBatch", errMessage);
        InternalRejectBatchErrorCase(errMessage);
        InternalCheckOpenBatch();
        return;
      }

      SetApplicationTitle(this, new SetApplicationTitleEventArgs(_mailroomBatch.Name));
      _mailroomBatch.Log += _mailroomBatch_Log;

      // initialize log/error reporting
      BatchLogging.StartBatchLogging(Path.Combine(_mailroomBatch.BatchImagePath, "Log"), _mailroomBatch.Hex_ExternalBatchID,
        0, _oem);

      // initialize high availability
      ICaptureConfiguration captureConfiguration = CaptureBackend.Default.Configuration;
      HighAvailability.Initialize(captureConfiguration.ReliableFileSystem, captureConfiguration.MaxRetrySeconds,
        captureConfiguration.MillisecondsBetweenTries);
      // output HA status and settings to AC log file
      InternalLog(LogLevels.logINFO, "BatchManagement.InitBatch",
          string.Format("SupportHighAvailability = {0}", captureConfiguration.ReliableFileSystem));
      if (captureConfiguration.ReliableFileSystem)
      {
        InternalLog(LogLevels.logINFO, "BatchManagement.InitBatch",
            string.Format("MaxRetrySeconds = {0}", captureConfiguration.MaxRetrySeconds));
        InternalLog(LogLevels.logINFO, "BatchManagement.InitBatch",
            string.Format("MilliSecondsBetweenTries = {0}", captureConfiguration.MillisecondsBetweenTries));
      }

      // fire Log event
      InternalLog(LogLevels.logINFO, "BatchManagement.InitBatch",
        string.Format(BatchManagement_lng.Log_Info_BatchOpened, _mailroomBatch.Name, _oem.ProductName, _oem.ModuleName));
      InternalLog(LogLevels.logINFO, "BatchManagement.InitBatch",
        string.Format(BatchManagement_lng.Log_Info_PartialBatchRelease, _mailroomBatch.PartialBatchReleaseResolved));
      
      BatchInitialized(this, new EventArgs());

      //if this batch should not be reported at all, disable the reporting session
      if (_mailroomBatch.BatchMapping.CSS_SuppressReporting == true || _mailroomBatch.UseReportingForBatch == false)
      {
        _reportingSession.Disable();
      }
      else
      {
        // reporting must always be turned on as we have to process the validation outcome also for batches that 
        // were not closed by the validation module
        _reportingSession.Enable();
      }

      InternalLog(LogLevels.logINFO_DETAILED, "BatchManagement.InitBatch", string.Format(BatchManagement_lng.Log_Info_SuppressReporting, _mailroomBatch.BatchMapping.CSS_SuppressReporting));
      InternalLog(LogLevels.logINFO_DETAILED, "BatchManagement.InitBatch", string.Format(BatchManagement_lng.Log_Info_UseReportingForBatch, _mailroomBatch.UseReportingForBatch));

      SetStatusbarInfo(this, new SetStatusbarInfoEventArgs(BatchManagement_lng.StatusBar_LoadingProject));
      var loadProjectEventArgs = new OnLoadProjectEventArgs();
      OnLoadProject(this, loadProjectEventArgs);
      if (!loadProjectEventArgs.SuccessLoading)
      {
        InternalLog(LogLevels.logERROR, "BatchManagement.InitBatch", loadProjectEventArgs.ErrMessage);
        InternalRejectBatchErrorCase(loadProjectEventArgs.ErrMessage);
        InternalCheckOpenBatch();
        return;
      }

      _cscProject = loadProjectEventArgs.CscProject;

      InternalLog(LogLevels.logINFO, "BatchManagement.InitBatch", BatchManagement_lng.Log_Info_ProjectLoaded);

      // This case is only logged at error level. The batch still continues.
      if ((_mailroomBatch.PartialBatchReleaseResolved == true) && ((ICscProject)_mailroomBatch.CascadeProject).FolderingEnabled == true)
      {
        InternalLog(LogLevels.logERROR, "BatchManagement.InitBatch", BatchManagement_lng.Log_Warning_FolderingWithPartialBatchRelease);
      }

      // An expired license rejects the batch, with the localized license message as the reason.
      if (!CheckLicense())
      {
        InternalLog(LogLevels.logERROR, "BatchManagement.InitBatch",
          BatchManagement_lng.Log_Error_LoadingProjectFailedLicError);
        InternalRejectBatchErrorCase(BatchManagement_lng.Log_Error_BatchClosedLoadingProjectFailedLicError);
        InternalCheckOpenBatch();
        return;
      }

      SetStatusbarInfo(this, new SetStatusbarInfoEventArgs(string.Format(BatchManagement_lng.Statusbar_LoadingBatch, _mailroomBatch.Name)));

      errMessage = string.Empty;
      bool isSuccessful = _mailroomBatch.InitializeRootFolder(ref errMessage);
      if (_mailroomBatch.XFolderReInitialized)
      {
        InternalLog(LogLevels.logINFO, "BatchManagement.InitBatch", BatchManagement_lng.Log_Info_XFolderObjectReinitialized);
      }
      else
      {
        InternalLog(LogLevels.logINFO, "BatchManagement.InitBatch", string.Format(BatchManagement_lng.Log_Info_XFolderMappedWithAC, CaptureBackend.Default.CaptureInfo.AppTitle));
      }

      // A batch that initialized without error but has no documents is closed, not rejected, and
      // the script close event is skipped. InternalCloseBatchWithoutEventBatchClose does not clear
      // the batch, so the clear is done here.
      if (isSuccessful && _mailroomBatch.TotalACDocumentCount == 0)
      {
        string msg = BatchManagement_lng.Msg_Info_NoDocumentsToProcess;
        InternalLog(LogLevels.logINFO, "BatchManagement.InitBatch", msg);
        MessageBox.Show(msg, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information);
        InternalCloseBatchWithoutEventBatchClose(msg);
        InternalClearBatch();
        InternalCheckOpenBatch();
        return;
      }

      // Each structure check runs only if the one before it succeeded, and the first failure's
      // message is the one reported.
      if (isSuccessful)
      {
        isSuccessful = _mailroomBatch.Check_eDocuments(ref errMessage);
      }

      if (isSuccessful)
      {
        isSuccessful = _mailroomBatch.Check_TIF_PDF_Replaces(_oem.ProductName, ref errMessage);
      }

      if (!isSuccessful)
      {
        string msg = string.Format(BatchManagement_lng.Msg_Info_InvalidBatchStructure, errMessage);
        InternalLog(LogLevels.logERROR, "BatchManagement.InitBatch", msg);
        MessageBox.Show(msg, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning);
        InternalRejectBatchErrorCase(errMessage);
        InternalCheckOpenBatch();
        return;
      }
      
      // Resets the per-document statistics of the kind chosen by GetModuleStatistic for this
      // module type.
      _mailroomBatch.XRootFolder.ResetDocumentSessionStatistics(GetModuleStatistic());

      try
      {
        modMain.RaiseEventApplicationInitializeBatch(_cscProject, _mailroomBatch.XRootFolder);
      }
      catch (Exception exc)
      {
        MessageBox.Show(exc.Message, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning);
        InternalLog(LogLevels.logERROR, "BatchManagement.InitBatch", exc.Message);
        InternalRejectBatchErrorCase(exc.Message);
        InternalCheckOpenBatch();
        return;
      }

      var batchInfo = ActiveBatch.CreateBatchInfo();
      
      // The reporting session and document review open only after every rejection-by-error-case
      // path above. That way those paths never need to close them.
      _reportingSession.OpenBatch(_cscProject, _mailroomBatch.XRootFolder, batchInfo);

      if (_moduleType == ModuleType.DocumentReview)
      {
        ((DocumentReview)_reportingSession).StartDocumentReview(_mailroomBatch.XRootFolder);
      }

      try
      {
        ModifiedInfo modifiedInfo = null;
        modMain.RaiseEventBatchOpen(_cscProject, _mailroomBatch.XRootFolder, ref modifiedInfo, true, true);
        _mailroomBatch.AfterBatchRestructuring(modifiedInfo);
      }
      catch (Exception exc)
      {
        MessageBox.Show(exc.Message, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning);
        InternalLog(LogLevels.logERROR, "BatchManagement.InitBatch", exc.Message);
        // Uses the full reject here, because reporting and document review are now open, and this
        // path ends them.
        InternalRejectBatch(exc.Message);
        InternalCheckOpenBatch();
        return;
      }
      BatchOpen(this, new BatchOpenEventArgs(_mailroomBatch.XRootFolder));

      if (!_batchSettings.KeepBatchOpen)
      {
        var eventArgs = new OnAutomaticCheckBatchCanBeClosedEventArgs(false, false);
        OnAutomaticCheckBatchCanBeClosed(this, eventArgs);

        // Only a handler that asks for a close or a rejection moves the batch past the user.
        // Otherwise it falls through to the interactive path below.
        if (eventArgs.Close || eventArgs.Reject)
        {
          // The close or reject below runs only while closingAllowed stays true, and
          // InteractiveClosingCanceled returning true clears it.
          bool closingAllowed = true;
          CloseMode mode = eventArgs.Reject ? CloseMode.Reject : CloseMode.Close;
          errMessage = string.Empty;
          try
          {
            if (InteractiveClosingCanceled(mode))
            {
              closingAllowed = false;
            }
          }
          catch (Exception exc)
          {
            MessageBox.Show(exc.Message, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning);
            errMessage = exc.Message;
            eventArgs.Close = false;
            eventArgs.Reject = true;
          }

          if (closingAllowed)
          {
            if (eventArgs.Close)
            {
              InternalCloseBatch();
            }
            else if (eventArgs.Reject)
            {
              InternalRejectBatch(errMessage);
            }

            // Single-batch mode shuts down and passes the same event-args object along. Otherwise
            // the next open is scheduled without the BlockUI call that InternalCheckOpenBatch
            // makes.
            if (_batchSettings.JustRunOneBatch)
            {
              ShutDownModule(this, eventArgs);
            }
            else
            {
              // Activate timer for automatically openening the next batch.
              ActivateTimerBatchOpen();
            }

            return;
          }
        }
      }

      // Reached when the batch stays open for the user, whether KeepBatchOpen was set or the
      // automatic close was declined or canceled.
      BatchOpened(this, new EventArgs());

      InitUI(this, new EventArgs());
      SetStatusbarInfo(this, new SetStatusbarInfoEventArgs(string.Empty));
      SetDefaultCursor(this, new EventArgs());
    }

    /// <summary>
    /// Maps the mode to the script close mode and raises the interactive-closing script event. When
    /// the script cancels, its message is shown and true is returned. Undefined or any other mode
    /// throws ArgumentOutOfRangeException, which the calling paths catch and treat as a rejection.
    /// </summary>
    internal bool InteractiveClosingCanceled(CloseMode closeMode)
    {
      bool closingCanceled = false;
      string message = null;
      CscBatchCloseMode cscCloseMode;
      switch (closeMode)
      {
        case CloseMode.Close:
          cscCloseMode = CscBatchCloseMode.cscBatchClose;
          break;
        case CloseMode.Suspend:
          cscCloseMode = CscBatchCloseMode.cscBatchCloseSuspend;
          break;
        case CloseMode.Reject:
          cscCloseMode = CscBatchCloseMode.cscBatchCloseReject;
          break;
        default:
          throw new ArgumentOutOfRangeException("closeMode");
      }
      modMain.RaiseEventBatchInteractiveClosing(_cscProject, _mailroomBatch.XRootFolder,
        cscCloseMode, ref closingCanceled, ref message);

      if (closingCanceled)
      {
        MessageBox.Show(message, _oem.MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning);
      }

      return closingCanceled;
    }

    private void _mailroomBatch_Log(LogLevels etype, string strFunction, string strError, bool bShowOnUi)
    {
      InternalLog(etype, strFunction, strError, bShowOnUi);
    }

    /// <summary>
    /// Rejects a partly initialized batch through the backend alone. No script close event runs, no
    /// reporting session is closed, and BatchClosed is not raised. Only BatchClosedError tells the
    /// host.
    /// </summary>
    private void InternalRejectBatchErrorCase(string errMessage)
    {
      InternalLog(LogLevels.logINFO, "BatchManagement.InternalRejectBatchErrorCase",
        string.Format(BatchManagement_lng.Log_Info_RejectBatchErrorCase, errMessage));
      BatchClosedError(this, new EventArgs());

      MailroomBatch.RejectBatchErrorCase(_batchManager, _mailroomBatch.PartialBatchReleaseResolved, errMessage);

      InternalClearBatch();
    }

    private bool CheckLicense()
    {
      return !_oem.License.IsExpired(true);
    }

    /// <summary>
    /// Closes the backend batch as DS_CLOSED with the given message. No script close event runs and
    /// no reporting session is closed, and the batch is not cleared here.
    /// </summary>
    private void InternalCloseBatchWithoutEventBatchClose(string closeMessage)
    {
      SetStatusbarInfo(this, new SetStatusbarInfoEventArgs(BatchManagement_lng.Statusbar_CloseBatch));

      _batchManager.BatchClose(_mailroomBatch.PartialBatchReleaseResolved, DorvolinDbState.DS_CLOSED, 0, closeMessage);
    }

    /// <summary>
    /// Called after a batch ends. Single-batch mode shuts the module down. Otherwise the UI is
    /// blocked and an open is scheduled for a later tick.
    /// </summary>
    private void InternalCheckOpenBatch()
    {
      if (!_batchSettings.JustRunOneBatch)
      {
        BlockUI(this, new EventArgs());
        ActivateTimerBatchOpen();
      }
      else
      {
        ShutDownModule(this, new EventArgs());
      }
    }

    /// <summary>
    /// Unsubscribes from the batch log before disposing the batch. The UI is then reset and batch
    /// logging ended. When no batch is held, only the UI reset, the collection and the logging end
    /// run.
    /// </summary>
    private void InternalClearBatch()
    {
      if (_mailroomBatch != null)
      {
        _mailroomBatch.Log -= _mailroomBatch_Log;

        _mailroomBatch.Dispose();
        _mailroomBatch = null;
      }

      SetApplicationTitle(this, new SetApplicationTitleEventArgs(string.Empty));
      SetDefaultCursor(this, new EventArgs());
      SetStatusbarInfo(this, new SetStatusbarInfoEventArgs(BatchManagement_lng.StatusBar_Ready));
      InitUI(this, new EventArgs());

      GC.Collect();

      BatchLogging.EndBatchLogging(_oem);
    }

    /// <summary>
    /// Picks which per-module document statistics InitBatch resets. Any module type not listed gets
    /// cscOemNone.
    /// </summary>
    private CscXDocModuleStatistic GetModuleStatistic()
    {
      switch (_moduleType)
      {
        case ModuleType.Correction:
          return CscXDocModuleStatistic.cscOemCorrectionDocumentData;
        case ModuleType.DocumentReview:
          return CscXDocModuleStatistic.cscOemDocumentReviewData;
        case ModuleType.Validation:
          return CscXDocModuleStatistic.cscOemValidationDocumentData;
        case ModuleType.Verification:
          return CscXDocModuleStatistic.cscOemVerificationDocumentData;
        default:
          return CscXDocModuleStatistic.cscOemNone;
      }
    }

    /// <summary>
    /// Picks the per-module registry key passed to the selection dialog. Any module type not listed
    /// gets an empty string.
    /// </summary>
    private string GetRegRoot()
    {
      switch (_moduleType)
      {
        case ModuleType.DocumentReview:
          return @"SOFTWARE\Galtarix\Transformation\4.0\DocumentReview";
        case ModuleType.Correction:
          return @"SOFTWARE\Galtarix\Transformation\4.0\Correction";
        case ModuleType.Validation:
          return @"SOFTWARE\Galtarix\Transformation\4.0\Validation";
        case ModuleType.Verification:
          return @"SOFTWARE\Galtarix\Transformation\4.0\Verification";
        default:
          return string.Empty;
      }
    }

    #region Public Methods

    /// <summary>
    /// Stops both timers and sets the flag, so a tick that was already queued returns without
    /// opening anything.
    /// </summary>
    public void StopTimers()
    {
      _timerOpenBatch.Stop();
      _timerPolling.Stop();

      SetStatusbarInfo(this, new SetStatusbarInfoEventArgs(string.Empty));
      _timerStopped = true;
    }

    /// <summary>
    /// Clears the flag. When no batch is open, the UI is reset and polling may restart. The
    /// one-shot open timer is not restarted here.
    /// </summary>
    public void ReleaseTimers()
    {
      _timerStopped = false;

      if (_mailroomBatch == null)
      {
        InitUI(this, new EventArgs());
        ActivateTimerPolling();
      }
    }

    #endregion

    #region Timers

    /// <summary>
    /// Stops first so the timer fires only once. A tick that arrives while the timers are held does
    /// nothing.
    /// </summary>
    private void TimerOpenBatchOnTick(object sender, EventArgs eventArgs)
    {
      _timerOpenBatch.Stop();
      if (_timerStopped)
        return;

      InternalOpenNextBatch();
    }

    /// <summary>
    /// Returns whether polling started. It is false in single-batch mode and whenever automatic
    /// open or polling is switched off. InternalOpenNextBatch uses false to tell the user that no
    /// batch is waiting.
    /// </summary>
    private bool ActivateTimerPolling()
    {
      if (_batchSettings.JustRunOneBatch)
      {
        return false;
      }
      if (_batchSettings.AutomaticOpenNext && _batchSettings.PollToOpenBatch)
      {
        _remaingSeconds = _batchSettings.PollInterval;
        _timerPolling.Interval = 1000;
        _timerPolling.Start();
        return true;
      }

      return false;
    }

    /// <summary>
    /// Defers the open to a later timer tick on the message loop, so the current close or event
    /// handler has finished first. Single-batch mode shuts down instead.
    /// </summary>
    private void ActivateTimerBatchOpen()
    {
      if (_batchSettings.JustRunOneBatch)
      {
        ShutDownModule(this, new EventArgs());
        return;
      }
      
      if (_mailroomBatch != null)
      {
        // An AfterBatchClose event occured
        // do not endable the timer. This cases an OpenBatch called in AfterBatchOpen.
        // OpenBatch will fail since the previous bacht was not closed yet and close was rejected.
        return;
      }

      _timerOpenBatch.Interval = 100;
      _timerOpenBatch.Start();
    }

    /// <summary>
    /// Counts down once per second. For example, with PollInterval 30 the first tick shows 29, and
    /// the tick that reaches 0 stops polling, resets the status bar and schedules an open. A
    /// PollInterval of 0 or less opens after the first tick.
    /// </summary>
    private void TimerPollingOnTick(object sender, EventArgs eventArgs)
    {
      if (_timerStopped)
      {
        _timerPolling.Stop();
        return;
      }

      _remaingSeconds--;
      SetStatusbarInfo(this, new SetStatusbarInfoEventArgs(string.Format(BatchManagement_lng.Statusbar_Polling, _remaingSeconds)));

      if (_remaingSeconds <= 0)
      {
        _timerPolling.Stop();
        SetStatusbarInfo(this, new SetStatusbarInfoEventArgs(string.Empty));
        ActivateTimerBatchOpen();
      }
    }

    #endregion

    #region Logging

    /// <summary>
    /// Sends every message through the Log event. Messages from MailroomBatch are routed here by
    /// _mailroomBatch_Log while a batch is open.
    /// </summary>
    private void InternalLog(LogLevels logLevels, string methodName, string logMessage, bool bShowOnUi = false)
    {
      Log(this, new LogEventArgs(logLevels, methodName, logMessage, bShowOnUi));
    }

    #endregion
  }
}
