/*
 * Holds two case-insensitive maps from string to bool that record activity variant validity and
 * verification states. A bag is either built empty and already loaded, or built from base64 text.
 * That text is decoded through DocumentTypeSerializer the first time either map is read or set,
 * under a lock. After decoding, the text is dropped. Cloning an unloaded bag copies only its text,
 * and comparing two bags forces both to load.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceData
{
  /// <summary>
  /// The marker uses the default Models of All; SerializationModels registers this type in the
  /// document type model.
  /// </summary>
  [ObjectType]
  internal class PropertyBag
  {
    /// <summary>
    /// Guards the one-time decode in EnsureLoaded, so two threads never decode the same bag at
    /// once.
    /// </summary>
    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private readonly object _deserializeLock = new object();

    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private string _serializedData;

    public PropertyBag()
    {
      _loaded = true;
    }

    public PropertyBag(string serialaziedData)
    {
      // Nothing is decoded here; the first access to either map property calls EnsureLoaded.
      _serializedData = serialaziedData;
      _loaded = false;
    }

    [ObjectTypeMember]
    public IDictionary<string, bool> ActivityVariantValidityStates
    {
      get
      {
        EnsureLoaded();
        return _activityVariantValidityStates;
      }
      set
      {
        // Loading before the assignment matters: otherwise a later first access would decode the
        // text and overwrite the value set here.
        EnsureLoaded();
        _activityVariantValidityStates = value;
      }
    }

    [ObjectTypeMember]
    public IDictionary<string, bool> ActivityVariantVerificationStates
    {
      get
      {
        EnsureLoaded();
        return _activityVariantVerificationStates;
      }
      set
      {
        EnsureLoaded();
        _activityVariantVerificationStates = value;
      }
    }

    public bool IsDeserialized
    {
      get { return _loaded; }
    }

    public string SerializedData
    {
      get { return _serializedData; }
    }

    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private IDictionary<string, bool> _activityVariantValidityStates =
      new Dictionary<string, bool>(StringComparer.InvariantCultureIgnoreCase);

    [DebuggerBrowsable(DebuggerBrowsableState.Never)]
    private IDictionary<string, bool> _activityVariantVerificationStates =
      new Dictionary<string, bool>(StringComparer.InvariantCultureIgnoreCase);

    private bool _loaded;

    public PropertyBag Clone()
    {
      // An unloaded bag is cloned by sharing its base64 text, so the clone decodes on its own when
      // first used.
      if (!_loaded) return new PropertyBag(_serializedData);

      var clone = new PropertyBag();

      // Entries are copied into the clone's own maps, so changing one bag leaves the other
      // unchanged.
      foreach (var item in _activityVariantValidityStates)
        clone._activityVariantValidityStates.Add(item.Key, item.Value);

      foreach (var item in _activityVariantVerificationStates)
        clone._activityVariantVerificationStates.Add(item.Key, item.Value);

      return clone;
    }

    internal bool Equals(PropertyBag bag)
    {
      if (bag == null) return false;

      // Goes through the loading properties, so comparing decodes both bags. SequenceEqual
      // compares the entries pairwise in enumeration order.
      return ActivityVariantValidityStates.SequenceEqual(bag.ActivityVariantValidityStates)
             && ActivityVariantVerificationStates.SequenceEqual(bag.ActivityVariantVerificationStates);
    }

    private void EnsureLoaded()
    {
      if (_loaded) return;

      lock (_deserializeLock)
      {
        // Checked again inside the lock because another thread may have finished loading while
        // this one waited.
        if (_loaded) return;

        PropertyBag bag;

        using (var stream = new MemoryStream(Convert.FromBase64String(_serializedData)))
        {
          stream.Seek(0, SeekOrigin.Begin);
          // The target is a new bag made with the parameterless constructor, which is already
          // marked loaded, so reading its fields below does not trigger another decode.
          bag = DocumentTypeSerializer.Deserialize<PropertyBag>(new PropertyBag(), stream);
        }

        // If decoding returns null, the maps keep their empty case-insensitive defaults.
        if (bag != null)
        {
          _activityVariantValidityStates = bag._activityVariantValidityStates;
          _activityVariantVerificationStates = bag.ActivityVariantVerificationStates;
        }

        // Once loaded, SerializedData returns null and Clone copies the maps instead.
        _serializedData = null;
        _loaded = true;
      }
    }

    /// <summary>
    /// Unlike the lazy constructor, this decodes at once and returns the decoded bag itself.
    /// </summary>
    public static PropertyBag Deserialize(string base64PropertyBag)
    {
      using (var stream = new MemoryStream(Convert.FromBase64String(base64PropertyBag)))
      {
        stream.Seek(0, SeekOrigin.Begin);
        return DocumentTypeSerializer.Deserialize<PropertyBag>(new PropertyBag(), stream);
      }
    }
  }
}
