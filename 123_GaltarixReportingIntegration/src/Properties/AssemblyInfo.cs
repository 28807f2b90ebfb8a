using System.Runtime.CompilerServices;

[assembly: InternalsVisibleTo("Galtarix.Reporting.Integration.Tests")]
