/*
 * Holds the mode flags of one processing session and prints them for logging. Unlike BatchSummary,
 * which carries similar flags, it has no serialization attributes.
 */
using System;

namespace Galtarix.Reporting.Integration
{
    internal class SessionType : ISessionType
    {
        /// <summary>
        /// Sets six flags to false explicitly; IsManualAndSystemExtraction is not listed but also
        /// starts false as a bool default.
        /// </summary>
        public SessionType()
        {
            IsAttended = false;
            IsAutomaticClassification = false;
            IsValidation = false;
            IsCorrection = false;
            IsRecognition = false;
            IsProcessingCompleted = false;
        }

        public bool IsRecognition { get; set; }
        public bool IsCorrection { get; set; }
        public bool IsValidation { get; set; }
        public bool IsAutomaticClassification { get; set; }
        public bool IsAttended { get; set; }
        public bool IsManualAndSystemExtraction { get; set; }
        public bool IsProcessingCompleted { get; set; }

        /// <summary>
        /// Produces text such as ISessionType( IsRecognition = False, ..., IsProcessingCompleted =
        /// False); IsManualAndSystemExtraction is not printed.
        /// </summary>
        public override String ToString()
        {
            var strBuilder = new System.Text.StringBuilder( "ISessionType( " );
            strBuilder.Append( "IsRecognition = " + IsRecognition.ToString()  + ", ");
            strBuilder.Append( "IsCorrection = " + IsCorrection.ToString() + ", ");
            strBuilder.Append( "IsValidation = " + IsValidation.ToString() + ", ");
            strBuilder.Append( "IsAutomaticClassification = " + IsAutomaticClassification.ToString() + ", " );
            strBuilder.Append( "IsAttended = " + IsAttended.ToString() + ", " );
            strBuilder.Append( "IsProcessingCompleted = " + IsProcessingCompleted.ToString() );
            strBuilder.Append( ")" );
            return strBuilder.ToString();
        }
    }
}
