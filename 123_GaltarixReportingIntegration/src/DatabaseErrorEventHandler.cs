/*
 * Defines a void callback taking one DatabaseErrorEventArgs argument.
 */
namespace Galtarix.Reporting.Integration
{
    public delegate void DatabaseErrorEventHandler(DatabaseErrorEventArgs args);
}
