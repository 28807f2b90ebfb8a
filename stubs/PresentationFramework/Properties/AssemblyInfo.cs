// Stand-in for WPF's PresentationFramework under Mono (see PresentationFramework.csproj): the framework assembly's version.
[assembly: System.Reflection.AssemblyVersion("4.0.0.0")]
