using System.Runtime.CompilerServices;

[assembly: InternalsVisibleTo("Galtarix.Reporting.ETLAgent.Tests")]
// Moq's proxies of the internal provider interface live in this assembly.
[assembly: InternalsVisibleTo("DynamicProxyGenAssembly2")]
