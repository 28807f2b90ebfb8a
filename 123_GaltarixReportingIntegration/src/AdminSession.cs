/*
 * Records administrative actions as reporting events. Each public method builds an admin action
 * record and fills in its numeric action, context and type codes and up to five parameters. It
 * then stamps the record with user and module data from the shared session info and hands it to
 * Reporting.SendData under the name "AdminAction". The named methods for users, groups, batch
 * classes, shortcuts and so on only pick fixed codes, wrap their strings with
 * Reporting.CreateAdminParam and call one of the typed primitives such as CreateObject or
 * LinkObjects. Each primitive ends in the private SendData, which adds a per-session sequence
 * number, a UTC timestamp and a new GUID. A successful Logon writes the current user into the
 * session info and Logoff clears it, so actions sent between the two carry that user.
 */
using System;
using System.Reflection;
using System.Collections.Generic;
using System.Linq;
using Galtarix.Reporting.Integration.DTO.Interfaces;
using Galtarix.Reporting.Integration.Logging;

namespace Galtarix.Reporting.Integration
{
    /// <summary>
    /// Holds one session's reporting context. An instance keeps a reference to a single
    /// ISessionInfo for its whole life, and every send reads that object again at send time, so
    /// values changed on it before a call show up in the next record.
    /// </summary>
    internal class AdminSession:IAdminSession
    {
        /// <summary>
        /// Gets a log entry from every public method and also from the primitives those methods
        /// call. One convenience call such as UserCreate therefore leaves two entries: its own and
        /// the CreateObject call beneath it.
        /// </summary>
        private readonly CallTracker _tracker = new CallTracker();
        /// <summary>
        /// Session state that Logon and SendData read for user, module, site, station, machine,
        /// product, app and tenant values. Logon and Logoff also write its user fields.
        /// </summary>
        private ISessionInfo _info;
        /// <summary>
        /// Supplies a fresh admin action record for each call, so no record is reused between
        /// sends.
        /// </summary>
        private DTOFactory _factory;
        /// <summary>
        /// Lock object for GetSequenceNum; only its reference matters, and the text is never read.
        /// </summary>
        private string _lockSequence = "lockSequence";
        /// <summary>
        /// Last sequence number handed out. It starts at zero, so the first action of a session
        /// gets 1, and it is only changed under the lock in GetSequenceNum.
        /// </summary>
        private int _sequence_num;

        /// <summary>
        /// Stores the session info as given, without checks, and creates the factory that every
        /// action method takes its records from.
        /// </summary>
        public AdminSession(ISessionInfo pInfo)
        {
            _info = pInfo;
            _factory = new DTOFactory();
        }

        /// <summary>
        /// Overload for callers that do not name a user type. It forwards with
        /// ReportingUserType.WindowsUser, so a successful call also leaves that type in the session
        /// info.
        /// </summary>
        public void Logon(string userId, string userName, bool bSuccessfulLogon)
        {
            Logon(userId, userName, ReportingUserType.WindowsUser, bSuccessfulLogon);
        }

