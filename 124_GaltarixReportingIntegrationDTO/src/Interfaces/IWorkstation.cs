/*
 * Describes a workstation record: its key, machine and site names, and a call date with
 * accompanying call text.
 */
using System;

namespace Galtarix.Reporting.Integration.DTO.Interfaces
{
    public interface IWorkstation : IColumnInfo
    {
        int WorkstationKey { get; set; }
        string MachineName { get; set; }
        string SiteName { get; set; }
        DateTime CallDate { get; set; }
        string CallInfo { get; set; }
    }
}
