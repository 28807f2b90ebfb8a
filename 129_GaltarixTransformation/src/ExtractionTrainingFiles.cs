using System;
using System.IO;

namespace Galtarix.Transformation
{
    /// <summary>
    /// The extraction training conflicts and errors of a document's file: the conflict file beside it
    /// ("a.xdc" has "a.conflict.xml", the XML of its conflict list) and its error file ("a.err"), each
    /// read once or again when forced. Setting the conflicts writes the conflict file, or deletes it when
    /// no conflict is left; the text shown of the conflicts is in synch with them until they change.
    /// </summary>
    public class ExtractionTrainingFiles
    {
        private readonly Func<string> _documentFilename;
        private readonly Action<string> _changed;
        private string _conflictsFile;
        private string _conflicts = string.Empty;
        private string _errors;

        /// <param name="documentFilename">The document's file with its full path.</param>
        /// <param name="changed">Told the name of the document's property that changed (where the document tells of its changes).</param>
        public ExtractionTrainingFiles(Func<string> documentFilename, Action<string> changed)
        {
            _documentFilename = documentFilename;
            _changed = changed;
        }

        public string ConflictFilename => Path.ChangeExtension(_documentFilename(), "conflict.xml");

        public string ErrorFilename => Path.ChangeExtension(_documentFilename(), "err");

        public string ConflictsFile
        {
            get { return _conflictsFile ?? string.Empty; }
            set
            {
                _conflictsFile = value ?? string.Empty;
                if (_conflictsFile.Length == 0)
                {
                    File.Delete(ConflictFilename);
                }
                else
                {
                    File.WriteAllText(ConflictFilename, _conflictsFile);
                }

                ConflictInSynch = false;
                _changed?.Invoke("HasExtractionTrainingConflict");
            }
        }

        public string Conflicts
        {
            get { return _conflicts; }
            set
            {
                _conflicts = value ?? string.Empty;
                ConflictInSynch = true;
                _changed?.Invoke("ExtractionTrainingConflicts");
            }
        }

        public bool ConflictInSynch { get; private set; }

        public bool HasConflict => !string.IsNullOrEmpty(ConflictsFile);

        public string Errors => _errors ?? string.Empty;

        public void ReadConflictFile(bool forceRead)
        {
            if (_conflictsFile != null && !forceRead)
            {
                return;
            }

            var conflictsFile = File.Exists(ConflictFilename) ? File.ReadAllText(ConflictFilename) : string.Empty;
            if (conflictsFile != _conflictsFile)
            {
                _conflictsFile = conflictsFile;
                ConflictInSynch = false;
                _changed?.Invoke("HasExtractionTrainingConflict");
            }
        }

        public void ReadErrorFile(bool forceRead)
        {
            if (_errors == null || forceRead)
            {
                _errors = File.Exists(ErrorFilename) ? File.ReadAllText(ErrorFilename) : string.Empty;
                _changed?.Invoke("ExtractionTrainingErrors");
            }
        }

        /// <summary>Deletes the conflict and error files, as before the documents are trained again.</summary>
        public void ClearConflictsAndErrors()
        {
            ConflictsFile = string.Empty;
            Conflicts = string.Empty;
            File.Delete(ErrorFilename);
            ReadErrorFile(true);
        }
    }
}
