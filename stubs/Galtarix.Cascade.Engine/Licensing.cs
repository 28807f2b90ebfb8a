// Stand-in for the native document engine: its licensing objects (the project's, the document's and the OCR
// engine's). There is no licence server here: every activation is refused, no application secret is given, and the
// project's licence is never valid (CscProjectClass.ValidateLicense gives false, the engine's "no result").
using System;

namespace Galtarix.Cascade.Engine
{
    internal static class Licence
    {
        internal static void Refuse(string what)
        {
            throw new UnauthorizedAccessException("The " + what + " licence cannot be activated: no licence server is available.");
        }
    }

    internal partial class CscProjectLicensingClass
    {
        public override void ActivateLicense(string CompanyName, string DeveloperName, string ExpirationDate, int CheckSum) => Licence.Refuse("engine");

        public override string GetApplicationSecret(string CompanyName, string DeveloperName, string ExpirationDate, int CheckSum)
        {
            Licence.Refuse("engine");
            return null;
        }
    }

    internal partial class CscXDocLicensingClass
    {
        public override void ActivateLicense(string CompanyName, string DeveloperName, string ExpirationDate, int CheckSum) => Licence.Refuse("document");
    }

    internal partial class MpsOCRFRLicensingClass
    {
        public override void ActivateLicense(string CompanyName, string DeveloperName, string ExpirationDate, int CheckSum) => Licence.Refuse("OCR");
    }
}
