/*
 * An exception that carries its own message text and an integer number, both fixed at
 * construction; Message returns the stored text instead of the base text.
 */
using System;

namespace Galtarix.Correction
{
    public class BatchEmptyException : Exception
    {
        private int number;
        private string message;

        public override string Message
        {
            get { return message; }
        }

        public int Number
        {
            get
            {
                return number;
            }
        }

        public BatchEmptyException(string message, int number)
        {
            this.number = number;
            this.message = message;
        }
    }
}
