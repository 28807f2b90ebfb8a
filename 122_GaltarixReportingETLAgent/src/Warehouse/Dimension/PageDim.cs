/*
 * Extends the page dimension base with three public fields holding a session type and document and
 * batch identifiers.
 */
namespace Galtarix.Reporting.ETLAgent.Warehouse.Dimension
{
	using System;

	using Galtarix.Reporting.ETLAgent.DataAccess;
	using Galtarix.Reporting.ETLAgent.Logging;
	using Galtarix.Reporting.ETLAgent.Warehouse.Dimension.Base;

	/// <summary>
	/// Typed class Page Dimension table
	/// </summary>
	internal class PageDim : PageDimBase
	{
		public int SessionType;
		public String DocId;
		public String BatchId;
	}
}
