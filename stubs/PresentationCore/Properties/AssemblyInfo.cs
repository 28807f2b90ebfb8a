// Stand-in for WPF's PresentationCore under Mono (see PresentationCore.csproj): the framework assembly's version.
[assembly: System.Reflection.AssemblyVersion("4.0.0.0")]
