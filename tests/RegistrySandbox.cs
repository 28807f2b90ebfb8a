using System;
using System.IO;
using System.Reflection;

// Test classes of one assembly run one after another: Mono's runtime now and then crashes (SIGSEGV) when the file and
// registry tests of one assembly run side by side.
[assembly: Xunit.CollectionBehavior(DisableTestParallelization = true)]

namespace System.Runtime.CompilerServices
{
    [AttributeUsage(AttributeTargets.Method)]
    internal sealed class ModuleInitializerAttribute : Attribute { }
}

/// <summary>
/// Gives each test assembly a registry of its own under Mono (MONO_REGISTRY_PATH is read on the first
/// registry access), so that test projects and test runs side by side don't change each other's keys.
/// </summary>
internal static class RegistrySandbox
{
    [System.Runtime.CompilerServices.ModuleInitializer]
    internal static void Use()
    {
        string path = Path.Combine(Path.GetTempPath(), "galtarix-test-registry", typeof(RegistrySandbox).Assembly.GetName().Name + "-" + System.Diagnostics.Process.GetCurrentProcess().Id);
        if (Directory.Exists(path))
            Directory.Delete(path, true);
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", path);
        // Mono keeps HKCU in the user's home (~/.mono/registry), whatever MONO_REGISTRY_PATH says, for every process
        // of the user at once: the process's HKCU goes beside its HKLM. Setting Mono's field runs its registry's
        // static constructor, which reads the machine's store; that is read again at the first access, as before.
        Type store = typeof(Microsoft.Win32.Registry).Assembly.GetType("Microsoft.Win32.KeyHandler");
        store?.GetField("user_store", BindingFlags.NonPublic | BindingFlags.Static)?.SetValue(null, path);
        store?.GetField("machine_store", BindingFlags.NonPublic | BindingFlags.Static)?.SetValue(null, null);
    }
}
