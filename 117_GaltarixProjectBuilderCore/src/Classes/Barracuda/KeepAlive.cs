/*
 * Checks the project repository connection by calling IsConnected on a connector that is looked up
 * from the project builder view model only on the first Ping.
 */
using System;
using Galtarix.ProjectBuilder.Core.Interfaces;
using Galtarix.Shared.WPF.Classes;
using Galtarix.TransConf.Repository.Interface.ServiceInterfaces;

namespace Galtarix.ProjectBuilder.Core.Classes.Barracuda
{
	public class KeepAlive : IKeepAlive
	{
		private readonly Lazy<IRepositoryConnector> _connector;

		public KeepAlive()
		{
			_connector = new Lazy<IRepositoryConnector>(() => ServiceLocator.GetService<ProjectBuilder.Core.ViewModels.ProjectBuilder.IProjectBuilderViewModel>().ProjectRepositoryConnector);
		}

		public void Ping()
		{
			// The returned value is ignored.
			_connector.Value.IsConnected();
		}
	}
}
