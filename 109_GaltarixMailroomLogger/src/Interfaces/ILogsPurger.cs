/*
 * Deleting log files older than a number of days, per module or for all modules, and starting that
 * in the background.
 */
namespace Galtarix.Mailroom.Logger.Interfaces
{
    using System;

    public interface ILogsPurger
    {
        void InitPurger();

        void DeleteFiles(string[] files, DateTime purgeTime);

        DateTime GetPurgeTimeFromDays(int days);

        void DeleteLogsForModule(string moduleName, string logPath, int purgeDays);

        void DeleteLogsForAllModules(string logPath, int purgeDays);

        void PurgeLogsExclusive();
    }
}
