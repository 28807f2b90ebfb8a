using System;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceData
{
  /// <summary>
  ///   Identifies a serialized class
  /// </summary>
  [AttributeUsage(AttributeTargets.Class | AttributeTargets.Interface, AllowMultiple = false, Inherited = false)]
  internal sealed class ObjectTypeAttribute : Attribute, IObjectTypeAttribute
  {
    /// <summary>
    /// By default a marked type is included in every serialization scenario.
    /// </summary>
    public ObjectTypeAttribute()
    {
      Models = SerializationScenario.All;
    }

    /// <summary>
    ///   Identifies the models this type should be included in.
    /// </summary>
    public SerializationScenario Models { get; set; }
  }
}
