/*
 * Declares the calls an admin session offers, each void, so nothing is handed back to the caller.
 * Logon and Logoff take user details or nothing at all. A generic group takes an actionId and a
 * contextId, then IAdminParam values describing the objects involved. A named group takes plain
 * strings for users, groups, batch classes, shortcuts, devices, permissions and notifications.
 * Argument-free Enable and Disable pairs toggle global settings.
 */
namespace Galtarix.Reporting.Integration
{
    using System;
    using System.Collections.Generic;

    public interface IAdminSession
    {
        /// <summary>
        /// This overload has no user type; the flag named for logon success comes last, so failed
        /// attempts go through the same call.
        /// </summary>
        void Logon(string userId, string userName, bool bSuccessfulLogon);

        /// <summary>
        /// Same as the overload above, plus a ReportingUserType placed between the user name and
        /// the success flag.
        /// </summary>
        void Logon(string userId, string userName, ReportingUserType userType, bool isLogonSuccess);

        /// <summary>
        /// Takes no arguments, so an implementation can only tell which session ends from its own
        /// instance state.
        /// </summary>
        void Logoff();

        /// <summary>
        /// From here through GenericAction, every call starts with actionId then contextId,
        /// followed by IAdminParam values.
        /// </summary>
        void CreateObject(int actionId, int contextId, IAdminParam Object);

        void DeleteObject(int actionId, int contextId, IAdminParam Object);

        /// <summary>
        /// The second IAdminParam describes the import source; ExportObject mirrors this with a
        /// destination.
        /// </summary>
        void ImportObject(int actionId, int contextId, IAdminParam importedObject, IAdminParam importSource);

        void ExportObject(int actionId, int contextId, IAdminParam exportedObject, IAdminParam exportDestination);

        void GlobalAction(int actionId, int contextId);

        void ActionOnObject(int actionId, int contextId, IAdminParam onObject);

        void SetAttribute(int actionId, int contextId, IAdminParam Object, IAdminParam attribute);

        /// <summary>
        /// Unlike SetAttribute, both the new and the old attribute are passed, so both values reach
        /// the implementation in one call.
        /// </summary>
        void ChangeAttribute(int actionId, int contextId, IAdminParam Object, IAdminParam attribute, IAdminParam oldAttribute);

        /// <summary>
        /// The old and new names are IAdminParam values here, while the string-based renames such
        /// as BatchClassRename take plain names.
        /// </summary>
        void RenameObject(int actionId, int contextId, IAdminParam oldName, IAdminParam newName);

        void CopyObject(int actionId, int contextId, IAdminParam sourceObject, IAdminParam destinationObject);

        /// <summary>
        /// object1 and object2 are positional only; the signature gives neither one a distinct
        /// role, and UnlinkObjects takes the same pair.
        /// </summary>
        void LinkObjects(int actionId, int contextId, IAdminParam object1, IAdminParam object2);

        void UnlinkObjects(int actionId, int contextId, IAdminParam object1, IAdminParam object2);

        /// <summary>
        /// Catch-all form where actionType is a plain int and the list may hold any number of
        /// IAdminParam values, for actions no typed method covers.
        /// </summary>
        void GenericAction(int actionId, int contextId, int actionType, IList<IAdminParam> parameters);

        /// <summary>
        /// From here on, members take plain strings instead of IAdminParam and carry no actionId or
        /// contextId.
        /// </summary>
        void UserCreate(string user);

        void UserRemove(string user);

        /// <summary>
        /// cabName is passed alongside the user name; the group and batch class import and export
        /// methods take the same argument.
        /// </summary>
        void UserImport(string user, string cabName);

        void UserExport(string user, string cabName);

        /// <summary>
        /// Takes no user or group, unlike the profile management methods that follow, which name
        /// one.
        /// </summary>
        void EnableUserProfiles();

        void DisableUserProfiles();

        void UserAllowProfileManagement(string user);

        void UserForbidProfileManagement(string user);

        void UserCopy(string originalName, string newName);

        void UserEnableAdminAccess(string user);

        void UserDisableAdminAccess(string user);
        
        /// <summary>
        /// Assigned modules and classes each come as an add and remove pair, for users here and for
        /// groups below.
        /// </summary>
        void UserAddAssignedModule(string user, string module);
        
        void UserRemoveAssignedModule(string user, string module);
        
        void UserAddAssignedClass(string user, string batchClass);
        
        void UserRemoveAssignedClass(string user, string batchClass);
        
        void GroupCreate(string group);
        
        void GroupRemove(string group);
        
        void GroupImport(string group, string cabName);
        
        void GroupExport(string group, string cabName);

        void GroupAllowProfileManagement(string group);
        
        void GroupForbidProfileManagement(string group);
        
        void GroupCopy(string originalName, string newName);
        
        void GroupEnableAdminAccess(string group);
        
        void GroupDisableAdminAccess(string group);
        
        void GroupAddAssignedModule(string group, string module);
        
        void GroupRemoveAssignedModule(string group, string module);
        
        void GroupAddAssignedClass(string group, string batchClass);
        
        void GroupRemoveAssignedClass(string group, string batchClass);
        
        void GroupEditMembers(string group);
        
