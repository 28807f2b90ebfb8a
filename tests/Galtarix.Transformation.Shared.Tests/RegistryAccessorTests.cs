/*
 * Tests RegistryAccessor.Instance under a key below SOFTWARE with a GUID name, in both the current
 * user and the local machine hive. Dispose deletes the tree from both hives with false as second
 * argument, so a hive where the key was never created raises no error.
 */
using System;
using Galtarix.Transformation.Shared.Registry;
using Xunit;

namespace Galtarix.Transformation.Shared.Tests
{
    public class RegistryAccessorTests : IDisposable
    {
        private readonly string _key = @"SOFTWARE\Galtarix\Tests\" + Guid.NewGuid().ToString("N");

        public void Dispose()
        {
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(_key, false);
            Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(_key, false);
        }

        [Fact]
        public void UserValueIsWrittenReadListedAndDeleted()
        {
            // Callers in VB write "\\" between key parts; it names the same key.
            RegistryAccessor.Instance.SetValue(_key + @"\\Settings", "Dialog.Width", "640");

            // The path form without a root and the USER root both read the current user hive.
            Assert.Equal("640", RegistryAccessor.Instance.GetValue(_key + @"\Settings", "Dialog.Width", "-1"));
            Assert.Equal("640", RegistryAccessor.Instance.GetValue(eRegistryRoot.USER, _key + @"\Settings", "Dialog.Width", "-1"));
            Assert.Equal(new[] { "Dialog.Width" }, RegistryAccessor.Instance.GetValues(eRegistryRoot.ROOT_CURRENT_USER, _key + @"\Settings"));

            RegistryAccessor.Instance.DeleteValue(_key + @"\Settings", "Dialog.Width");
            Assert.Equal("-1", RegistryAccessor.Instance.GetValue(_key + @"\Settings", "Dialog.Width", "-1"));
        }

        [Fact]
        public void EveryMachineRootNameReadsTheMachineValue()
        {
            RegistryAccessor.Instance.SetValue(eRegistryRoot.LOCAL_MACHINE, _key, "zh-CN", "Chinese");

            foreach (var root in new[] { eRegistryRoot.HKEY_LOCAL_MACHINE, eRegistryRoot.LocalMachine, eRegistryRoot.MACHINE, eRegistryRoot.HKLMMachine, eRegistryRoot.HKLM })
                Assert.Equal("Chinese", RegistryAccessor.Instance.GetValue(root, _key, "zh-CN", ""));
            // The root names in the loop are expected to be aliases of one hive; without a root
            // the lookup goes to the current user, where this value is absent.
            Assert.Equal("", RegistryAccessor.Instance.GetValue(_key, "zh-CN", ""));
        }

        [Fact]
        public void MissingKeyGivesDefaultAndNoValues()
        {
            Assert.Equal("default", RegistryAccessor.Instance.GetValue(eRegistryRoot.HKLM, _key, "Missing", "default"));
            Assert.Empty(RegistryAccessor.Instance.GetValues(eRegistryRoot.LocalMachine, _key));
            // Deleting a value under a key that does not exist is expected not to throw.
            RegistryAccessor.Instance.DeleteValue(_key, "Missing");
        }
    }
}
