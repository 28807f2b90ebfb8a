/*
 * Grants or denies NTFS access rules on files and folders, reads their rules back and formats a
 * rule as text. The Set methods read the existing access control list, add one rule and write the
 * list back. The Create methods build a fresh security descriptor and create the item with it in
 * one call, or fall back to the Set methods when the item is already there. Failures in the Set
 * and Create methods are rethrown as a plain Exception whose localized message carries the rights,
 * path, account and original message, with the text chosen by whether the rule allows or denies.
 * GetServiceUsername asks WMI for the account a Windows service runs under.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Security.AccessControl;
using System.Security.Principal;
using System.Text;

namespace Galtarix.QUANODOR.Shared.FileOperations
{
    public class Permissions
    {
        #region SetPermissions

        public static void SetFolderPermissions(string folderPath, string username, FileSystemRights fileSystemRights,
            AccessControlType accessControlType)
        {
            // A missing folder is reported before any access control work, with a message separate
            // from the permission failures.
            var directoryInfo = new DirectoryInfo(folderPath);
            if (!directoryInfo.Exists)
            {
                throw new Exception(string.Format(Shared_lng.FailToSetFolderPermission_BadPath, folderPath));
            }

            try
            {
                DirectorySecurity directorySecurity = directoryInfo.GetAccessControl();

                // ContainerInherit plus ObjectInherit, with no propagation flags, makes the rule
                // apply to the folder, its subfolders and its files.
                var accessRule = new FileSystemAccessRule(username,
                    fileSystemRights,
                    InheritanceFlags.ContainerInherit | InheritanceFlags.ObjectInherit,
                    PropagationFlags.None,
                    accessControlType);

                // AddAccessRule merges the rule with the rules already in the list rather than
                // replacing them. Nothing changes on disk until SetAccessControl writes the list
                // back.
                directorySecurity.AddAccessRule(accessRule);
                directoryInfo.SetAccessControl(directorySecurity);
            }
            catch (Exception ex)
            {
                // Only the original message is kept in the new exception. accessControlType
                // decides between the give text and the deny text.
                if (accessControlType == AccessControlType.Allow)
                {
                    throw new Exception(string.Format(Shared_lng.FailToSetFolderPermission_CannotGivePermissions,
                        fileSystemRights, folderPath, username, ex.Message));
                }

                throw new Exception(string.Format(Shared_lng.FailToSetFolderPermission_CannotDenyPermissions,
                    fileSystemRights, folderPath, username, ex.Message));
            }
        }

        public static void SetFilePermissions(string filePath, string username, FileSystemRights fileSystemRights,
            AccessControlType accessControlType)
        {
            var fileInfo = new FileInfo(filePath);
            if (!fileInfo.Exists)
            {
                throw new Exception(string.Format(Shared_lng.FailToSetFilePermission_BadPath, filePath));
            }

            try
            {
                FileSecurity fileSecurity = fileInfo.GetAccessControl();

                // Files cannot pass rules on, so this rule is built without inheritance or
                // propagation flags.
                var accessRule = new FileSystemAccessRule(username,
                    fileSystemRights,
                    accessControlType);

                fileSecurity.AddAccessRule(accessRule);
                fileInfo.SetAccessControl(fileSecurity);
            }
            catch (Exception ex)
            {
                if (accessControlType == AccessControlType.Allow)
                {
                    throw new Exception(string.Format(Shared_lng.FailToSetFilePermission_CannotGivePermissions,
                        fileSystemRights, filePath, username, ex.Message));
                }

                throw new Exception(string.Format(Shared_lng.FailToSetFilePermission_CannotDenyPermissions,
                    fileSystemRights, filePath, username, ex.Message));
            }
        }

        public static void CreateRestrictedAccessFolder(string folderPath, string username,
            FileSystemRights fileSystemRights, AccessControlType accessControlType, bool giveAdministratorsFullControl)
        {
            var directoryInfo = new DirectoryInfo(folderPath);
            if (directoryInfo.Exists)
            {
                // For an existing folder, both rules are added to its current list through
                // SetFolderPermissions. This branch has no catch, so that method's own exceptions
                // come out unchanged.
                SetFolderPermissions(folderPath, username, fileSystemRights, accessControlType);
                SetFolderPermissions(folderPath, Account.GetAdministratorsGroupName(), FileSystemRights.FullControl,
                    accessControlType);
            }
            else
            {
                try
                {
                    // A new folder gets a descriptor that starts empty, so the listed rules are
                    // applied as the folder is created instead of in a second write.
                    var security = new DirectorySecurity();

                    var accessRule = new FileSystemAccessRule(username,
                        fileSystemRights,
                        InheritanceFlags.ContainerInherit | InheritanceFlags.ObjectInherit,
                        PropagationFlags.None,
                        accessControlType);
                    security.AddAccessRule(accessRule);

                    // The administrators group name is looked up through
                    // Account.GetAdministratorsGroupName on each call.
                    if (giveAdministratorsFullControl == true)
                    {
                        var administratorAccessRule =
                            new FileSystemAccessRule(Account.GetAdministratorsGroupName(),
                                FileSystemRights.FullControl,
                                InheritanceFlags.ContainerInherit | InheritanceFlags.ObjectInherit,
                                PropagationFlags.None,
                                AccessControlType.Allow);
                        security.AddAccessRule(administratorAccessRule);
                    }

                    // CreateDirectory with a DirectorySecurity applies the descriptor in the same
                    // call that creates the folder.
                    Directory.CreateDirectory(folderPath, security);
                }
                catch (Exception ex)
                {
                    if (accessControlType == AccessControlType.Allow)
                    {
                        throw new Exception(string.Format(Shared_lng.FailToCreateFolderWithAllowPermission,
                            folderPath, fileSystemRights, username, ex.Message));
                    }
                    throw new Exception(string.Format(Shared_lng.FailToCreateFolderWithDenyPermission,
                        folderPath, fileSystemRights, username, ex.Message));
                }
            }
        }

        #endregion SetPermissions

        #region GetPermissions

        public static List<FileSystemAccessRule> GetFilePermissions(string filePath)
        {
            var fileInfo = new FileInfo(filePath);
            if (!fileInfo.Exists)
            {
                throw new Exception(string.Format(Shared_lng.FailToGetFilePermission_BadPath, filePath));
            }

            var listOfAccessRules = new List<FileSystemAccessRule>();
            FileSecurity acl = fileInfo.GetAccessControl();
            // The two true arguments include both explicit and inherited rules. typeof(NTAccount)
            // asks for the identities as account names rather than security identifiers.
            foreach (object rule in acl.GetAccessRules(true, true, typeof(NTAccount)))
            {
                // The collection holds AuthorizationRule entries, so each one is cast, and
                // anything that is not a FileSystemAccessRule is skipped.
                var accessRule = rule as FileSystemAccessRule;
                if (accessRule != null)
                {
                    listOfAccessRules.Add(accessRule);
                }
            }

            return listOfAccessRules;
        }

        public static List<FileSystemAccessRule> GetFolderPermissions(string folderPath)
        {
            var directoryInfo = new DirectoryInfo(folderPath);
            if (!directoryInfo.Exists)
            {
                throw new Exception(string.Format(Shared_lng.FailToGetFolderPermission_BadPath, folderPath));
            }

            var listOfAccessRules = new List<FileSystemAccessRule>();
            DirectorySecurity acl = directoryInfo.GetAccessControl();
            // Same query as for files: explicit and inherited rules, with identities as account
            // names.
            foreach (object rule in acl.GetAccessRules(true, true, typeof(NTAccount)))
            {
                var accessRule = rule as FileSystemAccessRule;
                if (accessRule != null)
                {
                    listOfAccessRules.Add(accessRule);
                }
            }

            return listOfAccessRules;
        }

        #endregion GetPermissions

        #region ConvertAccessRule

        public static string ConvertFileSystemAccessRuleToString(FileSystemAccessRule fileSystemAccessRule)
        {
            // A null rule gives null back instead of an exception.
            if (fileSystemAccessRule == null)
            {
                return null;
            }

            // The result reads, for example: User: "BUILTIN\Administrators" - Permissions:
            // "FullControl" - Inheritance: "ContainerInherit, ObjectInherit" - Propagation:
            // "None". Flag enums print as comma-separated names.
            var userStringBuilder = new StringBuilder();
            userStringBuilder.Append("User: \"");
            userStringBuilder.Append(fileSystemAccessRule.IdentityReference);
            userStringBuilder.Append("\" - Permissions: \"");
            userStringBuilder.Append(fileSystemAccessRule.FileSystemRights);
            userStringBuilder.Append("\" - Inheritance: \"");
            userStringBuilder.Append(fileSystemAccessRule.InheritanceFlags);
            userStringBuilder.Append("\" - Propagation: \"");
            userStringBuilder.Append(fileSystemAccessRule.PropagationFlags);
            userStringBuilder.Append("\"");

            return userStringBuilder.ToString();
        }

        #endregion ConvertAccessRule

        public static string GetServiceUsername(string serviceName)
        {
            // Backslashes and single quotes are escaped so the name stays inside the quoted WQL
            // string literal. A null name is formatted as an empty string.
            string escapedServiceName = serviceName == null
                ? null
                : serviceName.Replace("\\", "\\\\").Replace("'", "\\'");
            string q = string.Format("SELECT name, startname FROM Win32_Service WHERE name = '{0}'", escapedServiceName);

            var query = new System.Management.SelectQuery(q);

            using (var searcher = new System.Management.ManagementObjectSearcher(query))
            {
                System.Management.ManagementObjectCollection services = searcher.Get();

                // Exactly one match is required. No match and several matches both throw, with the
                // service name in the message.
                if (services.Count == 0)
                {
                    throw new Exception(string.Format("Service not found: '{0}'", serviceName));
                }
                if (services.Count > 1)
                {
                    throw new Exception(string.Format("Found more than one service with the name: '{0}'", serviceName));
                }

                // The collection has no indexer, so the single result is taken through its
                // enumerator.
                var enumerator = services.GetEnumerator();
                enumerator.MoveNext();
                var mo = (System.Management.ManagementObject) enumerator.Current;

                // startname is the Win32_Service property that holds the account the service logs
                // on as.
                return mo["startname"].ToString();
            }
        }

        public static void CreateRestrictedAccessFile(string filePath, string username,
            FileSystemRights fileSystemRights, AccessControlType accessControlType, bool giveAdministratorsFullControl)
        {
            var fileInfo = new FileInfo(filePath);
            if (fileInfo.Exists)
            {
                SetFilePermissions(filePath, username, fileSystemRights, accessControlType);
                SetFilePermissions(filePath, Account.GetAdministratorsGroupName(), FileSystemRights.FullControl,
                    accessControlType);
            }
            else
            {
                try
                {
                    var fs = new FileSecurity();

                    // As in SetFilePermissions, a file rule carries no inheritance flags.
                    var accessRule = new FileSystemAccessRule(username, fileSystemRights, accessControlType);
                    fs.AddAccessRule(accessRule);

                    if (giveAdministratorsFullControl == true)
                    {
                        var administratorAccessRule = new FileSystemAccessRule(Account.GetAdministratorsGroupName(),
                            FileSystemRights.FullControl, AccessControlType.Allow);
                        fs.AddAccessRule(administratorAccessRule);
                    }

                    // The file is created with the descriptor applied and a 4096-byte buffer, then
                    // closed at once, so an empty file with the rules is left on disk.
                    FileStream file = File.Create(filePath, 4096, FileOptions.None, fs);
                    file.Close();
                }
                catch (Exception ex)
                {
                    // Failures while building the descriptor or creating the file get the
                    // create-specific messages, chosen by allow or deny.
                    if (accessControlType == AccessControlType.Allow)
                    {
                        throw new Exception(string.Format(Shared_lng.FailToCreateFileWithAllowPermission,
                            filePath, fileSystemRights, username, ex.Message));
                    }

                    throw new Exception(string.Format(Shared_lng.FailToCreateFileWithDenyPermission,
                        filePath, fileSystemRights, username, ex.Message));
                }
            }
        }
    }
}
