// Stand-in for the product's OEM assembly Galtarix.OEM.Product (not in this tree), which OEMInfo loads from the exe's
// folder: the product's names, registry section, versions and modules; its licence providers refuse.
using System.Reflection;

[assembly: AssemblyVersion("4.0.0.0")]
[assembly: AssemblyFileVersion("4.0.0.0")]
