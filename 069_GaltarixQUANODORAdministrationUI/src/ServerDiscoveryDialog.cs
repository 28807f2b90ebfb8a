/*
 * Sends one UDP broadcast and collects answers for two seconds, turning each answer line into a
 * server item for the list. The caller reads back the selected item. The search runs in OnShown on
 * the UI thread, so the visible dialog waits about two seconds before the list fills. An entry
 * whose machine name matches the constructor's name is preselected.
 */
using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Windows.Forms;
using Galtarix.QUANODOR.AdministrationUI;

namespace Galtarix.QUANODOR.Global
{
    /// <summary>
    /// A server instance that answered the browse broadcast.
    /// </summary>
    public class BroadcastServerItem
    {
        public string DisplayName { get; set; }
        public string InstanceName { get; set; }
        public int ServerPort { get; set; }

        /// <summary>
        /// Shown in the list as name, instance and port, for example HOST1 (MAIN:22001).
        /// </summary>
        public override string ToString()
        {
            return DisplayName + " (" + InstanceName + ":" + ServerPort + ")";
        }
    }

    /// <summary>
    /// Lists the server instances in the network, as the server browsers (018) answer a broadcast
    /// on UDP port 22000 with "machine;instance;port" lines, and lets the user pick one.
    /// </summary>
    public class ServerDiscoveryDialog : Form
    {
        private const int BrowserPort = 22000;
        private const string BrowseRequest = "Galtarix.QUANODOR.ServerBrowser";
        private static readonly TimeSpan AnswerTime = TimeSpan.FromSeconds(2);

        private readonly string _serverName;
        private ListBox _servers;

        public BroadcastServerItem SelectedServer
        {
            // Null when nothing is selected, as OK closes the dialog even then.
            get { return _servers.SelectedItem as BroadcastServerItem; }
        }

        public ServerDiscoveryDialog(string serverName)
        {
            _serverName = serverName;
            InitializeComponent();
        }

        protected override void OnShown(EventArgs e)
        {
            base.OnShown(e);
            Cursor = Cursors.WaitCursor;
            try
            {
                foreach (BroadcastServerItem server in Browse())
                {
                    _servers.Items.Add(server);
                    // Case-insensitive; if several entries match, the last one stays selected.
                    if (string.Equals(server.DisplayName, _serverName, StringComparison.OrdinalIgnoreCase))
                    {
                        _servers.SelectedItem = server;
                    }
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                Cursor = Cursors.Default;
            }
        }

        private static List<BroadcastServerItem> Browse()
        {
            var servers = new List<BroadcastServerItem>();
            using (var client = new UdpClient { EnableBroadcast = true })
            {
                byte[] request = Encoding.UTF8.GetBytes(BrowseRequest);
                client.Send(request, request.Length, new IPEndPoint(IPAddress.Broadcast, BrowserPort));
                // The window is fixed once, so a stream of answers cannot stretch the search past
                // two seconds.
                DateTime end = DateTime.Now + AnswerTime;
                while (DateTime.Now < end)
                {
                    // Each receive waits only for the time left, e.g. 500 ms after 1500 of 2000
                    // ms; the floor of 1 keeps out a zero, which sockets treat as waiting forever.
                    client.Client.ReceiveTimeout = Math.Max(1, (int)(end - DateTime.Now).TotalMilliseconds);
                    IPEndPoint browser = null;
                    byte[] answer;
                    try
                    {
                        answer = client.Receive(ref browser);
                    }
                    catch (SocketException)
                    {
                        // A time-out ends the search with the answers gathered so far.
                        break;
                    }
                    // One answer can list several instances, one per line, and repeated lines give
                    // repeated entries. A line with under three fields or a non-numeric port
                    // throws, which ends the browse with nothing listed.
                    foreach (string line in Encoding.UTF8.GetString(answer).Split(new[] { '\n' }, StringSplitOptions.RemoveEmptyEntries))
                    {
                        string[] parts = line.Split(';');
                        servers.Add(new BroadcastServerItem { DisplayName = parts[0], InstanceName = parts[1], ServerPort = int.Parse(parts[2]) });
                    }
                }
            }
            return servers;
        }

        private void InitializeComponent()
        {
            _servers = new ListBox { Location = new System.Drawing.Point(12, 12), Size = new System.Drawing.Size(338, 160) };
            var ok = new Button { Text = "OK", Location = new System.Drawing.Point(194, 182), Size = new System.Drawing.Size(75, 23), DialogResult = DialogResult.OK };
            var cancel = new Button { Text = MainAdministrationDialog_lng.Cancel, Location = new System.Drawing.Point(275, 182), Size = new System.Drawing.Size(75, 23), DialogResult = DialogResult.Cancel };
            _servers.DoubleClick += (sender, e) => { DialogResult = DialogResult.OK; Close(); };
            Controls.AddRange(new Control[] { _servers, ok, cancel });
            AcceptButton = ok;
            CancelButton = cancel;
            Text = MainAdministrationDialog_lng.ServersInNetwork;
            ClientSize = new System.Drawing.Size(362, 217);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = false;
            MinimizeBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
        }
    }
}
