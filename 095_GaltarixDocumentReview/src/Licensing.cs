/*
 * Activates licenses for six external components: the recognition engine, project, XDoc, page
 * recognizing, zone recognizing and image. Each goes through its own licensing object. Every
 * activation sits in its own try/catch, so a failure shows an error dialog and the next activation
 * still runs.
 */
using System;

namespace Galtarix.DocumentReview
{
	internal static class Licensing
	{
		/// <summary>
		/// Passed as the licensee to all six ActivateLicense calls.
		/// </summary>
		private const string LicenseeName = "LICENSEE_NAME_PLACEHOLDER";
		/// <summary>
		/// Shared by the three recognition objects: the engine, page recognizing and zone
		/// recognizing.
		/// </summary>
		private const int RecognitionLicenseCode = 0;
		private const int ProjectLicenseCode = 0;
		private const int XDocLicenseCode = 0;
		private const int ImageLicenseCode = 0;

		public static bool InitComponent_Licensing()
		{
			try
			{
				// Each block creates a fresh licensing object used only for this one call. The
				// same four-argument pattern repeats below with a different class and code.
				Galtarix.Memphis.FR.MpsOCRFRLicensing lObject = 
					new Galtarix.Memphis.FR.MpsOCRFRLicensingClass();
				lObject.ActivateLicense(LicenseeName, "endless", "", RecognitionLicenseCode);
			}
			catch( Exception exception )
			{
				Galtarix.Shared.dlgErrorMessage.ShowErrorEx( exception, "Component license error", "FineReader Object License Error" );
			}
			try
			{
				Galtarix.Cascade.Project.CscProjectLicensing lObject = 
					new Galtarix.Cascade.Project.CscProjectLicensingClass();
				lObject.ActivateLicense(LicenseeName, "endless", "", ProjectLicenseCode);
			}
			catch( Exception exception )
			{
				Galtarix.Shared.dlgErrorMessage.ShowErrorEx( exception, "Component license error", "Project Object License Error" );
			}
			try
			{
				Galtarix.Cascade.XDoc.CscXDocLicensing lObject = 
					new Galtarix.Cascade.XDoc.CscXDocLicensingClass();
				lObject.ActivateLicense(LicenseeName, "endless", "", XDocLicenseCode);
			}
			catch( Exception exception )
			{
				Galtarix.Shared.dlgErrorMessage.ShowErrorEx( exception, "Component license error", "XDoc Object License Error" );
			}
			try
			{
				Galtarix.Memphis.Forms.MpsPageRecognizing lObject = 
					new Galtarix.Memphis.Forms.MpsPageRecognizingClass();
				lObject.ActivateLicense(LicenseeName, "endless", "", RecognitionLicenseCode);
			}
			catch( Exception exception )
			{
				Galtarix.Shared.dlgErrorMessage.ShowErrorEx( exception, "Component license error", "Forms Object License Error" );
			}
			try
			{
				Galtarix.Memphis.Forms.MpsZoneRecognizing lObject = 
					new Galtarix.Memphis.Forms.MpsZoneRecognizingClass();
				lObject.ActivateLicense(LicenseeName, "endless", "", RecognitionLicenseCode);
			}
			catch( Exception exception )
			{
				Galtarix.Shared.dlgErrorMessage.ShowErrorEx( exception, "Component license error", "ZoneRecognizing Object License Error" );
			}
			try
			{
				Galtarix.Cascade.Image.CscImageLicensing lObject = 
					new Galtarix.Cascade.Image.CscImageLicensingClass();
				lObject.ActivateLicense(LicenseeName, "endless", "", ImageLicenseCode);
			}
			catch( Exception exception )
			{
				Galtarix.Shared.dlgErrorMessage.ShowErrorEx( exception, "Component license error", "Image Object License Error" );
			}
			// Returns true even when every activation failed, so the result tells callers nothing;
			// failures are reported only through the dialogs.
			return true;
		}
	}
}
