using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.IO;
using System.Linq;

using Galtarix.CEBPM.Server.Repository.Connector.Diagnostics;
using Galtarix.CEBPM.Server.Repository.ProjectManager;
using Galtarix.TransConf.Repository.Interface;
using Galtarix.Utils.Archive;
using ProjectStructure = Galtarix.CEBPM.Server.Repository.ProjectManager.ProjectStructure;
using ProgressChangedEventArgs = Galtarix.TransConf.Repository.Interface.ProgressChangedEventArgs;


namespace Galtarix.CEBPM.Server.Repository.Connector
{
   /// <summary>
   /// Collects the classification, extraction and table training-set files of a project and zips
   /// them with paths relative to the project folder.
   /// </summary>
   internal class TrainingSetArchiver
   {
      #region Const

      private static readonly Logger Log = Logger.GetTransConfLogger();

      private enum TrainingSetPurpose
      {
         Classification,
         Extraction,
         Table
      }

      #endregion

      #region Private variables
      private readonly ProjectStructure.TrainingSetPaths _trainingSets;
      private readonly FileInfo _projectFileInfo;
      private readonly ProjectType _projectType;

      private List<string> _fileList;

      #endregion

      #region Properties

      /// <summary>
      /// Training set of extraction is external (is not part of the project folder).
      /// </summary>
      public bool ExtractionTrainingSetIsExternal { get; }

      /// <summary>
      /// Training set of classification is external (is not part of the project folder).
      /// </summary>
      public bool ClassificationTrainingSetIsExternal { get; }

      /// <summary>
      /// Training set of tables is external (is not part of the project folder).
      /// </summary>
      public bool TableTrainingSetIsExternal { get; }

      /// <summary>
      /// If FileArchive is not null, then it contains the project ZIP file.
      /// </summary>
      public FileInfo FileArchive { get; private set; }

      /// <summary>
      /// Gets the path of the training set of classification.
      /// This path is relative to project file.
      /// </summary>
      public string ClassificationTrainingSetPath { get; private set; }

      /// <summary>
      /// Gets the path of the training set of extraction.
      /// This path is relative to project file.
      /// </summary>
      public string ExtractionTrainingSetPath { get; private set; }

      /// <summary>
      /// Gets the path of the training set of tables.
      /// This path is relative to project file.
      /// </summary>
      public string TableTrainingSetPath { get; private set; }

      /// <summary>
      /// Report progress to subscribers.
      /// Compression during <see cref="ArchiveTrainingSets"/> can take a while.
      /// </summary>
      public EventHandler<ProgressChangedEventArgs> ProgressChangedEvent { get; set; }

      #endregion

      /// <summary>
      /// The two-argument constructor leaves _projectType at its default value.
      /// </summary>
      public TrainingSetArchiver(ProjectStructure.TrainingSetPaths trainingSets, FileInfo projectFileInfo, ProjectType projectType) : this(trainingSets, projectFileInfo)
      {
         _projectType = projectType;
      }

      public TrainingSetArchiver(ProjectStructure.TrainingSetPaths trainingSets, FileInfo projectFileInfo)
      {
         _trainingSets = trainingSets;
         _projectFileInfo = projectFileInfo;

         ExtractionTrainingSetIsExternal = IsExternalDocSet(_trainingSets.RelativeExtractionTrainingSetPath);
         ClassificationTrainingSetIsExternal = IsExternalDocSet(_trainingSets.RelativeClassificationTrainingSetPath);
         TableTrainingSetIsExternal = IsExternalDocSet(_trainingSets.RelativeTableTrainingSetPath);

         _fileList = new List<string>();
      }

      /// <summary>
      /// Paths like "..\Sets" or "C:\Sets" are external; "Training\Sets" is not. relativePath must
      /// not be null, because StartsWith throws on null.
      /// </summary>
      private static bool IsExternalDocSet(string relativePath)
      {
         // Contains ".." or an absolute path.
         if (relativePath.StartsWith(".."))
            return true;

         if (Path.IsPathRooted(relativePath))
            return true;

         return false;
      }

      /// <summary>
      /// Creates an archive of the complete content of the training sets.
      /// </summary>
      /// <returns>Archive with the complete content of the training sets.</returns>
      public FileInfo ArchiveTrainingSets()
      {
         // Paths must be resolved first; the delete below and the Add*Files methods read them.
         DetectTrainingSetPaths();

         // For forms processing projects, an internal classification set is deleted from disk
         // before the files are collected.
         if (_projectType == ProjectType.FormsProcessingProject)
         {
            if ((!ClassificationTrainingSetIsExternal) && (!string.IsNullOrEmpty(ClassificationTrainingSetPath)))
            {
               // Remove classification folder from standard FPA
               Directory.Delete(ClassificationTrainingSetPath, true);
            }
         }

         _fileList = GetTrainingSetFileList();

         //Adding empty folder for sending up an empty external for support backward compatibilty
         _fileList.Add(GetDummyFolderForFileList(TrainingSetPurpose.Classification));
         _fileList.Add(GetDummyFolderForFileList(TrainingSetPurpose.Table));

         FileArchive = ZipTrainingSets(_fileList);
         return FileArchive;
      }

