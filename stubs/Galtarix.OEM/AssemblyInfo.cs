// Stand-in for the maker's OEM library Galtarix.OEM (not in this tree): the OEM interfaces that every program's
// start asks, OEMInfo, which loads the product's OEM assembly from a folder, and the licence object (no licence data: expired).
using System.Reflection;

[assembly: AssemblyVersion("4.0.0.0")]
[assembly: AssemblyFileVersion("4.0.0.0")]
