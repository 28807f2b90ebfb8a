namespace Galtarix.Reporting.Integration
{
	/// <summary>
	/// Flags describing the role of a session. More than one may be set.
	/// </summary>
	public interface ISessionType
	{
        /// <summary>
        /// Gets or sets a value indicating whether this session is the one performing the recognition tasks.
        /// </summary>
        /// <value><c>true</c> if this instance is recognition; otherwise, <c>false</c>.</value>
        bool IsRecognition { get; set; }
		/// <summary>
		/// Gets or sets a value indicating whether this session is the one performing the tasks of validation.
		/// </summary>
		/// <value><c>true</c> if this instance is validation; otherwise, <c>false</c>.</value>
		bool IsValidation { get; set; }
		/// <summary>
		/// Gets or sets a value indicating whether this session is the one performing the tasks of correction.
		/// </summary>
		/// <value><c>true</c> if this instance is correction; otherwise, <c>false</c>.</value>
		bool IsCorrection { get; set; }
		/// <summary>
		/// Gets or sets a value indicating whether this instance is automatic classification.
		/// </summary>
		/// <value><c>true</c> if this instance is automatic classification; otherwise, <c>false</c>.</value>
		bool IsAutomaticClassification { get; set; }
		/// <summary>
		/// Gets or sets a value indicating whether this instance is attended.
		/// </summary>
		/// <value><c>true</c> if this instance is attended; otherwise, <c>false</c>.</value>
		bool IsAttended { get; set; }
		/// <summary>
		/// Gets or sets a value indicating whether this instance is manual and system extraction.
		/// </summary>
		/// <value><c>true</c> if this instance is manual and system extraction; otherwise, <c>false</c>.</value>
		bool IsManualAndSystemExtraction { get; set; }
	}
}
