using System.Runtime.CompilerServices;

[assembly: InternalsVisibleTo("Galtarix.Reporting.Integration.Tests")]
[assembly: InternalsVisibleTo("Galtarix.Mailroom.Reporting.Tests")]
// The mailroom batch describes its batch to reporting with this library's BatchInfo.
[assembly: InternalsVisibleTo("Galtarix.Capture.Mailroom.BatchData")]
