using System;
using System.Diagnostics;
using System.IO;
using System.ServiceModel;
using Galtarix.Server.Scheduler.Interface;
using Xunit;

namespace MailroomProcess.Tests
{
    public class MailroomProcessTests
    {
        [Fact]
        public void MailroomProcess_StartedAsTheSchedulerStartsIt_QuitsWhenItsSchedulerEnds()
        {
            string address = WorkerChannel.Address("net.pipe://localhost/Scheduler-" + Guid.NewGuid());
            string exe = Path.Combine(Path.GetDirectoryName(typeof(WorkerChannel).Assembly.Location), "MailroomProcess.exe");
            using (Process scheduler = Process.Start(new ProcessStartInfo("sleep", "3") { UseShellExecute = false }))
            using (Process worker = Process.Start(new ProcessStartInfo(exe, address + " ready-event") { UseShellExecute = false }))
            {
                try
                {
                    Assert.True(WorkerChannel.WaitForReady(null, worker, address, TimeSpan.FromSeconds(60)));
                    var factory = new ChannelFactory<IBatchProcessingProcess>(WorkerChannel.CreateBinding(new Uri(address)), new EndpointAddress(address));
                    factory.CreateChannel().InitializeProcess(new BatchProcessingInfo { SchedulerProcessID = scheduler.Id, BatchMode = BatchMode.Server1 });
                    factory.Abort();

                    Assert.True(worker.WaitForExit(60000));
                }
                finally
                {
                    if (!worker.HasExited)
                    {
                        worker.Kill();
                    }
                }
            }
        }
    }
}
