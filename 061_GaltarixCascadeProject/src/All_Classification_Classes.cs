using System;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace Galtarix.Cascade.Project
{
  /// <summary>
  /// Contains methods to connect to the Cascade Server and other operations related to
  /// documents and batch classes.
  /// </summary>
  [ComImport]
  [Guid("6CF3213A-0E35-4584-98D0-8C6699B71D89")]
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [DefaultMember("Name")]
  [ClassInterface(ClassInterfaceType.None)]
  public partial class CscConnectionClass : ICscConnection, CscConnection
  {
    /// <summary>Closes the connection.</summary>
    /// <remarks>This method disconnects the connection.</remarks>
    [DispId(5)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void CloseConnection();

    /// <summary>Checks the connection to the Server.</summary>
    /// <returns>
    /// True if the connection is active. False if the connection is not active.
    /// </returns>
    [TypeLibFunc(TypeLibFuncFlags.FHidden)]
    [DispId(6)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool CheckConnection();

    /// <summary>
    /// Returns the error message from the last connection attempt, if there was an error.
    /// </summary>
    /// <returns>Last error message sent from the server.</returns>
    [DispId(7)]
    [TypeLibFunc(TypeLibFuncFlags.FHidden)]
    [return: MarshalAs(UnmanagedType.BStr)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern string GetLastError();

    /// <summary>
    /// Masks the password in a connection string.
    /// </summary>
    /// <param name="EncryptedPassword">
    /// An encrypted password associated with a connection to Cascade Server.
    /// </param>
    /// <param name="pConnectionString">
    /// The connection string to check for masking.
    /// </param>
    /// <returns>
    /// The masked connection string.
    /// </returns>
    [DispId(8)]
    [return: MarshalAs(UnmanagedType.BStr)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern string MaskConnectionString([In] [MarshalAs(UnmanagedType.BStr)] string EncryptedPassword, [In] [Out] [MarshalAs(UnmanagedType.BStr)] ref string pConnectionString);

    /// <summary>Clones a connection to the Cascade Server.</summary>
    /// <returns>
    /// The object as a CscConnection interface.
    /// </returns>
    [DispId(997)]
    [TypeLibFunc(TypeLibFuncFlags.FHidden)]
    [return: MarshalAs(UnmanagedType.Interface)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern CscConnection Clone();

    /// <summary>Copy from another connection to the Cascade Server.</summary>
    /// <param name="pOther">The connection to copy.</param>
    [DispId(998)]
    [TypeLibFunc(TypeLibFuncFlags.FHidden)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern void Copy([In] [MarshalAs(UnmanagedType.Interface)] CscConnection pOther);

    /// <summary>Determine whether two connections are identical.</summary>
    /// <param name="pOther">The connection to test.</param>
    /// <returns>Returns TRUE if the connections are identical, otherwise returns FALSE.</returns>
    [TypeLibFunc(TypeLibFuncFlags.FHidden)]
    [DispId(999)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool Equals([In] [MarshalAs(UnmanagedType.Interface)] CscConnection pOther);
  }

  /// <summary>
  /// Runtime-callable wrapper for a COM coclass; every member is an extern dispatch call, so the
  /// DispId values, not the declaration order, must keep matching the type library.
  /// </summary>
  [ComImport]
  [TypeLibType(TypeLibTypeFlags.FCanCreate)]
  [ClassInterface(ClassInterfaceType.None)]
  [Guid("4AC74720-73A2-4D5A-BA92-A5EE6500E850")]
  public partial class CscClassificationOnlineLearningClass : ICscClassificationOnlineLearning, CscClassificationOnlineLearning
  {
    /// <summary>
    /// Does incremental training of the top level layout classifier.
    /// </summary>
    /// <param name="pTrainset">A CscTrainingSet object.</param>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(5)]
    public virtual extern void IncrementalTrainTopLevelLayoutClassifier([In] [MarshalAs(UnmanagedType.Interface)] CscTrainingSet pTrainset);

    /// <summary>
    /// Gets whether the online learning feature is active or not.
    /// </summary>
    [MethodImpl(MethodImplOptions.InternalCall)]
    [DispId(7)]
    public virtual extern bool IsActive();

    /// <summary>
    /// Gets whether the online learning feature is setup to use the dynamic classifiers in the Cascade Server process.
    /// </summary>
    [DispId(8)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern bool IsUseDynamicClassifiersInServerActive();

    /// <summary>
    /// Gets the highest generation number available in the online learning path.
    /// </summary>
    /// <returns>
    /// The highest generation number present in the online learning path.
    /// </returns>
    [DispId(9)]
    [MethodImpl(MethodImplOptions.InternalCall)]
    public virtual extern int GetHighestGenerationFromOLPath();
  }

  /// <summary>
  /// Hidden from the type library browser but still marshalled as a 32-bit integer, so the explicit
  /// values are part of the contract with the server and must not change.
  /// </summary>
  [TypeLibType(TypeLibTypeFlags.FHidden)]
  public enum CscClassDepth
  {
    /// <summary>
    /// Zero is the default of an unset field, so an unset depth means all of the class.
    /// </summary>
    All = 0,
    ClassOnly = 1,
    PropertiesOnly = 2,
  }

  /// <summary>
  /// Indicates where the class should be loaded from - the project path, the latest
  /// generation from the OL path, or possibly using the cached classifier from OL path.
  /// </summary>
  public enum CscClassifierLoadLocation
  {
    /// <summary>
    /// The members carry no explicit values, so they take 0, 1 and 2 in declaration order;
    /// inserting or reordering a member changes the number sent to the server.
    /// </summary>
    FromProjectPath,
    /// <summary>
    /// The name indicates a return to the project path when the online learning path holds no
    /// usable generation; the shown code does not enforce this.
    /// </summary>
    FromOLPathWithFallback,
    /// <summary>
    /// The name indicates no return to the project path, so a caller must be ready for a load
    /// failure when no generation exists.
    /// </summary>
    FromOLPathWithoutFallback,
    // Further names that callers use.
    CSCLOADCLASSIFIERLOCATION_PRODUCTION = FromProjectPath,
    oclLocateInTmp = 3
  }

  /// <summary>Specifies how color images are to be treated.</summary>
  public enum CscColorImageTreatment
  {
    /// <summary>Convert to black and white.</summary>
    CscCITBinarize,
    /// <summary>Process as an image.</summary>
    CscCITProcess,
    /// <summary>Ignore color images.</summary>
    CscCITIgnore,
  }

  /// <summary>Specifies the fill style of a combo box.</summary>
  public enum CscComboboxFillStyle
  {
    /// <summary>
    /// These implicit values 0 to 2 are passed across the interop boundary, so the order must stay
    /// fixed.
    /// </summary>
    CscComboboxFillStyleFixedList,
    /// <summary>
    /// The name indicates a list filled at run time by a script instead of a fixed list.
    /// </summary>
    CscComboboxFillStyleFillInScript,
    CscComboboxFillStyleDictionary,
    // Further names that callers use.
    cscComboboxFillStyleFixed = CscComboboxFillStyleFixedList,
    cscComboboxFillStyleScript = CscComboboxFillStyleFillInScript
  }

  /// <summary>
  /// Indicates how to compare the field's result string with the Results String property defined
  /// for the field or domain.
  /// </summary>
  public enum CscComparative
  {
    /// <summary>
    /// The result string must be exactly the same as the base string.
    /// </summary>
    CscComparativeExactly,
    /// <summary>
    /// The result string must be less than the base string based on string comparison order.
    /// </summary>
    CscComparativeAtMost,
    /// <summary>
    /// The result string must be greater than the base string based on string comparison order.
    /// </summary>
    CscComparativeAtLeast,
    // Further names that callers use.
    cscEqualTo = CscComparativeExactly,
    cscGreaterThanOrEqualTo = CscComparativeAtLeast,
    cscLessThanOrEqualTo = CscComparativeAtMost,
    CscComparative_Exact = CscComparativeExactly,
    CscComparative_MostLikely = CscComparativeAtMost,
    CscComparative_LeastLikely = CscComparativeAtLeast
  }
}