        /// <summary>
        /// Each batch class member takes a version beside the class name, so the same name can be
        /// addressed at different versions.
        /// </summary>
        void BatchClassCreate(string bClass, string version);
        
        void BatchClassRemove(string bClass, string version);
        
        void BatchClassImport(string bClass, string version, string cabName);
        
        void BatchClassExport(string bClass, string version, string cabName);
        
        /// <summary>
        /// Argument order is original name, new name, then version, whereas the other batch class
        /// members put the version straight after the class name.
        /// </summary>
        void BatchClassRename(string originalName, string newName, string version);
        
        void BatchClassPublish(string bClass, string version);
        
        void BatchClassInsertDocClass(string bClass, string version, string docClass);
        
        void BatchClassRemoveDocClass(string bClass, string version, string docClass);
        
        void BatchClassInsertFolderClass(string bClass, string version, string fClass);
        
        void BatchClassRemoveFolderClass(string bClass, string version, string fClass);
        
        /// <summary>
        /// Only batch class member with no matching remove; it takes the menu text as a plain
        /// string.
        /// </summary>
        void BatchClassSelectKtmMenu(string bClass, string version, string menuText);
        
        void BatchClassInsertQueue(string bClass, string version, string queue);
        
        void BatchClassRemoveQueue(string bClass, string version, string queue);
        
        void BatchClassInsertWorkflowAgent(string bClass, string version, string agent);
        
        void BatchClassRemoveWorkflowAgent(string bClass, string version, string agent);
        
        /// <summary>
        /// Export connectors are addressed by id as well as name and version, both when added and
        /// when removed.
        /// </summary>
        void ExportConnectorAdd(string id, string name, string version);
        
        void ExportConnectorRemove(string id, string name, string version);
        
        void CustomModuleAdd(string module, string version);

        void CustomModuleRemove(string module, string version);

        void WorkflowAgentAdd(string name, string version);
        
        void WorkflowAgentRemove(string name, string version);
        
        /// <summary>
        /// Script members for field types, folder classes, document classes and recognition
        /// profiles come as Add and Edit pairs with no Remove.
        /// </summary>
        void FieldTypeAddScript(string fieldType);
        
        void FieldTypeEditScript(string fieldType);

        void FolderClassAddValidationScript(string folderClass);
        
        void FolderClassEditValidationScript(string folderClass);
        
        void DocumentClassAddValidationScript(string docClass);
        
        void DocumentClassEditValidationScript(string docClass);

        void RecognitionProfileAddScript(string recProfile);
        
        void RecognitionProfileEditScript(string recProfile);
        
        /// <summary>
        /// Shortcut members take the shortcut name first; the second argument names the form type,
        /// profile, user or group concerned.
        /// </summary>
        void ShortcutAdd(string shortCut);
        
        void ShortcutRemove(string shortCut);

        void ShortcutChangeFormType(string shortCut, string formType);

        void ShortcutAddProfile(string shortCut, string profile);

        void ShortcutRemoveProfile(string shortCut, string profile);

        void ShortcutAddUser(string shortCut, string user);

        void ShortcutRemoveUser(string shortCut, string user);

        void ShortcutAddGroup(string shortCut, string group);

        void ShortcutRemoveGroup(string shortCut, string group);

        void DeviceAdd(string device);
        
        void DeviceRemove(string device);

        void DeviceProfileAdd(string profile);

        void DeviceProfileRemove(string profile);
        
        /// <summary>
        /// Takes only a profile name, so no device is involved in choosing the default.
        /// </summary>
        void DeviceProfileMakeDefault(string profile);
        
        void DeviceProfileAddDevice(string profile, string device);

        void DeviceProfileRemoveDevice(string profile, string device);

        /// <summary>
        /// Client permission sets are named by string; users, groups and activities are then added
        /// or removed by name.
        /// </summary>
        void ClientPermissionsAdd(string clientPermissions);
        
        void ClientPermissionsRemove(string clientPermissions);

        void ClientPermissionsAddUser(string clientPermissions, string user);

        void ClientPermissionsRemoveUser(string clientPermissions, string user);

        void ClientPermissionsAddGroup(string clientPermissions, string group);
        
        void ClientPermissionsRemoveGroup(string clientPermissions, string group);
        
        void ClientPermissionsAddActivity(string clientPermissions, string activity);
        
        void ClientPermissionsRemoveActivity(string clientPermissions, string activity);

        /// <summary>
        /// A notification is identified by its name together with an int type, and every
        /// notification member takes both.
        /// </summary>
        void NotificationAdd(string notification, int type);
        
        void NotificationRemove(string notification, int type);
        
        void NotificationEnable(string notification, int type);
        
        void NotificationDisable(string notification, int type);
        
        void NotificationAddShortcut(string notification, int type, string shortcut);
        
        void NotificationRemoveShortcut(string notification, int type, string shortcut);
        
        void NotificationAddFormType(string notification, int type, string formType);
        
        void NotificationRemoveFormType(string notification, int type, string formType);

        /// <summary>
        /// These four take no arguments and form Enable and Disable pairs for auto registration and
        /// single sign-on.
        /// </summary>
        void EnableAutoRegistration();
        void DisableAutoRegistration();
        void EnableSingleSignon();
        void DisableSingleSignon();
    }
}
