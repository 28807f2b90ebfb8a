using System;
using System.Diagnostics;

namespace FoX.QUANODOR
{
    public partial class Hosts
    {
        /// <summary>
        /// Measures one host: its ping time in ms, or, when it does not answer, its error message
        /// and the dead flag.
        /// </summary>
        private static void PingThread(object host)
        {
            Host h = (Host)host;
            try
            {
                Stopwatch watch = Stopwatch.StartNew();
                h.GetProxy().Ping();
                h.SetPing((int)watch.ElapsedMilliseconds);
            }
            catch (System.Threading.ThreadAbortException)
            {
                // out of the ping time: the host stays unmeasured
            }
            catch (Exception ex)
            {
                h.SetErrorMessage(ex.Message);
                h.Demote();
            }
        }
    }
}
