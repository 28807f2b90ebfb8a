/*
 * Bit flags for choices after a file error, so several actions can be OR-combined.
 */
using System;

namespace Galtarix.Transformation
{
    [Flags]
    public enum FileErrorAction {
        /// <summary>
        /// Shifting gives 1, 2, 4, 8 and 16, one bit per member.
        /// </summary>
        IgnoreThisFile = 1,
        IgnoreAllFiles = IgnoreThisFile << 1,
        Retry = IgnoreAllFiles << 1,
        Cancel = Retry << 1,
        CleanupXDocuments = Cancel << 1
    }
}
