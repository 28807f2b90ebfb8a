// Stand-in for Galtarix.SAL.Client.SALicClientInfo: one licence as the licence server describes it.

using System;

namespace Galtarix.SAL.Client
{
    public class SALicClientInfo
    {
        public int ID { get; set; }

        public string Name { get; set; }

        public DateTime Expires { get; set; }
    }
}
