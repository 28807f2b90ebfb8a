/*
 * Wraps another ETL task so each run is logged before and after with the inner task's type name
 * and result. Any exception is logged and then passed on to the caller.
 */
namespace Galtarix.Reporting.ETLAgent.Warehouse
{
	using System;

	using Galtarix.Reporting.ETLAgent.DataAccess;
	using Galtarix.Reporting.ETLAgent.Logging;

	/// <summary>
	/// Common code wrapper for extract - load - transform tasks
	/// </summary>
	internal class ETLTaskHost : IETLTask
	{
		private ILogger _logger = LogRegistry.GetLoggerInstance();

		IETLTask _etlTask;

		public ETLTaskHost(IETLTask etlTask)
		{
			_etlTask = etlTask;
		}

		public int Execute()
		{
			int rv = 0;
			try
			{
				_logger.LogInfo(this.GetType(), "Executing ETL task {0}", _etlTask.GetType().Name);
				rv = _etlTask.Execute();
				_logger.LogInfo(this.GetType(), string.Format("ETL task {0} done. rv = {1} ", _etlTask.GetType().Name, rv));
				return rv;
			}
			catch (Exception ex)
			{
				_logger.LogError(this.GetType(), "The execution of the ETL task failed", ex);
				// A bare throw rethrows the same exception with its original stack trace.
				throw;
			}
		}
	}
}
