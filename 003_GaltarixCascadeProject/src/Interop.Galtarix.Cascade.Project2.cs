/*
 * Declares delegate types for two rotation events; each passes a document, page number and
 * rotation value, plus a ref flag the handler may set.
 */
namespace Galtarix.Cascade.Project
{
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;

  /// <summary>
  /// vbRotatedOnDisk is passed by reference, so the code raising the event reads whatever value the
  /// handler leaves in it.
  /// </summary>
  [ComVisible(false)]
  public delegate void _ICscProjectEvents_XDocRotatedEventHandler([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, int PageNr, CscXDocRotationTypeEnum RotationType, ref bool vbRotatedOnDisk);

  /// <summary>
  /// Same shape as the delegate above, but its ref flag is bCancel.
  /// </summary>
  [ComVisible(false)]
  public delegate void _ICscScriptProjectEvents_XDocRotatedEventHandler([MarshalAs(UnmanagedType.Interface)] CscXDocument pXDoc, int PageNr, CscXDocRotationTypeEnum Rotation, ref bool bCancel);
}
