/*
 * Collects install blocks in the order they are added and reports whether any apply and which
 * reason to show. Blocks come in singly, in bulk, or from CheckForRebootPending when the resume
 * type is RebootPending. IgnoreBlocks makes Any return false but leaves the stored blocks in
 * place.
 */
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using Microsoft.Tools.WindowsInstallerXml.Bootstrapper;

namespace Galtarix.Bootstrapper.Ux.Blockers
{
    public class InstallBlocks
    {
        public bool IgnoreBlocks { get; set; }

        public void Add(InstallBlock installBlock)
        {
            _installBlocks.Add(installBlock);
        }

        public void AddRange(IEnumerable<InstallBlock> installationBlockers)
        {
            foreach (var block in installationBlockers)
            {
                _installBlocks.Add(block);
            }
        }

        public bool Any()
        {
            // Returns false whenever IgnoreBlocks is set, even if blocks are stored.
            return IgnoreBlocks != true && _installBlocks.Count > 0;
        }

        public string GetReason()
        {
            // The empty check runs before the IgnoreBlocks check, so an empty set reports no
            // blocks even while blocks are ignored.
            if (_installBlocks.Count == 0)
            {
                return Strings.InstallBlocks_GetReason_There_are_no_blocks;
            }
            if (IgnoreBlocks)
            {
                return Strings.InstallBlocks_GetReason_Blocks_are_ignored;
            }
            return _installBlocks.First().BlockingReason;
        }

        public void CheckForRebootPending(ResumeType resumeType)
        {
            if (resumeType == ResumeType.RebootPending)
            {
                Add(new InstallBlock(Strings.InstallBlocks_CheckForRebootPending_The_computer_must_be_restarted_to_continue_the_setup_));
            }
        }

        private readonly Collection<InstallBlock> _installBlocks = new Collection<InstallBlock>();

        /// <summary>
        /// Throws InvalidOperationException when no block has been added, and does not look at
        /// IgnoreBlocks.
        /// </summary>
        public InstallBlock GetBlock()
        {
            return _installBlocks.First();
        }
    }
}
