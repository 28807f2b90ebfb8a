using System.Runtime.CompilerServices;

// The repository connector builds project information with the full-state constructor.
[assembly: InternalsVisibleTo("Galtarix.CEBPM.Server.Repository.Connector")]
