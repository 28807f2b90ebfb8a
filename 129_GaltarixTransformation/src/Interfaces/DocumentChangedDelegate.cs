/*
 * Callback signature passing the sender and the changed ADO.NET DataRow.
 */
using System.Data;

namespace Galtarix.Transformation.Interfaces
{
    public delegate void DocumentChangedDelegate(object sender, DataRow changedRow);
}
