/*
 * Records one detected change: the class id and the action that applies to it.
 */
using System.Runtime.Serialization;

namespace Galtarix.CEBPM.Server.Repository.Connector
{
  [DataContract]
  internal class ClassDiffResult
  {
    internal ClassAction Action { get; set; }

    internal string ClassId { get; set; }
  }
}
