using System;
using System.Collections.Generic;
using Galtarix.Reporting.Integration.co;
using System.Net;
using System.Security.Cryptography.X509Certificates;
using Galtarix.Reporting.Integration.Internal.Interfaces;

namespace Galtarix.Reporting.Integration.Internal
{
    /// <summary>
    /// This object provides the abillity to send any data to the 
    /// web reporting service.
    /// </summary>
    internal class Sender : ISender
    {
        private readonly string _appId;
        private string       _targetUrl = string.Empty;
        public Sender(string appId)
        {
            _appId      = appId;
            IList<string> targets = Config.GetTargetUrls(appId);
            if (targets != null && targets.Count > 0)
            {
                _targetUrl = targets[0];
            }
            else
            {
                Reporting.Logger.LogError(GetType(), string.Format("No target URL configured for '{0}'", appId));
            }

            if (!Reporting.CheckCertificates)
            {
                ServicePointManager.ServerCertificateValidationCallback = MyCallBack;
            }
        }

        public virtual bool IsEnabled
        {
            get { return (_targetUrl.Length != 0); }
        }

        /// <summary>
        /// Application ID to identify the sender in the database -
        /// if it is empty, the web service will be bypassed.
        /// </summary>
        public string AppId
        {
            get
            {
                return _appId;
            }
        }

        public string TenantCode
        {
            get
            {
                return null;
            }
        }

        public string EnvironmentName
        {
            get
            {
                return null;
            }
        }

        public string TargetUrl
        {
            set { _targetUrl = value; }
        }

        /// <summary>
        /// This method sends a previously packed message to the web reporting integration service
        /// </summary>   
        /// <param name="packedDatalist"></param>
        public void SendBulk(List<InsertPackedData> packedDatalist)
        {
            if (_targetUrl.Length != 0)
            {
                WSAService ws = new WSAService();
                ws.Url = _targetUrl;

                BulkSend2 bs2 = new BulkSend2();
                bs2.messages = packedDatalist.Count;
                bs2.entries = new reportdata[packedDatalist.Count];

                int i = 0;

                foreach (var item in packedDatalist)
                {
                    reportdata rd = new reportdata();
                    rd.function = item.FunctionName;
                    rd.compressed = item.Data;

                    bs2.entries[i++] = rd;
                }
            
                try
                {
                    Object resp = ws.BulkSend2(bs2);
                    if (resp.GetType() != typeof(BulkSend2Response))
                    {
                        throw new ReportingException("send did not return okay");
                    }

                    BulkSend2Response bsr = (BulkSend2Response)resp;
                    if (bsr.ok != 1)
                    {
                        throw new ReportingException("wait");
                    }
                }
                finally
                {
                    ws.Dispose();
                }
            }
        }

        /// <summary>
        /// The web service has no call that withdraws stored messages, so the messages of an
        /// abandoned batch stay with it.
        /// </summary>
        public void SendBulk(List<DeletePackedData> packedDatalist)
        {
        }

        /// <summary>
        /// This method will allow the sender probe the remote destination web service
        /// for its health.
        /// </summary>
        public void Ping()
        {
            WSAService ws = new WSAService();
            if (_targetUrl.Length != 0)
                ws.Url = _targetUrl;

            try
            {
                Object resp = ws.Ping(new pingrequest());
                if (resp.GetType() != typeof(ok))
                {
                    throw new ReportingException("ping error");
                }
            }
            finally
            {
                ws.Dispose();
            }
        }

        private static bool MyCallBack(Object sender, X509Certificate certificate,
                                  X509Chain chain, System.Net.Security.SslPolicyErrors sslPolicyErrors)
        {
            return sslPolicyErrors == System.Net.Security.SslPolicyErrors.None;
        }
    }
}
