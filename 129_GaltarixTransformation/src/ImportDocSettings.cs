/*
 * Carries import options (recursion, import mode and an optional source file type), which are set
 * only by a constructor and readable only inside the assembly.
 */
namespace Galtarix.Transformation
{
    public class ImportDocSettings
    {
        internal bool Recursive { get; private set; }

        internal ImportMode ImportMode { get; private set; }

        internal SourceFileType SourceType { get; private set; }

        /// <summary>
        /// Leaves SourceType at its default value.
        /// </summary>
        public ImportDocSettings(bool recursive, ImportMode importMode)
        {
            this.ImportMode = importMode;
            this.Recursive = recursive;
        }

        public ImportDocSettings(bool recursive, ImportMode importMode, SourceFileType sourceFileType)
        {
            this.ImportMode = importMode;
            this.Recursive = recursive;
            this.SourceType = sourceFileType;
        }
    }


}
