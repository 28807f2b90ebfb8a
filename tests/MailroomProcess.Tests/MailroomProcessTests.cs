/*
 * Starts MailroomProcess.exe as a separate worker on a fresh named-pipe address, waits until it is
 * ready, talks to it over a WCF channel through IBatchProcessingProcess and checks how it ends.
 * The three tests cover three endings: the worker ends when the scheduler process whose id it was
 * given ends; it ends on QuitProcess while its capture-host login is being retried; and it exits
 * with code 0 when the capture host's registry key is missing. Each test kills any worker still
 * running in its finally block, so a failed assertion leaves no process behind.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.ServiceModel;
using System.Threading;
using Galtarix.Server.Scheduler.Interface;
using Microsoft.Win32;
using Xunit;

namespace MailroomProcess.Tests
{
    public class MailroomProcessTests
    {
        [Fact]
        public void MailroomProcess_StartedAsTheSchedulerStartsIt_QuitsWhenItsSchedulerEnds()
        {
            // A new GUID in the pipe name keeps each test's address apart from other tests and
            // runs, and the same address goes both to the worker's command line and to this test's
            // channel.
            string address = WorkerChannel.Address("net.pipe://localhost/Scheduler-" + Guid.NewGuid());
            // The worker's executable is looked up in the folder of the assembly that holds
            // WorkerChannel, the test's output folder.
            string exe = Path.Combine(Path.GetDirectoryName(typeof(WorkerChannel).Assembly.Location), "MailroomProcess.exe");
            // The scheduler runs until the test ends it, after the worker has taken its process id.
            using (Process scheduler = Process.Start(new ProcessStartInfo("sleep", "600") { UseShellExecute = false }))
            using (Process worker = Process.Start(new ProcessStartInfo(exe, address + " ready-event") { UseShellExecute = false }))
            {
                try
                {
                    // The channel is opened only after the worker reports ready; false means it
                    // did not within 60 seconds.
                    Assert.True(WorkerChannel.WaitForReady(null, worker, address, TimeSpan.FromSeconds(60)));
                    var factory = new ChannelFactory<IBatchProcessingProcess>(WorkerChannel.CreateBinding(new Uri(address)), new EndpointAddress(address));
                    // Mono's net.tcp channel waits for the worker's answer without end: after a minute without one the
                    // channel is aborted, which ends the call.
                    using (new Timer(state => factory.Abort(), null, TimeSpan.FromMinutes(1), Timeout.InfiniteTimeSpan))
                        factory.CreateChannel().InitializeProcess(new BatchProcessingInfo { SchedulerProcessID = scheduler.Id, BatchMode = BatchMode.Server1 });
                    // Abort drops the channel at once, without a closing exchange with the worker.
                    factory.Abort();
                    scheduler.Kill();

                    // The worker gets 60 seconds to notice the scheduler's end and exit;
                    // WaitForExit returns false if it is still running then.
                    Assert.True(worker.WaitForExit(60000));
                }
                finally
                {
                    // Kill throws on a process that has already exited, so each process is checked
                    // first.
                    if (!worker.HasExited)
                    {
                        worker.Kill();
                    }
                    if (!scheduler.HasExited)
                    {
                        scheduler.Kill();
                    }
                }
            }
        }

        [Fact]
        public void MailroomProcess_QuitWhileItsLoginToTheCaptureHostIsRetried_EndsTheProcess()
        {
            string address = WorkerChannel.Address("net.pipe://localhost/Scheduler-" + Guid.NewGuid());
            string exe = Path.Combine(Path.GetDirectoryName(typeof(WorkerChannel).Assembly.Location), "MailroomProcess.exe");
            // The capture host's local path is missing, so the worker's login fails and is retried until the quit.
            using (RegistryKey key = Registry.LocalMachine.CreateSubKey(@"SOFTWARE\Galtarix Image Products\Ascent Capture\3.0"))
            {
                // LocalPath names a new folder under the temp path that is never created, so the
                // path is in the registry but not on disk.
                key.SetValue("LocalPath", Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N")));
                key.SetValue("CurrentVersion", "10.2");
                key.SetValue("AppTitle", "Galtarix Capture 10.2");
            }
            using (Process worker = Process.Start(new ProcessStartInfo(exe, address + " ready-event") { UseShellExecute = false }))
            {
                try
                {
                    Assert.True(WorkerChannel.WaitForReady(null, worker, address, TimeSpan.FromSeconds(60)));
                    var factory = new ChannelFactory<IBatchProcessingProcess>(WorkerChannel.CreateBinding(new Uri(address)), new EndpointAddress(address));
                    IBatchProcessingProcess process = factory.CreateChannel();
                    using (new Timer(state => factory.Abort(), null, TimeSpan.FromMinutes(1), Timeout.InfiniteTimeSpan))
                    {
                        // The scheduler id is this test process's own id, which stays alive for
                        // the whole test, so only QuitProcess can end the worker.
                        process.InitializeProcess(new BatchProcessingInfo { SchedulerProcessID = Process.GetCurrentProcess().Id, BatchMode = BatchMode.Server1 });
                        // The batch start is where the worker's login fails and is retried;
                        // QuitProcess has to end it during that retry.
                        process.StartProcessNextBatch();
                        process.QuitProcess();
                    }
                    factory.Abort();

                    Assert.True(worker.WaitForExit(60000));
                }
                finally
                {
                    if (!worker.HasExited)
                    {
                        worker.Kill();
                    }
                    // The whole vendor key written above is removed, so later tests in the same
                    // registry don't see this capture host's values.
                    Registry.LocalMachine.DeleteSubKeyTree(@"SOFTWARE\Galtarix Image Products");
                }
            }
        }

        [Fact]
        public void MailroomProcess_WhoseCaptureHostIsNotInstalled_EndsWithoutAnUnhandledError()
        {
            string address = WorkerChannel.Address("net.pipe://localhost/Scheduler-" + Guid.NewGuid());
            string exe = Path.Combine(Path.GetDirectoryName(typeof(WorkerChannel).Assembly.Location), "MailroomProcess.exe");
            // The worker reads an empty machine registry, so the capture host's key is missing and the worker cannot
            // create its mailroom.
            var start = new ProcessStartInfo(exe, address + " ready-event") { UseShellExecute = false };
            // The variable is set only in the worker's environment, so the worker reads a new,
            // empty registry while the test's own registry stays as it is.
            start.EnvironmentVariables["MONO_REGISTRY_PATH"] = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"));
            using (Process worker = Process.Start(start))
            {
                try
                {
                    Assert.True(WorkerChannel.WaitForReady(null, worker, address, TimeSpan.FromSeconds(60)));
                    var factory = new ChannelFactory<IBatchProcessingProcess>(WorkerChannel.CreateBinding(new Uri(address)), new EndpointAddress(address));
                    IBatchProcessingProcess process = factory.CreateChannel();
                    process.InitializeProcess(new BatchProcessingInfo { SchedulerProcessID = Process.GetCurrentProcess().Id, BatchMode = BatchMode.Server1 });
                    process.StartProcessNextBatch();
                    factory.Abort();

                    // The scheduler sees the process end and starts another; an unhandled error would end it with 1.
                    Assert.True(worker.WaitForExit(60000));
                    Assert.Equal(0, worker.ExitCode);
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
