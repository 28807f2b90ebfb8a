/*
 * Maps a DateTime to a value the implementation accepts for the database.
 */
using System;

namespace Galtarix.Reporting.ETLAgent.Util
{
    interface IUtil
    {
        DateTime GetDBValidDate(DateTime date);
    }
}
