// Stand-in for the native document engine (see EngineObject.cs): a date validation's reference date, which
// SetReferenceDate sets; a new date validation refers to the day on which it was made (ValidationMethods.cs validates
// a date against it).
using System;

namespace Galtarix.Cascade.Engine
{
    internal partial class CscDateValidationClass
    {
        public CscDateValidationClass()
        {
            DateTime today = DateTime.Today;
            SetReferenceDate(today.Day, today.Month, today.Year);
        }

        public override void SetReferenceDate(int RefDay, int RefMonth, int RefYear)
        {
            Values["RefDateDay"] = RefDay;
            Values["RefDateMonth"] = RefMonth;
            Values["RefDateYear"] = RefYear;
        }
    }
}
