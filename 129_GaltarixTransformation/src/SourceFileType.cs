/*
 * Combinable flags for source file kinds; None (0) means no kind set.
 */
using System;

namespace Galtarix.Transformation
{
    [Flags]
    public enum SourceFileType
    {
        None = 0,
        Image = 1,
        Pdf = 2,
        Textfile = 4
    }
}
