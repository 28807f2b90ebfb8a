using System;

namespace Galtarix.QUANODOR.AdministrationUI
{
    /// <summary>
    /// Leaves an operation whose dialog ended because the login no longer works; the caller has
    /// then already reported it.
    /// </summary>
    public class ExceptionTimeOut : Exception
    {
    }
}
