/*
 * Codes naming monitored load, save, import and export operations on XDoc data, folder locations
 * and byte arrays. The numbers are explicit and sparse, so they cannot be enumerated by counting
 * up from 0, and an int outside the list still casts to this type without error, though
 * Enum.IsDefined reports false for it.
 */
namespace Galtarix.Cascade.Forms
{
	public enum CscXDocMonitoredOperationEnum : int
	{
		CscXDocMonitored_Unknown = 0,
		CscXDocMonitored_LoadXDocToFolderLocation = 1,
		CscXDocMonitored_SaveXDocFromFolderLocation = 2,
		CscXDocMonitored_LoadXDocToFolderLocationEx = 3,
		CscXDocMonitored_SaveXDocFromFolderLocationEx = 4,
		CscXDocMonitored_LoadThumbnailImageFromFolderLocation = 5,
		/// <summary>
		/// Numbering jumps from 5 to 21 here; keep every existing value unchanged, since the enum
		/// travels as an int and a renumbered member would carry a different number.
		/// </summary>
		CscXDocMonitored_SaveCloseXDocFromFolderLocation = 21,
		CscXDocMonitored_CheckFolderLocation = 22,
		CscXDocMonitored_DeleteFromFolderLocation = 23,
		CscXDocMonitored_LoadXDocToByteArray = 41,
		CscXDocMonitored_SaveXDocToByteArray = 42,
		CscXDocMonitored_SaveCloseXDocToByteArray = 61,
		CscXDocMonitored_ExportJavaScriptToByteArray = 81,
		CscXDocMonitored_LoadThumbnailImageToByteArray = 82,
		CscXDocMonitored_LoadJavaScriptFromFolderLocation = 101,
		CscXDocMonitored_LoadJpegTextFromFolderLocation = 102,
		CscXDocMonitored_LoadJavaScriptFromByteArray = 121,
		CscXDocMonitored_LoadJpegTextFromByteArray = 122,
		CscXDocMonitored_CCLoadConfigurationFromFolderLocation = 123,
		CscXDocMonitored_CCLoadConfigurationFromByteArray = 124,
		CscXDocMonitored_NCLoadConfigurationFromFolderLocation = 125,
		CscXDocMonitored_NCLoadConfigurationFromByteArray = 126,
		CscXDocMonitored_ImportConfigurationFromByteArray = 127,
		CscXDocMonitored_ImportConfigurationFromFolderLocation = 128,
		CscXDocMonitored_ImportConfigurationFromFolderLocationEx = 129,
		CscXDocMonitored_ExportConfigurationToByteArray = 130,
		CscXDocMonitored_GetListOfDocuments = 141,
		CscXDocMonitored_MultipleFiles = 150,
		CscXDocMonitored_WaitForAsyncToFolderLocation = 161
	}
}
