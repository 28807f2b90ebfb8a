using System.Runtime.CompilerServices;

[assembly: InternalsVisibleTo("Galtarix.TaldeRo.CaptureDataMigration.Tests")]
