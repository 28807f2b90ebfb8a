using System.Runtime.CompilerServices;

[assembly: InternalsVisibleTo("Galtarix.Reporting.Integration.Tests")]
[assembly: InternalsVisibleTo("Galtarix.Mailroom.Reporting.Tests")]
