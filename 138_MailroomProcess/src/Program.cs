/*
 * Hosts one BatchProcessingProcessImpl behind a WCF endpoint at the address in args[0], then sets
 * the named event in args[1] so the launcher knows it can connect. The main thread then blocks on
 * ServiceQuitSignal until QuitProcess, a failed mailroom setup or an access error sets it. On the
 * way out the host gets one second to close and is aborted if closing throws.
 */
using System;
using System.Threading;
using System.ServiceModel;
using System.Security.AccessControl;
using Galtarix.Server.Scheduler.Interface;

namespace MailroomProcess
{
    internal class Program
    {
        /// <summary>
        /// Auto-reset, so each Set releases the single WaitOne in Main once.
        /// </summary>
        public static readonly EventWaitHandle ServiceQuitSignal = new EventWaitHandle(false, EventResetMode.AutoReset, null);

        private static void Main(String[] args)
        {
            SchedulerLogger logger = SchedulerLogger.GetInstance();
            int pid = System.Diagnostics.Process.GetCurrentProcess().Id;

            ServiceHost host = null;

            try
            {
                // use a WCF named pipe binding
                host = new ServiceHost(typeof(BatchProcessingProcessImpl));

                // Too few arguments throw here or at args[1], and the outer catch logs it before
                // shutdown.
                Uri addressNP = new Uri(args[0]);
                System.ServiceModel.Channels.Binding NP4Binding = WorkerChannel.CreateBinding(addressNP);
                // The 24-hour receive timeout lets the session stay idle between scheduler calls
                // without faulting.
                NP4Binding.ReceiveTimeout = new TimeSpan(24, 0, 0);  
                // Timeout for pending messages!
                host.AddServiceEndpoint(typeof(IBatchProcessingProcess), NP4Binding, addressNP);

                host.Open();
                WorkerChannel.KeepNoSessionList(host);

                try
                {
                    // Modify access is enough to call Set on the event.
                    EventWaitHandle readyToConnectSignal = EventWaitHandle.OpenExisting(args[1], EventWaitHandleRights.Modify);
                    readyToConnectSignal.Set();
                }
                catch (WaitHandleCannotBeOpenedException we)
                {
                    // A missing event only logs a warning; the process still runs and waits for
                    // calls.
                    logger.LogExtractionProcess(LogLevel.Warning, pid, String.Format("Mailroom process is called with global mutex name \"{0}\", but mutex is not created.\n{1}", args[1], we));
                }
                catch (UnauthorizedAccessException ue)
                {
                    logger.LogExtractionProcess(LogLevel.Error, pid, String.Format("Incorrect access rights to global mutex with the name \"{0}\".\n{1}", args[1], ue));
                    // Without access the launcher is never signalled, so the process quits at
                    // once.
                    ServiceQuitSignal.Set();
                }

                // Wait for a signal to quit
                ServiceQuitSignal.WaitOne();
                
            }
            catch (Exception e)
            {
                Console.WriteLine(e.Message);
                logger.LogMailroomProcess(LogLevel.Error, pid, "Error in Main: " + e.Message);
                // Each inner exception is logged in turn, outermost first.
                for (Exception ex = e.InnerException; ex != null; ex = ex.InnerException)
                {
                    logger.LogMailroomProcess(LogLevel.Error, pid, String.Format("(next) inner exception:\n{0}", ex.Message));
                }
            }
            finally
            {
                Console.WriteLine("Terminating...");
                try
                {
                    if (host != null)
                    {
                        host.Close(new TimeSpan(0, 0, 1));
                    }
                }
                catch
                {
                    if (host != null)
                    {
                        // Abort drops the channels at once when a graceful Close fails.
                        host.Abort();
                    }
                }
            }
        }
    }
}