        /// <summary>
        /// Sends a logon record whatever the outcome and, only on success, makes the user current
        /// for the actions that follow. It fills the record itself instead of calling SendData,
        /// because SendData takes user id and name from the session info, which at this point still
        /// holds the previous user.
        /// </summary>
        public void Logon(string userId, string userName, ReportingUserType userType, bool isLogonSuccess)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), userId, userName, isLogonSuccess);
            var action = _factory.CreateAdminAction();            
            // ActionId 1 marks a successful logon and 2 a failed one; both use ContextId 0 and
            // share ActionTypeId 5 with GlobalAction.
            action.ActionId = (isLogonSuccess) ? 1 : 2;
            action.ContextId = 0;
            action.ActionTypeId = 5;

            // User id and name come from the arguments, so a failed logon is still recorded under
            // the name that was tried while the session info keeps its earlier user.
            action.ActionUser = userId;
            action.ActionUserFullname = userName;
            // The user type comes from the argument here. SendData reads _info.UserType, which
            // this method sets only after a successful logon.
            action.ActionUserType = (int)userType;
            // Module, site, station, machine and product values come from the session info just as
            // in SendData, so logon records and later actions carry the same context.
            action.ActionModName = _info.ModuleName;
            // Falls back to the module name when no module id is set. For example, a ModuleId of
            // null or "" with ModuleName "Scan" gives ActionModId "Scan".
            action.ActionModId = (string.IsNullOrEmpty(_info.ModuleId)) ? _info.ModuleName : _info.ModuleId;
            action.ActionSiteId = _info.SiteId;
            action.ActionSiteName = _info.SiteName;
            action.ActionStationId = _info.Station;
            action.ActionMachineName = _info.MachineName;
            action.ActionProductId = (int)_info.ProductId;
                     
            // Converted to UTC, the same as in SendData.
            action.ActionDatetime = DateTime.Now.ToUniversalTime();            
            // Logon draws from the same counter as every other action, so its number takes its
            // place in the session's single sequence.
            action.SequenceNum = GetSequenceNum();
            // A new GUID per record, so two records with otherwise equal fields still have
            // distinct ids.
            action.AdminActionId = Guid.NewGuid().ToString();

            // Sent before the session info is updated below, so the record's user fields come only
            // from the arguments.
            Reporting.SendData("AdminAction", action, _info.AppId, _info.GetTenantCode());

            // A failed logon leaves the current user untouched, so later actions still report
            // whoever was current before.
            if (isLogonSuccess)
            {
                // From here on, SendData reports this user and type on every action until Logon or
                // Logoff changes them.
                _info.UserId = userId;
                _info.UserName = userName;
                _info.UserType = userType;
            }
        }

        /// <summary>
        /// Sends a global action with ActionId 0 and ContextId 0 before clearing the user, so the
        /// logoff record still carries the departing user. Swapping the two steps would send it
        /// with empty user fields.
        /// </summary>
        public void Logoff()
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod());
            GlobalAction(0, 0);
            // Only the id and name are reset here, both to empty strings.
            _info.UserId = "";
            _info.UserName = "";
        }

        /// <summary>
        /// The primitives from here to UnlinkObjects share one pattern: a new record gets the
        /// caller's action and context codes plus a fixed ActionTypeId, SetParameters copies the
        /// IAdminParam arguments in order into slots P1 upward, and SendData stamps and sends the
        /// record. CreateObject uses type 1 and fills only P1.
        /// </summary>
        public void CreateObject(int actionId, int contextId, IAdminParam Object)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), actionId, contextId, Object);
            IAdminAction action = _factory.CreateAdminAction();
            action.ActionId = actionId;
            action.ContextId = contextId;
            action.ActionTypeId = 1;
            // Wrapping the single object in an array lets every primitive share SetParameters.
            SetParameters(new IAdminParam[]{Object}, action);
            SendData(action);
        }

        /// <summary>
        /// Type 2, with the one object in P1.
        /// </summary>
        public void DeleteObject(int actionId, int contextId, IAdminParam Object)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), actionId, contextId, Object);
            IAdminAction action = _factory.CreateAdminAction();
            action.ActionId = actionId;
            action.ContextId = contextId;
            action.ActionTypeId = 2;
            SetParameters(new IAdminParam[]{Object}, action);
            SendData(action);
        }

        /// <summary>
        /// Type 3; the imported object goes to P1 and its source to P2, so swapping the arguments
        /// swaps their meaning in the report.
        /// </summary>
        public void ImportObject(int actionId, int contextId,IAdminParam importedObject,IAdminParam importSource)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), actionId, contextId, importedObject, importSource);
            IAdminAction action = _factory.CreateAdminAction();
            action.ActionId = actionId;
            action.ContextId = contextId;
            action.ActionTypeId = 3;
            SetParameters(new IAdminParam[] { importedObject, importSource }, action);
            SendData(action);
        }

        /// <summary>
        /// Type 4; the exported object goes to P1 and the destination to P2.
        /// </summary>
        public void ExportObject(int actionId, int contextId, IAdminParam exportedObject, IAdminParam exportDestination)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), actionId, contextId, exportedObject, exportDestination);
            IAdminAction action = _factory.CreateAdminAction();
            action.ActionId = actionId;
            action.ContextId = contextId;
            action.ActionTypeId = 4;
            SetParameters(new IAdminParam[] { exportedObject, exportDestination }, action);
            SendData(action);
        }

        /// <summary>
        /// Type 5 with no parameters, so no P slot is set by this method. It is used for switches
        /// that involve no object, and by Logoff.
        /// </summary>
        public void GlobalAction(int actionId, int contextId)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), actionId, contextId);
            IAdminAction action = _factory.CreateAdminAction();
            action.ActionId = actionId;
            action.ContextId = contextId;
            action.ActionTypeId = 5;
            SendData(action);
        }

        /// <summary>
        /// Type 6, with the single object in P1. Many of the enable, disable, publish and script
        /// methods below go through here.
        /// </summary>
        public void ActionOnObject(int actionId, int contextId, IAdminParam onObject)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), actionId, contextId, onObject);
            IAdminAction action = _factory.CreateAdminAction();
            action.ActionId = actionId;
            action.ContextId = contextId;
            action.ActionTypeId = 6;
            SetParameters(new IAdminParam[]{onObject}, action);
            SendData(action);
        }

        /// <summary>
        /// Type 7; the object goes to P1 and the attribute to P2. BatchClassSelectKtmMenu is its
        /// only caller in this class.
        /// </summary>
        public void SetAttribute(int actionId, int contextId,IAdminParam Object,IAdminParam attribute)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), actionId, contextId, Object, attribute);
            IAdminAction action = _factory.CreateAdminAction();
            action.ActionId = actionId;
            action.ContextId = contextId;
            action.ActionTypeId = 7;
            SetParameters(new IAdminParam[] { Object, attribute }, action);
            SendData(action);
        }

        /// <summary>
        /// Type 8, the only typed primitive that fills three slots: the object, new attribute and
        /// old attribute go to P1, P2 and P3.
        /// </summary>
        public void ChangeAttribute(int actionId, int contextId, IAdminParam Object, IAdminParam attribute, IAdminParam oldAttribute)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), actionId, contextId, Object, attribute, oldAttribute);
            IAdminAction action = _factory.CreateAdminAction();
            action.ActionId = actionId;
            action.ContextId = contextId;
            action.ActionTypeId = 8;
            SetParameters(new IAdminParam[] { Object, attribute, oldAttribute}, action);
            SendData(action);
        }

        /// <summary>
        /// Type 9; the old name goes to P1 and the new name to P2.
        /// </summary>
        public void RenameObject(int actionId, int contextId, IAdminParam oldName, IAdminParam newName)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), actionId, contextId, oldName, newName);
            IAdminAction action = _factory.CreateAdminAction();
            action.ActionId = actionId;
            action.ContextId = contextId;
            action.ActionTypeId = 9;
            SetParameters(new IAdminParam[]{oldName,newName}, action);
            SendData(action);
        }

        /// <summary>
        /// Type 10; the source goes to P1 and the copy to P2.
        /// </summary>
        public void CopyObject(int actionId, int contextId, IAdminParam sourceObject, IAdminParam destinationObject)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), actionId, contextId, sourceObject, destinationObject);
            IAdminAction action = _factory.CreateAdminAction();
            action.ActionId = actionId;
            action.ContextId = contextId;
            action.ActionTypeId = 10;
            SetParameters(new IAdminParam[]{sourceObject,destinationObject}, action);
            SendData(action);
        }

        /// <summary>
        /// Type 11; the two objects fill P1 and P2 in argument order. The convenience methods pass
        /// first the object their own name starts with, so ShortcutAddUser sends the shortcut in P1
        /// and the user in P2.
        /// </summary>
        public void LinkObjects(int actionId, int contextId,IAdminParam object1, IAdminParam object2)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), actionId, contextId, object1, object2);
            IAdminAction action = _factory.CreateAdminAction();
            action.ActionId = actionId;
            action.ContextId = contextId;
            action.ActionTypeId = 11;
            SetParameters(new IAdminParam[]{object1,object2}, action);
            SendData(action);
        }

        /// <summary>
        /// Type 12, with the same argument order as LinkObjects, so a link and its removal carry
        /// matching P1 and P2.
        /// </summary>
        public void UnlinkObjects(int actionId, int contextId, IAdminParam object1, IAdminParam object2)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), actionId, contextId, object1, object2);
            IAdminAction action = _factory.CreateAdminAction();
            action.ActionId = actionId;
            action.ContextId = contextId;
            action.ActionTypeId = 12;
            SetParameters(new IAdminParam[]{ object1, object2 }, action);
            SendData(action);
        }

        /// <summary>
        /// Lets the caller choose ActionTypeId and any number of parameters, but SetParameters
        /// keeps only the first five and drops the rest. This overload is reached only from the
        /// public one below.
        /// </summary>
        private void GenericAction(int actionId,int contextId,int actionType,IAdminParam[] Parameters)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), actionId, contextId, actionType, Parameters);
            IAdminAction action = _factory.CreateAdminAction();
            action.ActionId = actionId;
            action.ContextId = contextId;
            action.ActionTypeId = actionType;
            SetParameters(Parameters, action);
            SendData(action);
        }

        /// <summary>
        /// Public entry for custom actions; it copies the list to an array and hands it on. A null
        /// list makes ToArray throw ArgumentNullException before anything is sent. Both overloads
        /// log, so one call leaves two tracker entries.
        /// </summary>
        public void GenericAction(int actionId, int contextId, int actionType, IList<IAdminParam> parameters)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), actionId, contextId, actionType, parameters);
            GenericAction(actionId, contextId, actionType, parameters.ToArray());
        }


        /// <summary>
        /// Notification methods wrap the notification text with the caller's own type code and no
        /// version, and all use ContextId 4 with ActionIds 901 to 908. The caller's type is passed
        /// through unchanged as the parameter's type code.
        /// </summary>
        public void NotificationAdd(string notification, int type)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), notification, type);
            IAdminParam notif = Reporting.CreateAdminParam(type, notification, null);
            // NotificationAdd logs itself and then CreateObject logs again, as happens with every
            // wrapper here.
            CreateObject(901, 4, notif);
        }

        public void NotificationRemove(string notification, int type)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), notification, type);
            IAdminParam notif = Reporting.CreateAdminParam(type, notification, null);
            DeleteObject(902, 4, notif);
        }

        public void NotificationEnable(string notification, int type)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), notification, type);
            IAdminParam notif = Reporting.CreateAdminParam(type, notification, null);
            // Enable and disable share the ActionOnObject type and differ only in ActionId, 903
            // versus 904.
            ActionOnObject(903, 4, notif);
        }

        public void NotificationDisable(string notification, int type)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), notification, type);
            IAdminParam notif = Reporting.CreateAdminParam(type, notification, null);
            ActionOnObject(904, 4, notif);
        }

        public void NotificationAddShortcut(string notification, int type, string shortcut)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), notification, type, shortcut);
            IAdminParam notif = Reporting.CreateAdminParam(type, notification, null);
            // The shortcut is wrapped with code 15, the same code ShortcutAdd and the other
            // shortcut methods use for a shortcut.
            IAdminParam sho = Reporting.CreateAdminParam(15, shortcut, null);
            LinkObjects(905, 4, notif, sho);
        }

        public void NotificationRemoveShortcut(string notification, int type, string shortcut)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), notification, type, shortcut);
            IAdminParam notif = Reporting.CreateAdminParam(type, notification, null);
            IAdminParam sho = Reporting.CreateAdminParam(15, shortcut, null);
            UnlinkObjects(906, 4, notif, sho);
        }

        public void NotificationAddFormType(string notification, int type, string formType)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), notification, type, formType);
            IAdminParam notif = Reporting.CreateAdminParam(type, notification, null);
            // Form types are wrapped with code 14, both here and in ShortcutChangeFormType.
            IAdminParam form = Reporting.CreateAdminParam(14, formType, null);
            LinkObjects(907, 4, notif, form);
        }

        public void NotificationRemoveFormType(string notification, int type, string formType)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), notification, type, formType);
            IAdminParam notif = Reporting.CreateAdminParam(type, notification, null);
            IAdminParam form = Reporting.CreateAdminParam(14, formType, null);
            UnlinkObjects(908, 4, notif, form);
        }

        /// <summary>
        /// User methods use ContextId 2 and ActionIds 201 to 215, and wrap every user name with
        /// code 7 and no version. Only the ActionId separates, for example, enabling admin access
        /// (206) from allowing profile management (214), since both use the ActionOnObject type.
        /// </summary>
        public void UserCreate(string user)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), user);
            IAdminParam usr = Reporting.CreateAdminParam(7, user, null);
            CreateObject(201, 2, usr);
        }

        public void UserRemove(string user)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), user);
            IAdminParam usr = Reporting.CreateAdminParam(7, user, null);
            DeleteObject(202, 2, usr);
        }

        public void UserImport(string user, string cabName)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), user, cabName);
            IAdminParam usr = Reporting.CreateAdminParam(7, user, null);
            // Cab names are wrapped with code 9 and go to P2; user, group and batch class imports
            // and exports all do the same.
            IAdminParam cab = Reporting.CreateAdminParam(9, cabName, null);
            ImportObject(203, 2, usr, cab);
        }

        public void UserExport(string user, string cabName)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), user, cabName);
            IAdminParam usr = Reporting.CreateAdminParam(7, user, null);
            IAdminParam cab = Reporting.CreateAdminParam(9, cabName, null);
            ExportObject(204, 2, usr, cab);
        }

        /// <summary>
        /// No object is involved, so only the ActionId, 212 or 213, separates enabling from
        /// disabling.
        /// </summary>
        public void EnableUserProfiles()
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod());
            GlobalAction(212, 2);
        }

        public void DisableUserProfiles()
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod());
            GlobalAction(213, 2);
        }

        public void UserAllowProfileManagement(string user)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), user);
            IAdminParam usr = Reporting.CreateAdminParam(7, user, null);
            ActionOnObject(214, 2, usr);
        }

        public void UserForbidProfileManagement(string user)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), user);
            IAdminParam usr = Reporting.CreateAdminParam(7, user, null);
            ActionOnObject(215, 2, usr);
        }

        public void UserCopy(string originalName, string newName)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), originalName, newName);
            // Both names use code 7, so P1 and P2 differ only in value: P1 holds the original and
            // P2 the new name.
            IAdminParam origUser = Reporting.CreateAdminParam(7, originalName, null);
            IAdminParam newUser = Reporting.CreateAdminParam(7, newName, null);
            CopyObject(205, 2, origUser, newUser);
        }

        public void UserEnableAdminAccess(string user)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), user);
            IAdminParam usr = Reporting.CreateAdminParam(7, user, null);
            ActionOnObject(206, 2, usr);
        }

        public void UserDisableAdminAccess(string user)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), user);
            IAdminParam usr = Reporting.CreateAdminParam(7, user, null);
            ActionOnObject(209, 2, usr);
        }

        public void UserAddAssignedModule(string user, string modId)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), user, modId);
            IAdminParam usr = Reporting.CreateAdminParam(7, user, null);
            // Module ids are wrapped with code 11, which CustomModuleAdd also uses for custom
            // modules.
            IAdminParam mod = Reporting.CreateAdminParam(11, modId, null);
            LinkObjects(207, 2, usr, mod);
        }

        public void UserRemoveAssignedModule(string user, string modId)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), user, modId);
            IAdminParam usr = Reporting.CreateAdminParam(7, user, null);
            IAdminParam mod = Reporting.CreateAdminParam(11, modId, null);
            UnlinkObjects(210, 2, usr, mod);
        }

        public void UserAddAssignedClass(string user, string batchClass)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), user, batchClass);
            IAdminParam usr = Reporting.CreateAdminParam(7, user, null);
            // Batch classes are wrapped with code 1 but no version here, while the batch class
            // methods below pass one.
            IAdminParam batch = Reporting.CreateAdminParam(1, batchClass, null);
            LinkObjects(208, 2, usr, batch);
        }

        public void UserRemoveAssignedClass(string user, string batchClass)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), user, batchClass);
            IAdminParam usr = Reporting.CreateAdminParam(7, user, null);
            IAdminParam batch = Reporting.CreateAdminParam(1, batchClass, null);
            UnlinkObjects(211, 2, usr, batch);
        }


        /// <summary>
        /// Group methods follow the user methods, with code 8 for the group, ContextId 2 and
        /// ActionIds 301 to 314. Groups and users share one context and stay apart by ActionId and
        /// parameter type.
        /// </summary>
        public void GroupCreate(string group)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), group);
            IAdminParam grp = Reporting.CreateAdminParam(8, group, null);
            CreateObject(301, 2, grp);
        }

        public void GroupRemove(string group)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), group);
            IAdminParam grp = Reporting.CreateAdminParam(8, group, null);
            DeleteObject(302, 2, grp);
        }

        public void GroupImport(string group, string cabName)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), group, cabName);
            IAdminParam grp = Reporting.CreateAdminParam(8, group, null);
            IAdminParam cab = Reporting.CreateAdminParam(9, cabName, null);
            // As in the user methods, the group goes to P1 and the cab to P2.
            ImportObject(303, 2, grp, cab);
        }

        public void GroupAllowProfileManagement(string group)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), group);
            IAdminParam grp = Reporting.CreateAdminParam(8, group, null);
            ActionOnObject(313, 2, grp);
        }

        public void GroupForbidProfileManagement(string group)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), group);
            IAdminParam grp = Reporting.CreateAdminParam(8, group, null);
            ActionOnObject(314, 2, grp);
        }

        public void GroupExport(string group, string cabName)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), group, cabName);
            IAdminParam grp = Reporting.CreateAdminParam(8, group, null);
            IAdminParam cab = Reporting.CreateAdminParam(9, cabName, null);
            ExportObject(304, 2, grp, cab);
        }

        public void GroupCopy(string originalName, string newName)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), originalName, newName);
            // The original group goes to P1 and the new group to P2, both with code 8.
            IAdminParam origGroup = Reporting.CreateAdminParam(8, originalName, null);
            IAdminParam newGroup = Reporting.CreateAdminParam(8, newName, null);
            CopyObject(305, 2, origGroup, newGroup);
        }

        public void GroupEnableAdminAccess(string group)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), group);
            IAdminParam grp = Reporting.CreateAdminParam(8, group, null);
            ActionOnObject(306, 2, grp);
        }

        public void GroupDisableAdminAccess(string group)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), group);
            IAdminParam grp = Reporting.CreateAdminParam(8, group, null);
            ActionOnObject(310, 2, grp);
        }

        public void GroupAddAssignedModule(string group, string modId)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), group, modId);
            IAdminParam grp = Reporting.CreateAdminParam(8, group, null);
            IAdminParam mod = Reporting.CreateAdminParam(11, modId, null);
            LinkObjects(307, 2, grp, mod);
        }

        public void GroupRemoveAssignedModule(string group, string modId)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), group, modId);
            IAdminParam grp = Reporting.CreateAdminParam(8, group, null);
            IAdminParam mod = Reporting.CreateAdminParam(11, modId, null);
            UnlinkObjects(311, 2, grp, mod);
        }

        public void GroupAddAssignedClass(string group, string batchClass)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), group, batchClass);
            IAdminParam grp = Reporting.CreateAdminParam(8, group, null);
            IAdminParam batch = Reporting.CreateAdminParam(1, batchClass, null);
            LinkObjects(308, 2, grp, batch);
        }

        public void GroupRemoveAssignedClass(string group, string batchClass)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), group, batchClass);
            IAdminParam grp = Reporting.CreateAdminParam(8, group, null);
            IAdminParam batch = Reporting.CreateAdminParam(1, batchClass, null);
            UnlinkObjects(312, 2, grp, batch);
        }

        public void GroupEditMembers(string group)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), group);
            // Sends one ActionOnObject record naming only the group; which members changed is not
            // part of the record.
            IAdminParam grp = Reporting.CreateAdminParam(8, group, null);
            ActionOnObject(309, 2, grp);
        }


        //-------------------------Batch Class OBJECT TYPE----------------------------------------------
        public void BatchClassCreate(string bClass, string version)
        {
            // Batch class methods use ContextId 1 and ActionIds 101 to 115, and their batch class
            // parameter carries the version. For example, BatchClassCreate("Invoices", "2") sends
            // ActionTypeId 1, ActionId 101 and ContextId 1, with one parameter built from code 1,
            // "Invoices" and "2".
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), bClass, version);
            IAdminParam batch = Reporting.CreateAdminParam(1, bClass, version);
            CreateObject(101, 1, batch);
        }

        public void BatchClassRemove(string bClass, string version)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), bClass, version);
            IAdminParam batch = Reporting.CreateAdminParam(1, bClass, version);
            DeleteObject(102, 1, batch);
        }

        public void BatchClassImport(string bClass, string version, string cabName)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), bClass, version, cabName);
            IAdminParam batch = Reporting.CreateAdminParam(1, bClass, version);
            // Only the batch class parameter carries a version; the cab parameter gets null.
            IAdminParam cab = Reporting.CreateAdminParam(9, cabName, null);
            ImportObject(104, 1, batch, cab);
        }

        public void BatchClassExport(string bClass, string version, string cabName)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), bClass, version, cabName);
            IAdminParam batch = Reporting.CreateAdminParam(1, bClass, version);
            IAdminParam cab = Reporting.CreateAdminParam(9, cabName, null);
            ExportObject(105, 1, batch, cab);
        }

        public void BatchClassRename(string originalName, string newName, string version)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), originalName, newName, version);
            // Both parameters get the same version, so a rename record shows a name change within
            // one version. The original name goes to P1 and the new name to P2.
            IAdminParam origBatch = Reporting.CreateAdminParam(1, originalName, version);
            IAdminParam newBatch = Reporting.CreateAdminParam(1, newName, version);
            RenameObject(106, 1, origBatch, newBatch);
        }

        public void BatchClassPublish(string bClass, string version)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), bClass, version);
            IAdminParam batch = Reporting.CreateAdminParam(1, bClass, version);
            // Publishing is sent as a plain ActionOnObject on the batch class, with ActionId 103.
            ActionOnObject(103, 1, batch);
        }

        public void BatchClassInsertDocClass(string bClass, string version, string docClass)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), bClass, version, docClass);
            IAdminParam batch = Reporting.CreateAdminParam(1, bClass, version);
            // The linked document class gets no version of its own; folder classes, queues and
            // workflow agents below are handled the same way.
            IAdminParam doc = Reporting.CreateAdminParam(2, docClass, null);
            LinkObjects(107, 1, batch, doc);
        }

        public void BatchClassRemoveDocClass(string bClass, string version, string docClass)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), bClass, version, docClass);
            IAdminParam batch = Reporting.CreateAdminParam(1, bClass, version);
            IAdminParam doc = Reporting.CreateAdminParam(2, docClass, null);
            UnlinkObjects(108, 1, batch, doc);
        }

        public void BatchClassInsertFolderClass(string bClass, string version, string fClass)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), bClass, version, fClass);
            IAdminParam batch = Reporting.CreateAdminParam(1, bClass, version);
            IAdminParam fol = Reporting.CreateAdminParam(3, fClass, null);
            LinkObjects(109, 1, batch, fol);
        }

        public void BatchClassRemoveFolderClass(string bClass, string version, string fClass)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), bClass, version, fClass);
            IAdminParam batch = Reporting.CreateAdminParam(1, bClass, version);
            IAdminParam fol = Reporting.CreateAdminParam(3, fClass, null);
            UnlinkObjects(110, 1, batch, fol);
        }

        public void BatchClassSelectKtmMenu(string bClass, string version, string menuText)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), bClass, version, menuText);
            IAdminParam batch = Reporting.CreateAdminParam(1, bClass, version);
            IAdminParam menu = Reporting.CreateAdminParam(4, menuText, null);
            // Goes through SetAttribute rather than LinkObjects, so the menu text lands in P2 of a
            // type 7 record.
            SetAttribute(111, 1, batch, menu);
        }

        public void BatchClassInsertQueue(string bClass, string version, string queue)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), bClass, version, queue);
            IAdminParam batch = Reporting.CreateAdminParam(1, bClass, version);
            IAdminParam que = Reporting.CreateAdminParam(5, queue, null);
            LinkObjects(112, 1, batch, que);
        }

        public void BatchClassRemoveQueue(string bClass, string version, string queue)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), bClass, version, queue);
            IAdminParam batch = Reporting.CreateAdminParam(1, bClass, version);
            IAdminParam que = Reporting.CreateAdminParam(5, queue, null);
            UnlinkObjects(113, 1, batch, que);
        }

        public void BatchClassInsertWorkflowAgent(string bClass, string version, string agent)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), bClass, version, agent);
            IAdminParam batch = Reporting.CreateAdminParam(1, bClass, version);
            IAdminParam wfa = Reporting.CreateAdminParam(6, agent, null);
            LinkObjects(114, 1, batch, wfa);
        }

        public void BatchClassRemoveWorkflowAgent(string bClass, string version, string agent)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), bClass, version, agent);
            IAdminParam batch = Reporting.CreateAdminParam(1, bClass, version);
            IAdminParam wfa = Reporting.CreateAdminParam(6, agent, null);
            UnlinkObjects(115, 1, batch, wfa);
        }

        //-------------------------CONFIGURATION OBJECT TYPE---------------------------------------------------
        public void ExportConnectorAdd(string id, string name, string version)
        {
            // Configuration methods use ContextId 3 and ActionIds 401 to 414. Add and remove pairs
            // such as this one and ExportConnectorRemove build the same parameter and differ only
            // in primitive and ActionId. Export connectors use code 10.
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), id, name, version);
            IAdminParam exp = Reporting.CreateAdminParam(10, name, version);
            CreateObject(401, 3, exp);
        }

        public void ExportConnectorRemove(string id, string name, string version)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), id, name, version);
            IAdminParam exp = Reporting.CreateAdminParam(10, name, version);
            DeleteObject(402, 3, exp);
        }

        public void CustomModuleAdd(string name, string version)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), name, version);
            IAdminParam cus = Reporting.CreateAdminParam(11, name, version);
            CreateObject(403, 3, cus);
        }

        public void CustomModuleRemove(string name, string version)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), name, version);
            IAdminParam cus = Reporting.CreateAdminParam(11, name, version);
            DeleteObject(404, 3, cus);
        }

        public void WorkflowAgentAdd(string name, string version)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), name, version);
            // Workflow agents use code 6, both here and in the batch class workflow agent methods.
            IAdminParam wfa = Reporting.CreateAdminParam(6, name, version);
            CreateObject(405, 3, wfa);
        }

        public void WorkflowAgentRemove(string name, string version)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), name, version);
            IAdminParam wfa = Reporting.CreateAdminParam(6, name, version);
            DeleteObject(406, 3, wfa);
        }

        public void FieldTypeAddScript(string fieldType)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), fieldType);
            // Script methods send only the object whose script was added or edited, through
            // ActionOnObject with no version. The add and edit variants differ only in ActionId,
            // for example 407 versus 408.
            IAdminParam sc = Reporting.CreateAdminParam(12, fieldType, null);
            ActionOnObject(407, 3, sc);
        }

        public void FieldTypeEditScript(string fieldType)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), fieldType);
            IAdminParam sc = Reporting.CreateAdminParam(12, fieldType, null);
            ActionOnObject(408, 3, sc);
        }

        public void FolderClassAddValidationScript(string folderClass)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), folderClass);
            // Folder and document classes reuse codes 3 and 2, the codes the batch class link
            // methods use for them.
            IAdminParam sc = Reporting.CreateAdminParam(3, folderClass, null);
            ActionOnObject(409, 3, sc);
        }

        public void FolderClassEditValidationScript(string folderClass)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), folderClass);
            IAdminParam sc = Reporting.CreateAdminParam(3, folderClass, null);
            ActionOnObject(410, 3, sc);
        }

        public void DocumentClassAddValidationScript(string docClass)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), docClass);
            IAdminParam sc = Reporting.CreateAdminParam(2, docClass, null);
            ActionOnObject(411, 3, sc);
        }

        public void DocumentClassEditValidationScript(string docClass)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), docClass);
            IAdminParam sc = Reporting.CreateAdminParam(2, docClass, null);
            ActionOnObject(412, 3, sc);
        }

        public void RecognitionProfileAddScript(string recProfile)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), recProfile);
            // Recognition profiles use code 13, the same code ShortcutAddProfile and
            // ShortcutRemoveProfile pass for a profile.
            IAdminParam sc = Reporting.CreateAdminParam(13, recProfile, null);
            ActionOnObject(413, 3, sc);
        }

        public void RecognitionProfileEditScript(string recProfile)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), recProfile);
            IAdminParam sc = Reporting.CreateAdminParam(13, recProfile, null);
            ActionOnObject(414, 3, sc);
        }

        //-------------------------INFRASTRUCTURE OBJECT TYPE-------------------------------------------------
        public void ShortcutAdd(string shortCut)
        {
            // Infrastructure methods share ContextId 4 with the notification methods and are told
            // apart by ActionId block: 501 to 509 for shortcuts, 601 to 605 for device profiles,
            // 701 and 702 for devices, 801 to 808 for client permissions, and 1001 to 1004 for the
            // global switches.
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), shortCut);
            IAdminParam sho = Reporting.CreateAdminParam(15, shortCut, null);
            CreateObject(501, 4, sho);
        }

        public void ShortcutRemove(string shortCut)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), shortCut);
            IAdminParam sho = Reporting.CreateAdminParam(15, shortCut, null);
            DeleteObject(502, 4, sho);
        }

        public void ShortcutChangeFormType(string shortCut, string formType)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), shortCut, formType);
            IAdminParam sho = Reporting.CreateAdminParam(15, shortCut, null);
            IAdminParam form = Reporting.CreateAdminParam(14, formType, null);
            // Changing a shortcut's form type is sent as a link with ActionId 509, not as an
            // attribute change, so only the new form type appears in the record.
            LinkObjects(509, 4, sho, form);
        }

        public void ShortcutAddProfile(string shortCut, string profile)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), shortCut, profile);
            IAdminParam sho = Reporting.CreateAdminParam(15, shortCut, null);
            IAdminParam pro = Reporting.CreateAdminParam(13, profile, null);
            LinkObjects(503, 4, sho, pro);
        }

        public void ShortcutRemoveProfile(string shortCut, string profile)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), shortCut, profile);
            IAdminParam sho = Reporting.CreateAdminParam(15, shortCut, null);
            IAdminParam pro = Reporting.CreateAdminParam(13, profile, null);
            UnlinkObjects(504, 4, sho, pro);
        }

        public void ShortcutAddUser(string shortCut, string user)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), shortCut, user);
            IAdminParam sho = Reporting.CreateAdminParam(15, shortCut, null);
            // Users and groups keep codes 7 and 8 here, as in the user and group methods.
            IAdminParam usr = Reporting.CreateAdminParam(7, user, null);
            LinkObjects(505, 4, sho, usr);
        }

        public void ShortcutRemoveUser(string shortCut, string user)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), shortCut, user);
            IAdminParam sho = Reporting.CreateAdminParam(15, shortCut, null);
            IAdminParam usr = Reporting.CreateAdminParam(7, user, null);
            UnlinkObjects(506, 4, sho, usr);
        }

        public void ShortcutAddGroup(string shortCut, string group)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), shortCut, group);
            IAdminParam sho = Reporting.CreateAdminParam(15, shortCut, null);
            IAdminParam grp = Reporting.CreateAdminParam(8, group, null);
            LinkObjects(507, 4, sho, grp);
        }

        public void ShortcutRemoveGroup(string shortCut, string group)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), shortCut, group);
            IAdminParam sho = Reporting.CreateAdminParam(15, shortCut, null);
            IAdminParam grp = Reporting.CreateAdminParam(8, group, null);
            UnlinkObjects(508, 4, sho, grp);
        }

        public void DeviceAdd(string device)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), device);
            // Devices use code 17 and device profiles code 16; DeviceProfileAddDevice and
            // DeviceProfileRemoveDevice put the profile in P1 and the device in P2.
            IAdminParam dev = Reporting.CreateAdminParam(17, device, null);
            CreateObject(701, 4, dev);
        }

        public void DeviceRemove(string device)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), device);
            IAdminParam dev = Reporting.CreateAdminParam(17, device, null);
            DeleteObject(702, 4, dev);
        }

        public void DeviceProfileAdd(string profile)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), profile);
            IAdminParam dev = Reporting.CreateAdminParam(16, profile, null);
            CreateObject(601, 4, dev);
        }

        public void DeviceProfileRemove(string profile)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), profile);
            IAdminParam dev = Reporting.CreateAdminParam(16, profile, null);
            DeleteObject(602, 4, dev);
        }

        public void DeviceProfileMakeDefault(string profile)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), profile);
            // Marking a default sends only the new default profile; the profile it replaces is not
            // named.
            IAdminParam dev = Reporting.CreateAdminParam(16, profile, null);
            ActionOnObject(603, 4, dev);
        }

        public void DeviceProfileAddDevice(string profile, string device)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), profile, device);
            IAdminParam pro = Reporting.CreateAdminParam(16, profile, null);
            IAdminParam dev = Reporting.CreateAdminParam(17, device, null);
            LinkObjects(604, 4, pro, dev);
        }

        public void DeviceProfileRemoveDevice(string profile, string device)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), profile, device);
            IAdminParam pro = Reporting.CreateAdminParam(16, profile, null);
            IAdminParam dev = Reporting.CreateAdminParam(17, device, null);
            UnlinkObjects(605, 4, pro, dev);
        }

        public void ClientPermissionsAdd(string clientPermissions)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), clientPermissions);
            // Client permission sets use code 18 and are linked to users, groups and activities
            // (code 19), with the permission set in P1 in each of those methods.
            IAdminParam cli = Reporting.CreateAdminParam(18, clientPermissions, null);
            CreateObject(801, 4, cli);
        }

        public void ClientPermissionsRemove(string clientPermissions)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), clientPermissions);
            IAdminParam cli = Reporting.CreateAdminParam(18, clientPermissions, null);
            DeleteObject(802, 4, cli);
        }

        public void ClientPermissionsAddUser(string clientPermissions, string user)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), clientPermissions, user);
            IAdminParam cli = Reporting.CreateAdminParam(18, clientPermissions, null);
            IAdminParam usr = Reporting.CreateAdminParam(7, user, null);
            LinkObjects(803, 4, cli, usr);
        }

        public void ClientPermissionsRemoveUser(string clientPermissions, string user)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), clientPermissions, user);
            IAdminParam cli = Reporting.CreateAdminParam(18, clientPermissions, null);
            IAdminParam usr = Reporting.CreateAdminParam(7, user, null);
            UnlinkObjects(804, 4, cli, usr);
        }

        public void ClientPermissionsAddGroup(string clientPermissions, string group)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), clientPermissions, group);
            IAdminParam cli = Reporting.CreateAdminParam(18, clientPermissions, null);
            IAdminParam grp = Reporting.CreateAdminParam(8, group, null);
            LinkObjects(805, 4, cli, grp);
        }

        public void ClientPermissionsRemoveGroup(string clientPermissions, string group)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), clientPermissions, group);
            IAdminParam cli = Reporting.CreateAdminParam(18, clientPermissions, null);
            IAdminParam grp = Reporting.CreateAdminParam(8, group, null);
            UnlinkObjects(806, 4, cli, grp);
        }

        public void ClientPermissionsAddActivity(string clientPermissions, string activity)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), clientPermissions, activity);
            IAdminParam cli = Reporting.CreateAdminParam(18, clientPermissions, null);
            IAdminParam act = Reporting.CreateAdminParam(19, activity, null);
            LinkObjects(807, 4, cli, act);
        }

        public void ClientPermissionsRemoveActivity(string clientPermissions, string activity)
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod(), clientPermissions, activity);
            IAdminParam cli = Reporting.CreateAdminParam(18, clientPermissions, null);
            IAdminParam act = Reporting.CreateAdminParam(19, activity, null);
            UnlinkObjects(808, 4, cli, act);
        }

        /// <summary>
        /// Global switches with ContextId 4 and no parameters; enable and disable differ only in
        /// ActionId.
        /// </summary>
        public void EnableAutoRegistration()
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod());
            GlobalAction(1001, 4);
        }

        public void DisableAutoRegistration()
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod());
            GlobalAction(1002, 4);
        }

        public void EnableSingleSignon()
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod());
            GlobalAction(1003, 4);
        }

        public void DisableSingleSignon()
        {
            _tracker.Log(this, MethodInfo.GetCurrentMethod());
            GlobalAction(1004, 4);
        }

        //----------------------------------hidden members--------------------------------------
        private int GetSequenceNum()
        {
            // Increments and reads under one lock, so concurrent senders on the same session never
            // get the same number and numbers rise by one per record: 1, 2, 3 and so on. Copying
            // into retVal inside the lock keeps another thread's increment from slipping in before
            // the return. In the default unchecked context the counter would wrap from
            // int.MaxValue to int.MinValue.
            int retVal = 0;
            lock (_lockSequence)
            {
                _sequence_num++;
                retVal = _sequence_num;
            }
            return retVal;
        }

        /// <summary>
        /// Completes a record built by a primitive. It sets the user, module, site, station,
        /// machine and product fields from the session info as it stands now, then adds a UTC time,
        /// the next sequence number and a new GUID as the record's id. Because the user is read
        /// here, whatever Logon or Logoff last wrote decides which user an action is reported
        /// under.
        /// </summary>
        private void SendData(IAdminAction action)
        {
            action.ActionUser = _info.UserId;
            action.ActionUserFullname = _info.UserName;
            action.ActionUserType = (int)_info.UserType;
            action.ActionModName = _info.ModuleName;
            // Same fallback as in Logon: an empty or null ModuleId is replaced by ModuleName.
            action.ActionModId = (string.IsNullOrEmpty(_info.ModuleId)) ? _info.ModuleName : _info.ModuleId;
            action.ActionSiteId = _info.SiteId;
            action.ActionSiteName = _info.SiteName;
            action.ActionStationId = _info.Station;
            action.ActionMachineName = _info.MachineName;
            action.ActionProductId = (int)_info.ProductId;
                     
            action.ActionDatetime = DateTime.Now.ToUniversalTime();            
            // Numbered just before sending, so the order of sequence numbers follows the order in
            // which records reach this point rather than the order in which callers started.
            action.SequenceNum = GetSequenceNum();
            action.AdminActionId = Guid.NewGuid().ToString();

            // Uses the same record name and the same sources for app id and tenant code as the
            // call in Logon.
            Reporting.SendData("AdminAction", action, _info.AppId, _info.GetTenantCode());
        }

        /// <summary>
        /// Copies parameters into the record's numbered slots by position: the first array entry
        /// fills P1Type, P1Value and P1Version, the second fills P2, and so on up to P5. Slots past
        /// the array's length are not touched, and an empty array sets nothing. For example, the
        /// three-entry array from ChangeAttribute fills P1 to P3 and leaves P4 and P5 unset by this
        /// method.
        /// </summary>
        private void SetParameters(IAdminParam[] paramArray, IAdminAction action)
        {
            int i = 1;
            foreach (IAdminParam param in paramArray)
            {
                switch (i)
                {
                    case 1:
                        action.P1Type = param.ParamType;
                        action.P1Value = param.ParamValue;
                        action.P1Version = param.ParamVersion;
                        break;
                    case 2:
                        action.P2Type = param.ParamType;
                        action.P2Value = param.ParamValue;
                        action.P2Version = param.ParamVersion;
                        break;
                    case 3:
                        action.P3Type = param.ParamType;
                        action.P3Value = param.ParamValue;
                        action.P3Version = param.ParamVersion;
                        break;
                    case 4:
                        action.P4Type = param.ParamType;
                        action.P4Value = param.ParamValue;
                        action.P4Version = param.ParamVersion;
                        break;
                    case 5:
                        action.P5Type = param.ParamType;
                        action.P5Value = param.ParamValue;
                        action.P5Version = param.ParamVersion;
                        break;

                }
                // Keeps counting past 5, so every entry after the fifth matches no case and is
                // dropped.
                i++;
            }
        }
    }
}
