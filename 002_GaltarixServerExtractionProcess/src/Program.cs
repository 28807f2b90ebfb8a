/*
 * Hosts ExtractionProcessImpl on a WCF endpoint at the address given as the first argument, then
 * blocks until ServiceQuitSignal is set and closes the host. An optional second argument names an
 * existing event, which is set once the host is open.
 */
using System;
using System.Diagnostics;
using System.Net;
using System.ServiceModel;
using System.Threading;
using Galtarix.Server.Scheduler.Interface;
using System.Security.AccessControl;

namespace Galtarix.Server.ExtractionProcess
{
	internal static class Program
	{
		/// <summary>
		/// Auto-reset event that Main waits on. It is set by the orderly QuitProcess path or by an
		/// access failure below.
		/// </summary>
		public static readonly EventWaitHandle ServiceQuitSignal = new EventWaitHandle(false, EventResetMode.AutoReset);

		public static void Main(string[] args)
		{
			// Accepts a server certificate only when SslPolicyErrors is None.
			ServicePointManager.ServerCertificateValidationCallback += (object se, System.Security.Cryptography.X509Certificates.X509Certificate cert, System.Security.Cryptography.X509Certificates.X509Chain chain, System.Net.Security.SslPolicyErrors sslerror) => { return sslerror == System.Net.Security.SslPolicyErrors.None; };

			SchedulerLogger logger = SchedulerLogger.GetInstance();
			ServiceHost serviceHost = null;
			try
			{
				serviceHost = new ServiceHost(typeof(ExtractionProcessImpl));
				// A missing first argument throws here; the catch below logs it and the process
				// ends.
				Uri baseAddress = new Uri(args[0]);
				System.ServiceModel.Channels.Binding binding = WorkerChannel.CreateBinding(baseAddress);
				// An infinite receive timeout keeps an idle channel open between tasks.
				binding.ReceiveTimeout = TimeSpan.MaxValue;
				serviceHost.AddServiceEndpoint(typeof(IExtractionProcess), binding, baseAddress);
				serviceHost.Open();
				WorkerChannel.KeepNoSessionList(serviceHost);
				if (args.Length == 2)
				{
					try
					{
						// Setting the event requires Modify rights.
						EventWaitHandle eventWaitHandle = EventWaitHandle.OpenExisting(args[1], System.Security.AccessControl.EventWaitHandleRights.Modify);
						eventWaitHandle.Set();
					}
					catch (WaitHandleCannotBeOpenedException ex)
					{
						// A missing event is only logged, and the process keeps serving.
						logger.LogExtractionProcess(LogLevel.Warning, Process.GetCurrentProcess().Id, $"Extraction process is called with global mutex name \"{args[1]}\", but mutex is not created.\n{ex}");
					}
					catch (UnauthorizedAccessException ex)
					{
						logger.LogExtractionProcess(LogLevel.Error, Process.GetCurrentProcess().Id, $"Incorrect access rights to global mutex with the name \"{args[1]}\".\n{ex}");
						// Setting the quit signal makes WaitOne return at once, so the process
						// shuts down.
						ServiceQuitSignal.Set();
					}
				}
				ServiceQuitSignal.WaitOne();
			}
			catch (Exception ex)
			{
				Console.WriteLine(ex.Message);
				logger.LogExtractionProcess(LogLevel.Error, Process.GetCurrentProcess().Id, $"Error in Main:\n{ex.Message}");
				Exception innerException = ex.InnerException;
				while (innerException != null)
				{
					logger.LogExtractionProcess(LogLevel.Error, Process.GetCurrentProcess().Id, $"(next) inner exception:\n{innerException.Message}");
					innerException = innerException.InnerException;
				}
			}
			finally
			{
				Console.WriteLine("Terminating...");
				try
				{
					if (serviceHost != null)
					{
						// Waits up to one second for a graceful close, and aborts the host if
						// Close throws.
						serviceHost.Close(new TimeSpan(0, 0, 1));
					}
				}
				catch
				{
					if (serviceHost != null)
					{
						serviceHost.Abort();
					}
				}
			}
		}
	}
}
