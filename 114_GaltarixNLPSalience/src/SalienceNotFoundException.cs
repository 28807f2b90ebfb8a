using System;

namespace Galtarix.NLP.Salience
{
    /// <summary>
    /// Salience's data for the asked language is not installed.
    /// </summary>
    public class SalienceNotFoundException : Exception
    {
        public SalienceNotFoundException(string message)
            : base(message)
        {
        }
    }
}
