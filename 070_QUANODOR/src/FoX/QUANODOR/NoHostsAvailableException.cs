/*
 * Declares an exception type with only a parameterless constructor and no added members.
 */
using System;

namespace FoX.QUANODOR
{
    public class NoHostsAvailableException : Exception
    {

        public NoHostsAvailableException()
        {

        }
    }
}
