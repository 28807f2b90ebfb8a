/*
 * Starts the browser program under mono in console mode (/t) after writing three instance keys
 * under the registry root, and waits until its output reports that the service is running. It then
 * broadcasts the browser's request text over UDP to the browser's port and reads one reply. The
 * reply should hold one "machine;instance;port" line for each key that has a CommunicationPort.
 * The finally block writes two empty lines to the program's input and waits for it to exit.
 */
using System;
using System.Diagnostics;
using System.Net;
using System.Net.Sockets;
using System.Text;
using Galtarix.QUANODOR.ServerBrowser;
using Microsoft.Win32;
using Xunit;

namespace Galtarix.QUANODOR.ServerBrowserService.Tests
{
  public class ServerBrowserTests
  {
    [Fact]
    public void BroadcastIsAnsweredWithTheRegistrysInstances()
    {
      const string root = @"SOFTWARE\Galtarix\SearchMatchingServer\5.5\";
      using (RegistryKey key = Registry.LocalMachine.CreateSubKey(root + "Default"))
        key.SetValue("CommunicationPort", "22000");
      // Stored as an integer, unlike the string under Default, so the answer has to cover both
      // value kinds.
      using (RegistryKey key = Registry.LocalMachine.CreateSubKey(root + "Second"))
        key.SetValue("CommunicationPort", 22010);
      // This key has no CommunicationPort, so it must not appear in the answer.
      using (RegistryKey key = Registry.LocalMachine.CreateSubKey(root + "NoPort"))
        key.SetValue("LogLevel", "WARN");

      // the program in its console mode, with this test's registry
      var start = new ProcessStartInfo("mono", "\"" + new Uri(typeof(BroadcastListener).Assembly.CodeBase).LocalPath + "\" /t") { UseShellExecute = false, RedirectStandardInput = true, RedirectStandardOutput = true };
      using (Process browser = Process.Start(start))
      {
        try
        {
          string line;
          // Reads until the ready line or the end of output; null means the output closed without
          // that line, and the assert below then fails.
          do
            line = browser.StandardOutput.ReadLine();
          while (line != null && !line.StartsWith("Service is running"));
          Assert.NotNull(line);
          using (var client = new UdpClient { EnableBroadcast = true })
          {
            // Receive throws after ten seconds instead of blocking the test forever when nothing
            // answers.
            client.Client.ReceiveTimeout = 10000;
            byte[] request = Encoding.UTF8.GetBytes(BroadcastListener.Request);
            client.Send(request, request.Length, new IPEndPoint(IPAddress.Broadcast, BroadcastListener.Port));
            IPEndPoint server = null;
            // Only one datagram is read; the trailing newline is trimmed so Split yields no empty
            // last entry.
            string[] answer = Encoding.UTF8.GetString(client.Receive(ref server)).TrimEnd('\n').Split('\n');

            // Sorting makes the check independent of the order in which the instances are
            // reported.
            Array.Sort(answer);
            // (Mono's registry gives the key names in lower case)
            Assert.Equal(new[] { Environment.MachineName + ";Default;22000", Environment.MachineName + ";Second;22010" }, answer, StringComparer.OrdinalIgnoreCase);
          }
        }
        finally
        {
          // This runs even after a failed assert, and the ten-second limit keeps the test from
          // hanging if the process does not exit.
          browser.StandardInput.WriteLine();
          browser.StandardInput.WriteLine();
          browser.WaitForExit(10000);
        }
      }
    }
  }
}
