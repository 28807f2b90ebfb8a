using System;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceData
{
  /// <summary>
  ///   Identifies a serializable member.
  /// </summary>
  [AttributeUsage(AttributeTargets.Method | AttributeTargets.Property | AttributeTargets.Field, AllowMultiple = false,
  Inherited = true)]
  internal sealed class ObjectTypeMemberAttribute : Attribute
  {
    /// <summary>
    ///   Indicates if the member should be deserialized to an empty object.
    /// </summary>
    public bool EmptyDoc { get; set; }

    /// <summary>
    ///   Indicates if the member should be deserialized as a reference.
    /// </summary>
    public bool AsReferance { get; set; }

    /// <summary>
    /// Members are ordered by this value before field numbers are assigned, so raising it moves a
    /// member after the others.
    /// </summary>
    private int _version = 1;

    /// <summary>
    ///   Version of object.
    /// </summary>
    public int Version
    {
      get { return _version; }
      set { _version = value; }
    }
  }
}
