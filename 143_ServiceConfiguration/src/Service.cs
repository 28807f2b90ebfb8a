using System;
using System.ServiceProcess;
using System.Windows.Forms;

namespace ServiceConfiguration
{
	/// <summary>
	/// Stops and starts the server's services through the service control manager. Mono's
	/// ServiceController has none on Linux: each call throws NotImplementedException, which is
	/// shown, and the services are restarted by hand (mono-service).
	/// </summary>
	internal static class Service
	{
		private const string SchedulerServiceName = "Server Scheduler";

		private const string KblServiceName = "KBModule Service";

		private static readonly TimeSpan StatusTimeout = TimeSpan.FromMinutes(1);

		public static bool StopSchedulerService() => Control(SchedulerServiceName, ServiceControllerStatus.Stopped);

		public static bool StartSchedulerService() => Control(SchedulerServiceName, ServiceControllerStatus.Running);

		public static bool StopKblService() => Control(KblServiceName, ServiceControllerStatus.Stopped);

		public static bool StartKblService() => Control(KblServiceName, ServiceControllerStatus.Running);

		/// <summary>
		/// Brings the service into the status and waits for it; true when it got there.
		/// </summary>
		private static bool Control(string serviceName, ServiceControllerStatus status)
		{
			try
			{
				using (ServiceController controller = new ServiceController(serviceName))
				{
					if (controller.Status != status)
					{
						if (status == ServiceControllerStatus.Stopped)
						{
							controller.Stop();
						}
						else
						{
							controller.Start();
						}
						controller.WaitForStatus(status, StatusTimeout);
					}
					return true;
				}
			}
			catch (Exception ex)
			{
				MessageBox.Show($"{serviceName}: {ex.Message}", Oemization.Instance.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
				return false;
			}
		}
	}
}
