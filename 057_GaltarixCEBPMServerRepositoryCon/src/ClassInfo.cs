/*
 * Holds one class's id, name and parent id as a read-only record whose private fields are its
 * serialized data members.
 */
using System.Runtime.Serialization;

namespace Galtarix.CEBPM.Server.Repository.Connector
{
  [DataContract]
  internal sealed class ClassInfo
  {
    [DataMember(Name = "Id")]
    private readonly string _id;
    [DataMember(Name = "Name")]
    private readonly string _name;
    [DataMember(Name = "Parent")]
    private readonly string _parent;

    /// <summary>
    /// Parent is null for a type that has no parent document type.
    /// </summary>
    internal ClassInfo(string id, string name, string parent)
    {
      this._id = id;
      this._name = name;
      this._parent = parent;
    }

    internal string Id => this._id;

    internal string Name => this._name;

    internal string Parent => this._parent;
  }
}