      /// <summary>
      /// Returns null for an empty list, otherwise a new temp file. ArchiveTrainingSets always adds
      /// two entries, so it never gets null.
      /// </summary>
      internal FileInfo ZipTrainingSets(List<string> fileList)
      {
         if (fileList.Count == 0)
            return null;

         // GetTempFileName creates an empty file under a unique name, which becomes the archive.
         var zipFile = new FileInfo(Path.GetTempFileName());

         var zipArchiver = ArchiverFactory.Create();

         zipArchiver.FileNotReadableEvent += OnFileReadError;
         zipArchiver.ProgressChangedEvent += OnProgressChangedProxy;

         // Entries are stored relative to the project directory.
         zipArchiver.CompressFiles(zipFile.FullName, fileList, _projectFileInfo.DirectoryName);

         return zipFile;
      }

      /// <summary>
      /// Copies Cancel back after the subscriber runs, so a handler can stop compression.
      /// </summary>
      private void OnProgressChangedProxy(object sender, Utils.Archive.ProgressChangedEventArgs e)
      {
         // With no subscriber, progress is dropped and Cancel is left unchanged.
         if (ProgressChangedEvent == null)
            return;

         var args = new ProgressChangedEventArgs(e.ProgressPercentage, e.Cancel);
         ProgressChangedEvent(this, args);
         e.Cancel = args.Cancel;
      }

      [ExcludeFromCodeCoverage] // Unable to test non-present file properly
      private static void OnFileReadError(object sender, FilenameEventArgs e)
      {
         Log.LogWarning("Could not read file: {0}", e.Filename);
      }

      /// <summary>
      /// Classification files are skipped for forms processing projects, and table files for
      /// document projects. Extraction files are always included.
      /// </summary>
      internal List<string> GetTrainingSetFileList()
      {
         var fileSearcher = new FileSearcher
         {
            SearchOption = SearchOption.AllDirectories,
            SearchPattern = "*.*"
         };

         var projectFiles = new List<string>();
         if (_projectType != ProjectType.FormsProcessingProject)
            AddClassificationFiles(projectFiles, fileSearcher);
         AddExtractionFiles(projectFiles, fileSearcher);
         if (_projectType != ProjectType.DocumentProject)
            AddTableFiles(projectFiles, fileSearcher);

         return projectFiles.ToList();
      }

      /// <summary>
      /// An external set contributes only a placeholder folder path inside the project directory,
      /// not its files.
      /// </summary>
      private void AddClassificationFiles(List<string> projectFiles, FileSearcher fileSearcher)
      {
         if (ClassificationTrainingSetIsExternal)
         {
            projectFiles.Add(GetDummyFolderForFileList(TrainingSetPurpose.Classification));
         }
         else
         {
            projectFiles.AddRange(fileSearcher.Collect(ClassificationTrainingSetPath));
         }
      }

      private void AddExtractionFiles(List<string> projectFiles, FileSearcher fileSearcher)
      {
         if (ExtractionTrainingSetIsExternal)
         {
            projectFiles.Add(GetDummyFolderForFileList(TrainingSetPurpose.Extraction));
         }
         else
         {
            projectFiles.AddRange(fileSearcher.Collect(ExtractionTrainingSetPath));
         }
      }

      private void AddTableFiles(List<string> projectFiles, FileSearcher fileSearcher)
      {
         if (TableTrainingSetIsExternal)
         {
            projectFiles.Add(GetDummyFolderForFileList(TrainingSetPurpose.Table));
         }
         else
         {
            projectFiles.AddRange(fileSearcher.Collect(TableTrainingSetPath));
         }
      }

      /// <summary>
      /// Placeholders are fixed names beside the project file, such as "ClassificationTraining";
      /// they need not exist on disk.
      /// </summary>
      private string GetDummyFolderForFileList(TrainingSetPurpose trainingSetPurpose)
         {
            switch (trainingSetPurpose)
            {
               case TrainingSetPurpose.Classification:
                  return Path.Combine(_projectFileInfo.DirectoryName, "ClassificationTraining");
               case TrainingSetPurpose.Extraction:
                  return Path.Combine(_projectFileInfo.DirectoryName, "ExtractionTraining");
               case TrainingSetPurpose.Table:
                  return Path.Combine(_projectFileInfo.DirectoryName, "TableTraining");
               default:
                  return string.Empty;
            }
         }

      internal void DetectTrainingSetPaths()
      {
         ExtractionTrainingSetPath = GetTrainingSetPath(_trainingSets.RelativeExtractionTrainingSetPath, _trainingSets.AbsoluteExtractionTrainingSetPath);
         ClassificationTrainingSetPath = GetTrainingSetPath(_trainingSets.RelativeClassificationTrainingSetPath, _trainingSets.AbsoluteClassificationTrainingSetPath);
         TableTrainingSetPath = GetTrainingSetPath(_trainingSets.RelativeTableTrainingSetPath, _trainingSets.AbsoluteTableTrainingSetPath);
      }

      /// <summary>
      /// The relative path, resolved against the project directory, wins over the absolute one. If
      /// neither directory exists, the result is empty. Path.Combine returns a rooted second
      /// argument unchanged.
      /// </summary>
      private string GetTrainingSetPath(string relativeTrainingSetPath, string absoluteTrainingSetPath)
      {
         var absolutePath = Path.Combine(_projectFileInfo.DirectoryName, relativeTrainingSetPath);
         var trainingSetPath = string.Empty;
         if (Directory.Exists(absolutePath))
         {
            trainingSetPath = absolutePath;
         }
         else if (Directory.Exists(absoluteTrainingSetPath))
         {
            trainingSetPath = absoluteTrainingSetPath;
         }
         return trainingSetPath;
      }
   }
}
