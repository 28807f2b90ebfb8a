/*
 * Internal reporting utilities: tenant setup, a direct data sender built from a staging connection
 * string, local file storage and resending, and counters for messages, sends and errors.
 */
using System;
using System.Collections.Generic;

namespace Galtarix.Reporting.Integration
{
	public interface IInternalReportingHelpers
	{
    void InitializeTenant(string tenantCode, string environmentName, string stagingDBConnectionString);

    SortedList<DateTime, object> GetList();

		IDirectDataSender CreateDirectDataSender(string stagingDBConnectionString);
		bool LocalStorage { get; set; }

		void StoreFiles(string folder, bool orderByDate);

		int SendStoredFiles(string Folder);

    long GetSentMessages();
    long GetSendErrors();
    long GetMessages();
  }
}
