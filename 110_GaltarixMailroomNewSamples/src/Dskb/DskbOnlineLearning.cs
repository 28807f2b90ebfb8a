/*
 * Trains per-class knowledge bases from processed documents during a batch and writes them back to
 * disk when the batch ends. InitBatch stores the project and resets the generation state.
 * ProcessDoc takes a write lock on the project's online learning folder when it does not already
 * hold one, and picks a "Gen<n>" folder at that point. It then trains each trainable locator of
 * the document's class against a knowledge base cached per class and locator. DeinitBatch also
 * takes a read lock, saves and replaces every cached knowledge base, clears the cache and releases
 * both locks; ReleaseLockFiles drops whatever locks are still held.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Reflection;
using System.Globalization;
using System.IO;

using Galtarix.Cascade.XDoc;
using Galtarix.Cascade.Project;
using Galtarix.Cascade.Extensions;
using Galtarix.Cascade.LineItemMatchingLocator;
using Galtarix.Cascade.UnstructuredExtractionLoc;
using Galtarix.Mailroom.ClientLogic.NewSamples;
using Galtarix.Mailroom.NewSamples.NewSamples;
using Galtarix.Mailroom.Logger;
using Galtarix.Transformation.Shared;
using CscXDocument = Galtarix.Cascade.XDoc.CscXDocument;

namespace Galtarix.Mailroom.NewSamples.Dskb
{
  public class DskbOnlineLearning
  {
    public const string DSKB_PREFIX = "DSKB";
    /// <summary>
    /// Prefix of generation folder names; GetDskbPaths parses the number after the first three
    /// characters, which matches this prefix's length.
    /// </summary>
    public const string GEN_PREFIX = "Gen";

    public delegate void ProcessDocExecutedHandler(CscXDocument xDocument);

    public event ProcessDocExecutedHandler ProcessDocExecuted;
    /// <summary>
    /// XValue removed from every document at the start of ProcessDoc, before ProcessDocExecuted
    /// subscribers see the document.
    /// </summary>
    private const string FOX_TRAINING_GUID = "KTM_TRAINING_GUID";

    /// <summary>
    /// Cache of opened knowledge bases keyed "class.locator"; LoadDskb fills it and
    /// SaveDynamicSpecificKnowledgeBases saves and empties it.
    /// </summary>
    private readonly Dictionary<string, CscKnowledgeBaseInfo> _dskbs = new Dictionary<string, CscKnowledgeBaseInfo>();
    /// <summary>
    /// Generation folder and number chosen by RequestWriteLock; InitBatch resets them to empty and
    /// zero until the next lock is taken.
    /// </summary>
    private string _dskbGenPath;
    private readonly Locker _locker;
    private readonly Action<LogLevels, string, string> _logAction;
    private int _dskbGen;
    private CscProject _project;
    /// <summary>
    /// Per class name cache of locator-to-field mappings; InitBatch does not reset it, so entries
    /// stay across batches.
    /// </summary>
    private readonly Dictionary<string,Dictionary<LocatorNameInfo, string>> _allLocatorFieldNameMappings = new Dictionary<string,Dictionary<LocatorNameInfo,string>>();

    public DskbOnlineLearning(Action<LogLevels, string, string> logFunc, TerminateWaitingSignal terminateWaitingSignal)
    {
      _locker = new Locker(DSKB_PREFIX, terminateWaitingSignal);
      // The handler reads _logAction only when it runs, so assigning the field after subscribing
      // is enough.
      _locker.DirectoryLockedEvent += delegate(object sender, DirectoryLockedEventArgs args)
                                        {
                                          _logAction(LogLevels.logDEBUG, "DskbOnlineLearning", string.Format(OnlineLearningManager_lng.DirectoryIsLocked, args.Path));
                                        };
      // A null log function becomes a no-op so every call site can log without checking.
      _logAction = logFunc ?? ((type, s, arg3) => { });
    }

    /// <summary>
    /// Must run before ProcessDoc or DeinitBatch, since both dereference _project.
    /// </summary>
    public void InitBatch(CscProject project)
    {
      _project = project;
      _dskbGenPath = string.Empty;
      _dskbGen = 0;
    }

    /// <summary>
    /// No write lock means nothing was trained this batch, so there is nothing to save and the
    /// result is true. Otherwise a read lock is added for the save; if it cannot be obtained, the
    /// write lock is released and an exception is thrown. A save error is logged and returns false,
    /// and both locks are released in every case.
    /// </summary>
    public bool DeinitBatch()
    {
      if (!_locker.HasWriteLock())
      {
        return true;
      }

      _locker.GetReadLock(_project.OLPath);
      if (!_locker.HasReadLock())
      {
        _locker.ReleaseWriteLock();
        throw new Exception(string.Format(OnlineLearningManager_lng.CouldNotLockDirectory, _project.OLPath));
      }
      
      try
      {
        SaveDynamicSpecificKnowledgeBases();
      }
      catch (Exception e)
      {
        _logAction(LogLevels.logERROR, MethodInfo.GetCurrentMethod().Name, string.Format(OnlineLearningManager_lng.ErrorClosingDB, e.Message));
        
        return false;
      }
      finally
      {
        _locker.ReleaseReadLock();
        _locker.ReleaseWriteLock();
      }

      return true;
    }

    public void ReleaseLockFiles()
    {
      if (_locker.HasWriteLock())
      {
        _locker.ReleaseWriteLock();
      }

      if (_locker.HasReadLock())
      {
        _locker.ReleaseReadLock();
      }
    }

    internal bool IsActive()
    {
      // Online learning counts as active only when it is enabled overall and at least one of the
      // specific or generic modes is on.
      return _project.OLEnabled && (_project.OLSpecificEnabled || _project.OLGenericEnabled);
    }

    /// <summary>
    /// Returns Ok when at least one locator learned from the document and Ignore otherwise; in the
    /// Ignore case it also increments DocsNotNeeded if some non-unstructured locator's Train
    /// returned false.
    /// </summary>
    public ProcessResult ProcessDoc(CscXDocument xDocument, OnlineLearningInfoDto onlineLearningInfoDto, INewSamplesManager newSamplesManager, OnlineLearningProcessingResult processingResult)
    {
      var result = ProcessResult.Ignore;
      if (xDocument.XValues.get_ItemExists(FOX_TRAINING_GUID))
      {
        xDocument.XValues.Delete(FOX_TRAINING_GUID);
      }

      if (ProcessDocExecuted != null)
      {
        ProcessDocExecuted(xDocument);
      }

      // Unclassified documents return before any lock is taken.
      if (string.IsNullOrEmpty(xDocument.ExtractionClass))
      {
        return ProcessResult.Ignore;
      }

      if (!_locker.HasWriteLock())
      {
        RequestWriteLock();
      }

      var cscClass = (CscClass) _project.get_ClassByName(xDocument.ExtractionClass);
      var oneLearningForDocumentSucceeded = false;
      var locatorDidNotTrainBecauseOfSuppressedField = false;

      var numOfLocators = cscClass.Locators.Count;
      // Class IDs that have already produced a sample for this document, so
      // AddSpecificExtractionSample runs at most once per class.
      var trainedClassIDs = new Queue<int>();

      for (var nLocatorNo = 0; nLocatorNo < numOfLocators; nLocatorNo++)
      {
        var cscLocatorDef = cscClass.Locators[nLocatorNo];

        var classDef = cscClass;
        
        // A derived locator without its own method or script event is looked up by the same name
        // in each parent class in turn. If the root is passed without finding one, classDef
        // becomes null and the locator is skipped.
        while ((cscLocatorDef.LocatorMethod == null) && (!cscLocatorDef.FireScriptEvent) && (cscLocatorDef.Derived))
        {
          classDef = classDef.ParentClass;

          if (classDef == null)
          {
            break;
          }

          cscLocatorDef = classDef.Locators.get_ItemByName(cscLocatorDef.Name);
        }

        if (classDef != null)
        {
          var trainableExtractionMethod = cscLocatorDef.LocatorMethod as ICscTrainableExtractionMethod;
          if (trainableExtractionMethod != null && trainableExtractionMethod.SupportKnowledgeBases(CscKnowledgeBaseAlgo.CKBA_FOX4))
          {
            if (trainableExtractionMethod.SupportOnlineLearning() || trainableExtractionMethod.Name == "UnstructuredExtraction")
            {
              var trainClassDef = !trainedClassIDs.Contains(classDef.ClassID);
              var onlineLearningSucceeded = false;
              
              if (trainableExtractionMethod.Name == "UnstructuredExtraction")
              {
                // UnstructuredExtraction does no training itself; it is skipped for a class
                // already sampled, and counts as success only when its locator collects documents.
                if (!trainClassDef)
                {
                  continue;
                }

                var unstructuredExtractionLocator = trainableExtractionMethod as CscUnstructuredExtractionLocator;
                if (unstructuredExtractionLocator != null && unstructuredExtractionLocator.CollectDocuments)
                {
                  onlineLearningSucceeded = true;
                }
              }
              else
              {
                onlineLearningSucceeded = Train(xDocument, classDef, cscLocatorDef, trainableExtractionMethod);

                if (!onlineLearningSucceeded)
                {
                  // Train returns false for fully suppressed fields, but also after a logged
                  // training error or when the document was not used, so this flag covers all
                  // those cases.
                  locatorDidNotTrainBecauseOfSuppressedField = true;
                }
              }
              
              // Example: a class with trainable locators A and B that both succeed. A enqueues the
              // class ID and adds one sample; B finds the ID already queued, adds no sample, but
              // still marks the document as learned. A locator resolved from a parent class adds
              // the sample under the parent's name.
              if (trainClassDef && onlineLearningSucceeded)
              {
                trainedClassIDs.Enqueue(classDef.ClassID);
                newSamplesManager.AddSpecificExtractionSample(xDocument, classDef.Name, onlineLearningInfoDto, processingResult);
              }

              if (onlineLearningSucceeded)
              {
                oneLearningForDocumentSucceeded = true;
              }
            }
          }
        }
      }

      if (oneLearningForDocumentSucceeded)
      {
        result = ProcessResult.Ok;
      }
      else if (locatorDidNotTrainBecauseOfSuppressedField)
      {
        ++processingResult.DocsNotNeeded;
      }

      return result;
    }

    /// <summary>
    /// The file name is fixed as "DSKB.kbi", "DSKB.kbo" or "DSKB.kba" for three method names, but
    /// only if that file already exists in the folder. In every other case it is the locator name
    /// plus the method's default extension. Returns null for methods without FOX4 support.
    /// </summary>
    private CscKnowledgeBaseInfo LoadDskb(string path, string classname, string locatorName, ICscTrainableExtractionMethod trainableExtractionMethod)
    {
      string filename = string.Empty;
      string key = classname + "." + locatorName;
      if (trainableExtractionMethod.SupportKnowledgeBases(CscKnowledgeBaseAlgo.CKBA_FOX4))
      {
        switch (trainableExtractionMethod.Name)
        {
          case "GerDates":
            if (File.Exists(Path.Combine(path, "DSKB.kbi")))
            {
              filename = "DSKB.kbi";
            }
            break;

          case "GerOrder":
            if (File.Exists(Path.Combine(path, "DSKB.kbo")))
            {
              filename = "DSKB.kbo";
            }
            break;

          case "GerAmounts":
            if (File.Exists(Path.Combine(path, "DSKB.kba")))
            {
              filename = "DSKB.kba";
            }
            break;
        }

        if (filename == string.Empty)
        {
          filename = locatorName + "." + trainableExtractionMethod.DefaultKBFileExtension;
        }
      }
      else
      {
        return null;
      }

      // A cached entry is returned as is, so the file name chosen above only matters on the first
      // load for this key.
      if (_dskbs.ContainsKey(key))
      {
        return _dskbs[key];
      }

      var dskb = LoadDskb2(path, filename, trainableExtractionMethod);
      // Failed loads are not cached, so the next call tries again.
      if (dskb != null)
      {
        _dskbs[key] = dskb;
      }

      return dskb;
    }

    /// <summary>
    /// Loads an existing file; if loading fails, the file is deleted, a warning is logged and an
    /// empty knowledge base with the same name replaces it. For a missing file the folder must
    /// exist, or null is returned. Training is started on every returned instance, and any other
    /// exception gives null.
    /// </summary>
    private CscKnowledgeBaseInfo LoadDskb2(string pathname, string filename, ICscExtractionMethod extractionMethod)
    {
      try
      {
        string fullName = Path.Combine(pathname, filename);

        var dskb = new CscKnowledgeBaseInfoClass {ExtractionMethod = extractionMethod};
        if (File.Exists(fullName))
        {
          try
          {
            dskb.Load(fullName);
            // FileName is what SaveDynamicSpecificKnowledgeBases later writes to.
            dskb.FileName = fullName;
          }
          catch (System.Exception)
          {
            File.Delete(fullName);
            _logAction(LogLevels.logWARNING, "LoadDSKB2", string.Format(OnlineLearningManager_lng.CorruptKB, fullName));
            dskb = new CscKnowledgeBaseInfoClass {ExtractionMethod = extractionMethod};
            InitDSKB(dskb, filename, fullName);
          }
        }
        else
        {
          if (!PathChecker.AssertDirectoryExists(_logAction, pathname, "LoadDSKB2"))
          {
            return null;
          }
          InitDSKB(dskb, filename, fullName);
        }
        dskb.StartTraining(CscKnowledgeBaseAlgo.CKBA_FOX4);
        return dskb;
      } catch (Exception)
      {
        return null;
      }
    }

    private void InitDSKB(CscKnowledgeBaseInfo dskb, string filename, string fullname)
    {
      dskb.Name = filename;
      dskb.Description = "Dynamically created by Online Learning";
      dskb.Owner = "";
      // License holds the creation time, formatted with the "G" pattern of the current culture.
      dskb.License = DateTime.Now.ToString("G");
      dskb.FileName = fullname;
    }

    private void SaveDynamicSpecificKnowledgeBases()
    {
      var oldDskbs = new List<string>();
      foreach (var key in _dskbs.Keys)
      {
        if (key != null)
        {
          var dskb = _dskbs[key];
          oldDskbs.Add(dskb.FileName);
          dskb.StopTraining();
          dskb.Save(dskb.FileName + "_tmp");
        }
      }

      foreach (string oldDskb in oldDskbs)
      {
        File.Delete(oldDskb);
        File.Move(oldDskb + "_tmp", oldDskb);
      }
      _logAction(LogLevels.logDEBUG, MethodInfo.GetCurrentMethod().Name, string.Format(OnlineLearningManager_lng.SavedKB, oldDskbs.Count));
      _dskbs.Clear();
    }

    /// <summary>
    /// Trains into &lt;generation folder&gt;/&lt;class name&gt;, creating the folder if needed.
    /// Folder or load failures throw out of ProcessDoc, while training errors are logged and give
    /// false. The result is true only when TrainDocument reports the document as used.
    /// </summary>
    private bool Train(CscXDocument xDoc, CscClass cscClassDef, ICscLocatorDef cscLocatorDef, ICscTrainableExtractionMethod trainableExtractionMethod)
    {
      // The result starts as true, meaning "suppressed"; false means "train".
      bool result = true;
      string path = _dskbGenPath + System.IO.Path.DirectorySeparatorChar + cscClassDef.Name;
      if (!CheckPath(path, true, "TrainKB"))
      {
        throw new Exception(String.Format(OnlineLearningManager_lng.CouldNotAccessDirectory, path));
      }

      var dskb = LoadDskb(path, cscClassDef.Name, cscLocatorDef.Name, trainableExtractionMethod);
      if (dskb == null)
      {
        throw new Exception(String.Format(OnlineLearningManager_lng.CouldNotLoadDSKB, System.IO.Path.Combine(_dskbGenPath, cscClassDef.Name)));
      }

      try
      {
        var locatorFieldNameMappings = GetLocatorFieldNameMappingsForClass(cscClassDef);
        var xDocField = TrainingFieldGenerator.CreateTrainingData(cscLocatorDef, cscClassDef, (Galtarix.Cascade.XDoc.ICscXDocument)xDoc, locatorFieldNameMappings);

        //Split logic into two parts, so every root field has its chance to make a decision whether or not
        //the whole root field (with all subfields) goes into training. 
        //  OR every subfield makes a decision whether or not a this particular INSTANCE of the subfield 
        //  (i.e. in this document) goes into training
        if (xDocField.SuppressTraining)
        {
          // Example: a suppressed root with subfields [suppressed, not suppressed] becomes false
          // and trains. A suppressed root with no subfields stays true and returns false without
          // training.
          for (int nCurrSubField = 0; nCurrSubField <= xDocField.SubFields.Count - 1; nCurrSubField++)
          {
            var currSubField = xDocField.SubFields.get_ItemByIndex(nCurrSubField);

            // If at least one subfield is not suppressed, we put it into training
            if (!currSubField.SuppressTraining)
            {
              result = false;
            }
          }
        }
        else
        {
          // Put it into training
          result = false;
        }

        if (!result)
        {
          var locatorTrainingInfo = dskb.TrainDocument((Galtarix.Cascade.XDoc.CscXDocument)xDoc, xDocField, CscSpecificTrainingMode.Exact);
          return locatorTrainingInfo.UsedInTraining;
        }
      }
      catch (System.Exception e)
      {
        _logAction(LogLevels.logERROR, MethodInfo.GetCurrentMethod().Name, string.Format(OnlineLearningManager_lng.ErrorTrainingFailed, xDoc.FileName, e.Message));
      }

      return false;
    }

    /// <summary>
    /// Returns true if the folder exists, or if bCreate is set and creating it succeeds; a creation
    /// error is logged under sFunctionname.
    /// </summary>
    private bool CheckPath(string sPathname, bool bCreate, string sFunctionname)
    {
      if (Directory.Exists(sPathname))
      {
        return true;
      }

      if (!bCreate)
      {
        return false;
      }

      try
      {
        Directory.CreateDirectory(sPathname);
      }
      catch (System.Exception e)
      {
        _logAction(LogLevels.logERROR, sFunctionname, e.Message);
        return false;
      }
      return true;
    }
    
    private Dictionary<LocatorNameInfo, string> GetLocatorFieldNameMappingsForClass(CscClass cscClass)
    {
      // Building the mappings once per class name avoids rebuilding them for every locator and
      // document.
      if (_allLocatorFieldNameMappings.ContainsKey(cscClass.Name))
      {
        return _allLocatorFieldNameMappings[cscClass.Name];
      }
      
      var locatorFieldMappings = cscClass.CreateTrainableLocatorNameInfoToFieldNameMappings();
      _allLocatorFieldNameMappings.Add(cscClass.Name, locatorFieldMappings);
      return locatorFieldMappings;
    }

    /// <summary>
    /// Each step throws on failure: the online learning folder must exist, the write lock must be
    /// acquired, and a generation folder must be available. The project's generation and the chosen
    /// generation are then logged.
    /// </summary>
    private void RequestWriteLock()
    {
      if (_locker.HasWriteLock())
      {
        return;
      }

      if (!PathChecker.AssertDirectoryExists(_logAction, _project.OLPath, "CheckDSKBPaths"))
      {
        throw new Exception(String.Format(OnlineLearningManager_lng.CouldNotAccessDirectory, _project.OLPath));
      }

      _locker.GetWriteLock(_project.OLPath);
      if (!_locker.HasWriteLock())
      {
        throw new Exception(String.Format(OnlineLearningManager_lng.CouldNotLockDirectory, _project.OLPath));
      }

      if (!GetDskbPaths(_project.OLPath, out _dskbGen, out _dskbGenPath))
      {
        throw new Exception(String.Format(OnlineLearningManager_lng.CouldNotGetGeneration, _project.OLPath));
      }
      _logAction(LogLevels.logDEBUG, "RequestWriteLock", string.Format(OnlineLearningManager_lng.GenInfo, _project.OLGeneration.ToString(CultureInfo.InvariantCulture), _dskbGen.ToString(CultureInfo.InvariantCulture)));
    }

    /// <summary>
    /// Takes the highest numeric suffix among the "Gen" folders and ignores names that do not
    /// parse. If that is not above the project's generation, the project's generation plus one is
    /// used. Example: with Gen3, Gen7 and GenX and a project generation of 7, Gen8 is chosen; with
    /// a project generation of 5, Gen7 is reused.
    /// </summary>
    private bool GetDskbPaths(string dskbBasePath, out int dskbGen, out string dskbGenPath)
    {
      var maxKbGen = 0;
      foreach (var genDirectory in Directory.GetDirectories(dskbBasePath, "Gen*.*"))
      {
        int lastKbGen;
        if (int.TryParse(Path.GetFileName(genDirectory).Substring(3), out lastKbGen))
        {
          if (lastKbGen > maxKbGen)
          {
            maxKbGen = lastKbGen;
          }
        }
      }

      if (maxKbGen <= _project.OLGeneration)
      {
        maxKbGen = _project.OLGeneration + 1;
      }

      dskbGen = maxKbGen;
      dskbGenPath = dskbBasePath + System.IO.Path.DirectorySeparatorChar + GEN_PREFIX + maxKbGen;

      // Returns the result of PathChecker.AssertDirectoryExists for the chosen folder; both out
      // values are already set either way.
      return PathChecker.AssertDirectoryExists(_logAction, dskbGenPath, "GetDSKBPaths");
    }
  }
}
