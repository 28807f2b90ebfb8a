/*
 * Wraps a sequence as a read-only collection that can be counted, indexed and enumerated. The
 * entities are copied into a list once, so later changes to the source are not seen.
 */
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using Galtarix.CEBPM.DataLayer.Api;

namespace Galtarix.TaldeRo.CaptureDataMigration.SourceData
{
  internal class ReadOnlyCollection<TW> : Galtarix.CEBPM.DataLayer.Api.IReadOnlyCollection<TW>
  {
    private readonly IList<TW> _wrappers = new List<TW>();

    public ReadOnlyCollection(IEnumerable<TW> entities)
    {
      // ToList takes the snapshot and replaces the list from the field initializer.
      this._wrappers = entities.ToList();
    }

    public int Count
    {
      get { return _wrappers.Count; }
    }

    public IEnumerator<TW> GetEnumerator()
    {
      return _wrappers.GetEnumerator();
    }

    IEnumerator IEnumerable.GetEnumerator()
    {
      return GetEnumerator();
    }

    /// <summary>
    /// Each read builds a new empty instance.
    /// </summary>
    internal static ReadOnlyCollection<TW> Empty
    {
      get
      {
        return new ReadOnlyCollection<TW>(Enumerable.Empty<TW>());
      }
    }

    public TW this[int index]
    {
      get { return _wrappers[index]; }
    }
  }
}
