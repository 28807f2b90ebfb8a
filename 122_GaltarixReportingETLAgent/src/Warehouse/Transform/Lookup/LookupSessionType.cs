using System;
using Galtarix.Reporting.Common;

namespace Galtarix.Reporting.ETLAgent.Warehouse.Transform.Lookup
{
    /// <summary>
    /// Adds the session kinds of one session (recognition, validation, classification, correction,
    /// document review) to a session type value as <see cref="SessionType"/> bits, so the rows of
    /// one document or batch collect every kind of session it went through.
    /// </summary>
    internal class LookupSessionType : ILookupValue
    {
        private int _sessionType;

        public LookupSessionType(int sessionType, bool isRecognition, bool isValidation, bool isClassification, bool isCorrection, bool isDocReview)
        {
            _sessionType = sessionType;
            if (isRecognition) _sessionType |= (int)SessionType.Recognition;
            if (isValidation) _sessionType |= (int)SessionType.Validation;
            if (isClassification) _sessionType |= (int)SessionType.Classification;
            if (isCorrection) _sessionType |= (int)SessionType.Correction;
            if (isDocReview) _sessionType |= (int)SessionType.DocReview;
        }

        public ILookupValue SetValue(object o)
        {
            _sessionType = Convert.ToInt32(o);
            return this;
        }

        public int LookupInt()
        {
            return _sessionType;
        }
    }
}
