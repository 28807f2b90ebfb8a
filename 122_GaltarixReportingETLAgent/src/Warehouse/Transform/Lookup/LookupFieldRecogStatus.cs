namespace Galtarix.Reporting.ETLAgent.Warehouse.Transform.Lookup
{
	/// <summary>
	/// Resolves value for batch_field_recog_status column in ETL_W_SESSION_RECOG_F table.
	/// Value is resolved base on orig_valid and field_changed parameter.
	/// 
	/// Orig Valid	Changed		Recognition status 
	/// True		False		BF_CORR_ACCEPTED 
	/// True		True		BF_CORR_CHANGED 
	/// False		False		BF_RECOG_UNCERTAIN 
	/// False		True		BF_CORR_ADDED 
	/// ?		?			BF_CORR_NOT_RESEARCHED 
	/// </summary>
	internal class LookupFieldRecogStatus : ILookupValue
	{
		private bool? _isOrigValid = false;

		private bool? _isChanged = false;

		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="isOrigValid"></param>
		/// <param name="isChanged"></param>
		public LookupFieldRecogStatus(bool? isOrigValid, bool? isChanged)
		{
			this._isOrigValid = isOrigValid;
			this._isChanged = isChanged;
		}

		/// <summary>
		/// Returns batch_field_recog_status value
		/// </summary>
		/// <returns></returns>
		public int LookupInt()
		{
			// If either input is null, the status is not researched (5), before any combination is
			// tested.
			if (!this._isOrigValid.HasValue || !this._isChanged.HasValue)
			{
				return 5;// BF_CORR_NOT_RESEARCHED
			}

			bool isOrigValid = this._isOrigValid.Value;
			bool isChanged = this._isChanged.Value;

			// True/false gives 1, true/true gives 2, false/false gives 3 and false/true gives 4.
			// Once both values are present, one of these four always returns.
			if (isOrigValid && !isChanged)
			{
				return 1;// BF_CORR_ACCEPTED
			}

			if (isOrigValid)
			{
				if (isChanged)
				{
					return 2; // BF_CORR_CHANGED
				}
			}

			if (!isOrigValid && !isChanged)
			{
				return 3; // BF_RECOG_UNCERTAIN
			}

			if (!isOrigValid)
			{
				if (isChanged)
				{
					return 4; // BF_CORR_ADDED
				}
			}

			// Reached only if every branch above is skipped; with both values present this cannot
			// happen.
			return 5; // BF_CORR_NOT_RESEARCHED
		}

		/// <summary>
		/// Setting a new value is not supported by this lookup.
		/// </summary>
		/// <param name="o">Value for lookup</param>
		/// <returns>Never returns.</returns>
		public ILookupValue SetValue(object o)
		{
			// This lookup is fixed by its constructor arguments, so callers must build a new
			// instance rather than reuse one through SetValue.
			throw new System.NotSupportedException();
		}
	}
}
