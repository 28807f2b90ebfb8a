using System;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceData
{
  /// <summary>
  ///   Denotes a specific subtype.
  /// </summary>
  [AttributeUsage(AttributeTargets.Class | AttributeTargets.Interface, AllowMultiple = true, Inherited = false)]
  internal sealed class SubTypeAttribute : Attribute, IObjectTypeAttribute
  {
    /// <summary>
    /// By default the subtype is included in every serialization scenario.
    /// </summary>
    public SubTypeAttribute()
    {
      Models = SerializationScenario.All;
    }

    /// <summary>
    ///   Selects the subtype.
    /// </summary>
    public Type Type { get; set; }

    /// <summary>
    ///   Identifies the models this type should be included in.
    /// </summary>
    public SerializationScenario Models { get; set; }
  }
}
