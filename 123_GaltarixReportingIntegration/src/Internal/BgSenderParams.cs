/*
 * Holds a sender thread's slot index and the stop event that ends its loop.
 */
namespace Galtarix.Reporting.Integration.Internal
{
    class BgSenderParams
    {
        public int ThreadId { get; set; }
		public System.Threading.ManualResetEvent ResetEvent { get; set; }
    }
}
