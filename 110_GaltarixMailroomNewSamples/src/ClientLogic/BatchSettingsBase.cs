// Galtarix.Mailroom.ClientLogic, which no file holds, is built with 110's C# half (see ClientLogic/NewSamples): the
// batch handling settings that a module keeps in the registry and hands to its batch management (088).
using System;
using System.ComponentModel;
using Microsoft.Win32;

namespace Galtarix.Mailroom.ClientLogic
{
    /// <summary>
    /// How a module handles its batches: close a batch when its work is done, confirm closing, open the next batch
    /// by itself, poll for one every PollIntervall seconds. Read from HKLM regRoot\section; values are stored as
    /// "0"/"1" and decimal seconds, a missing one gives the default.
    /// </summary>
    public class BatchSettingsBase
    {
        private readonly string _registryPath;

        public BatchSettingsBase(string regRoot, string section)
        {
            _registryPath = regRoot + @"\" + section;
            using (RegistryKey key = Registry.LocalMachine.OpenSubKey(_registryPath))
            {
                AutomaticallyCloseBatch = Read(key, "AutoCloseBatch", 0) != 0;
                ConfirmBatchClosing = Read(key, "ConfirmBatchClosing", 1) != 0;
                OpenNextBatchAutomatically = Read(key, "AutoOpenNextBatch", 1) != 0;
                PollToOpenBatch = Read(key, "PollToOpenBatch", 0) != 0;
                PollIntervall = Read(key, "PollIntervall", 60);
            }
        }

        private static int Read(RegistryKey key, string name, int defaultValue) =>
            Convert.ToInt32(key?.GetValue(name, defaultValue.ToString()) ?? defaultValue.ToString());

        public void Save()
        {
            using (RegistryKey key = Registry.LocalMachine.CreateSubKey(_registryPath))
            {
                key.SetValue("AutoCloseBatch", Convert.ToInt32(AutomaticallyCloseBatch).ToString());
                key.SetValue("ConfirmBatchClosing", Convert.ToInt32(ConfirmBatchClosing).ToString());
                key.SetValue("AutoOpenNextBatch", Convert.ToInt32(OpenNextBatchAutomatically).ToString());
                key.SetValue("PollToOpenBatch", Convert.ToInt32(PollToOpenBatch).ToString());
                key.SetValue("PollIntervall", PollIntervall.ToString());
            }
        }

        [DisplayName("Close batches automatically"), Description("A batch is closed as soon as its work is done.")]
        public bool AutomaticallyCloseBatch { get; set; }
        [DisplayName("Confirm closing a batch"), Description("The user is asked before a batch is closed.")]
        public bool ConfirmBatchClosing { get; set; }
        [DisplayName("Open next batch on close"), Description("The next batch is opened automatically as soon as one is closed.")]
        public bool OpenNextBatchAutomatically { get; set; }
        [DisplayName("Poll for a batch to open"), Description("When no batch can be opened, the module looks for one again after the poll interval.")]
        public bool PollToOpenBatch { get; set; }
        [DisplayName("Poll interval (seconds)"), Description("The seconds between two looks for a batch to open.")]
        public int PollIntervall { get; set; }
    }
}
