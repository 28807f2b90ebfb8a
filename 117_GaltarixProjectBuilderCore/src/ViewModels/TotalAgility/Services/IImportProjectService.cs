/*
 * With no access modifier, this service contract is internal; it exposes a settable list of
 * warnings.
 */
using System.Collections.Generic;
using Galtarix.Shared.WPF.Services;

namespace Galtarix.ProjectBuilder.Core.ViewModels.TotalAgility.Services
{
    interface IImportProjectService: IService
    {
        IList<WarningMessage> Warnings { get; set; }
    }
}
