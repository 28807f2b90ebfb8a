/*
 * Adapts a Windows Installer session to ISession. Custom action data and log calls pass straight
 * through to the wrapped session.
 */
using System;
using System.Collections.Generic;

namespace Galtarix.GALNEREL.Installer.CustomAction.MergeConfigNS
{
    public class InstallerSession : ISession
    {
        private Microsoft.Deployment.WindowsInstaller.Session _session;
        public InstallerSession(Microsoft.Deployment.WindowsInstaller.Session sess)
        {
            _session = sess;
        }

        public IDictionary<string, string> GetCustomActionData()
        {
            return _session.CustomActionData;
        }

        public void Log(string message)
        {
            _session.Log(message);
        }

        public void Message(string message)
        {
            // Wraps the text in a one-field record and sends it as an informational installer
            // message.
            _session.Message(Microsoft.Deployment.WindowsInstaller.InstallMessage.Info, 
                             new Microsoft.Deployment.WindowsInstaller.Record(new String[] { message } ));
        }
    }
}
