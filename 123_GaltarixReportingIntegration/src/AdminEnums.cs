using System;

namespace Galtarix.Reporting.Integration
{
	/// <summary>
	/// Codes are explicit, so a member keeps its number when others are added; renumbering would
	/// change what an already recorded code means. NotSet is -1, so default(AdminType) is Generic,
	/// not NotSet.
	/// </summary>
	public enum AdminType
	{
		NotSet = -1,	// Invalid type
		Generic = 0,
		CreateObject = 1,
		DeleteObject = 2,
		ImportObject = 3,
		ExportObject = 4,
		GlobalAction = 5,
		ActionOnObject = 6,
		SetAttribute = 7,
		ChangeAttribute = 8,
		RenameObject = 9,
		CopyObject = 10,
		LinkObjects = 11,
		UnlinkObjects = 12,
		/// <summary>
		/// The custom bases sit at 10000, 20000 and 30000; built-in codes must stay below 10000 to
		/// keep clear of them.
		/// </summary>
		CustomKc = 10000,
		CustomKfs = 20000,
		CustomKtm = 30000,
	};
	
	//--------------------------------------------------
	public enum AdminContext
	{
		/// <summary>
		/// As in AdminType, default(AdminContext) is 0, which is Generic, so an unset field reads
		/// as Generic unless NotSet is assigned.
		/// </summary>
		NotSet = -1,
		Generic = 0,			// No associated modules - general actions
		BatchClass = 1,			// Batch class
		User = 2,				// User
		Customization = 3,		// ActionParameter customizations
		Kfs = 4,				// Galtarix Front Office Server
		CustomKc = 10000,
		CustomKfs = 20000,
        CustomKtm = 30000,
	};
	
	//--------------------------------------------------
	public enum AdminParam
	{
		/// <summary>
		/// No member has the value 0, so default(AdminParam) is an undefined value; assign NotSet
		/// to mark an unset parameter.
		/// </summary>
		NotSet = -1,
		BatchClass = 1,				// Batch class
		DocumentClass = 2,			// Document class
		FolderClass = 3,			// Folder class
		MenuItem = 4,				// VRS menu item
		Queue = 5,					// Queue
		WorkflowAgent = 6,			// Workflow
		User = 7,					// User
		Group = 8,					// Group
		CabFile = 9,				// Batch backup file (*.cab file)
		ExportConnector = 10,		// Export connector
		Module = 11,				// Custom module
		FieldType = 12,				// Field type
		RecognitionProfile = 13,	// Recognition profile
		FormType = 14,				// Form type
		Shortcut = 15,				// Shortcut button
		DeviceProfile = 16,			// Device profile
		Device = 17,				// Device
		ClientPermission = 18,		// Client permission
		Activity = 19,				// Client activity
		EmailNotification = 20,		// Email notification
		WebServiceNotification = 21,// Web service notification
		CustomKc = 10000,
		CustomKfs = 20000,
        CustomKtm = 30000,
	};
	
	//--------------------------------------------------
	public enum AdminActionType
	{
		/// <summary>
		/// default(AdminActionType) is 0, which is Logoff, so an uninitialised value looks like a
		/// real logoff rather than NotSet.
		/// </summary>
		NotSet = -1,
		Logoff = 0,					// User logged off from VRS (Auto, SSO)
		LogonSuccess = 1,			// User logged on from VRS (Auto, SSO)
		LogonError = 2,				// Logon request recognized but credentials invalid (Auto, SSO)

		/// <summary>
		/// Codes are grouped by hundreds: 1xx batch classes, 2xx users, 3xx groups, 4xx Admin UI
		/// items, 5xx shortcuts, 6xx device profiles, 7xx devices, 8xx permissions, 9xx
		/// notifications, 10xx VRS settings.
		/// </summary>
		BatchClassCreate = 101,		// New batch class created (Batch Class Utility)
		BatchClassRemove = 102,		// Batch class removed (Batch Class Utility, Batch Management)
		BatchClassPublish = 103,	// New version of batch class published or previous version rollbacked (Publish Batch Class)
		BatchClassImport = 104,		// Batch class imported (Batch Class Utility)
		BatchClassExport = 105,		// Batch class exported (Batch Class Utility)
		BatchClassRename = 106,		// Batch class renamed (Manage Batch Classes)
		BatchClassInsertDocClass = 107,// New document class created (Manage Batch Classes, Manage Document Classes)
		BatchClassRemoveDocClass = 108,// Document class removed (Manage Document Classes)
		BatchClassInsertFolderClass = 109,// New folder class created (Manage Batch Classes, Manage Folder Classes)
		BatchClassRemoveFolderClass = 110,// Folder class removed (Manage Folder Classes)
		BatchClassKtmMenuSelected	= 111,// Action selected from menu of KTM queue (42 actions)
		BatchClassInsertQueue = 112,// New queue created (Manage Batch Classes, Manage Queues)
		BatchClassRemoveQueue = 113,// Queue removed (Manage Queues)
		BatchClassInsertWorkflowAgent = 114,// New workflow agent created (Manage Batch Classes, Manage Workflow)
		BatchClassRemoveWorkflowAgent = 115,// Workflow agent removed (Manage Workflow)

		/// <summary>
		/// Last digits 01 to 08 match the group codes, e.g. UserCopy 205 and GroupCopy 305. From 09
		/// on the lists differ, since groups put EditMembers at 309.
		/// </summary>
		UserCreate = 201,			// Create new user (Manage Users)
		UserRemove = 202,			// Remove existing user (Manage Users)
		UserImport = 203,			// Import user (Manage Users)

		UserExport  = 204,			// Export user possibly with password (Manage Users)
		UserCopy = 205,				// Copy existing user to new one (Manage Users)
		UserEnableAdminAccess = 206,// Enable Admin access for user (Manage Users)
		UserAddAssignedModule = 207,// Add assigned module for user (Manage Users)
		UserAddAssignedClass = 208,	// Add assigned class for user (Manage Users)
		UserDisableAdminAccess = 209,// Disable Admin access for user (Manage Users)
		UserRemoveAssignedModule = 210,// Remove assigned module for user (Manage Users)
		UserRemoveAssignedClass = 211,// Remove assigned class for user (Manage Users)
		EnableUserProfiles	= 212,	// Enable client profile usage
		DisableUserProfiles	= 213,	// Disable client profile usage
		UserAllowProfileManagement = 214,// Allow profile management for a user
		UserForbidProfileManagement = 215,// Forbid profile management for a user
		GroupCreate = 301,			// Create new group (Manage Groups)
		GroupRemove = 302,			// Remove existing group (Manage Groups)
		GroupImport = 303,			// Import group (Manage Groups)
		GroupExport = 304,			// Export group (Manage Groups)
		GroupCopy = 305,			// Copy existing group to new one (Manage Groups)
		GroupEnableAdminAccess = 306,// Enable Admin access for group (Manage Groups)
		GroupAddAssignedModule = 307,// Add assigned module for group (Manage Groups)
		GroupAddAssignedClass = 308,// Add assigned class for group (Manage Groups)
		GroupEditMembers = 309,		// Edit members of the group (Manage Groups)
		GroupDisableAdminAccess = 310,// Disable Admin access for group (Manage Groups)
		GroupRemoveAssignedModule = 311,// Remove assigned module for group (Manage Groups)
		GroupRemoveAssignedClass = 312,// Remove assigned class for group (Manage Groups)
		GroupAllowProfileManagement = 313,// Allow profile management for a group
		GroupForbidProfileManagement = 314,// Forbid profile management for a group
		ExportConnectorAdd = 401,	// Add export connector for batch class (Admin UI)
		ExportConnectorRemove = 402,// Remove export connector for batch class(Admin UI)
		CustomModuleAdd = 403,		// Add action parameter customization (Admin UI)
		CustomModuleRemove = 404,	// Remove action parameter customization (Admin UI)
		WorkflowAgentAdd = 405,		// Add workflow agent for batch class (Admin UI)
		WorkflowAgentRemove = 406,	// Remove workflow agent for batch class (Admin UI)
		FieldTypeAddScript = 407,	// Add script for field type in document class (Admin UI)
		FieldTypeEditScript = 408,	// Edit script for field type in document class (Admin UI)
		FolderClassAddValidationScript = 409,// Add validation script for folder class (Admin UI)
		FolderClassEditValidationScript = 410,// Edit validation script for folder class (Admin UI)
		DocumentClassAddValidationScript = 411,// Add validation script for document class (Admin UI)
		DocumentClassEditValidationScript = 412,// Edit validation script for document class (Admin UI)
		RecognitionProfileAddScript = 413,// Add recognition profile (Admin UI)
		RecognitionProfileEditScript = 414,// Edit recognition profile (Admin UI)
		DocumentClassRename = 415,	// Rename document class (Admin UI)

		ShortcutAdd = 501,			// Create new shortcut button (Manage Workflow clients, Admin UI)
		ShortcutRemove = 502,		// Remove shortcut button (Manage Workflow clients, Admin UI)
		ShortcutAddProfile = 503,	// Add new profile for shortcut (Manage Workflow clients, Admin UI)
		ShortcutRemoveProfile = 504,// Remove profile for shortcut (Manage Workflow clients, Admin UI)
		ShortcutAddUser = 505,		// Add new user for shortcut (Manage Workflow clients, Admin UI)
		ShortcutRemoveUser = 506,	// Remove user for shortcut (Manage Workflow clients, Admin UI)
		ShortcutAddGroup = 507,		// Add new group for shortcut (Manage Workflow clients, Admin UI)
		ShortcutRemoveGroup = 508,	// Remove group for shortcut (Manage Workflow clients, Admin UI)
		ShortcutChangeFormType = 509,// Change form type for shortcut (Manage Workflow clients, Admin UI - RDT only)

		ProfileAdd = 601,			// Add device profile (Admin UI)
		ProfileRemove = 602,		// Remove device profile (Admin UI)
		ProfileMakeDefault = 603,	// Make device profile default (Admin UI)
		ProfileAddDevice = 604,		// Device added to device profile (Admin UI)
		ProfileRemoveDevice = 605,	// Device removed from device profile (Admin UI)

		DeviceAdd = 701,			// Add device (Admin UI)
		DeviceRemove = 702,			// Remove device (Admin UI)

 		PermissionsAdd = 801,		// Add permissions preset for batch class (Administrator GUI)
		PermissionsRemove = 802,	// Remove permissions preset from batch class (Administrator GUI)
		PermissionsAddUser = 803,	// Add permissions for user for batch class (Administrator GUI)
		PermissionsRemoveUser = 804,// Remove permissions for user for batch class (Administrator GUI)
		PermissionsAddGroup = 805,	// Add permissions for group for batch class (Administrator GUI)
		PermissionsRemoveGroup = 806,// Remove permissions for group for batch class (Administrator GUI)
		PermissionsAddActivity = 807,// Add permissions for activity for batch class (Administrator GUI)
		PermissionsRemoveActivity = 808,// Remove permissions for activity for batch class (Administrator GUI)

		NotificationCreate = 901,	// Create notification for batch class (Batch Class Options GUI, pre-6.0 version)
		NotificationRemove = 902,	// Remove notification for batch class (Batch Class Options GUI, pre-6.0 version)
		NotificationEnable = 903,	// Enable notification for batch class (Administrator GUI)
		NotificationDisable = 904,	// Disable notification for batch class (Administrator GUI)
		NotificationAddShortcut = 905,//Add shortcut button for notification for batch class (Administrator GUI)
		NotificationRemoveShortcut = 906,//Remove shortcut button for notification for batch class (Administrator GUI)
		NotificationAddFormType = 907,//Add form type for notification for batch class (Administrator GUI)
		NotificationRemoveFormType = 908,//Remove form type for notification for batch class (Administrator GUI)
		
		EnableAutoRegistration = 1001,//Enable automatic registration of sites calling VRS
		DisableAutoRegistration = 1002,//Disable automatic registration of sites calling VRS

		EnableSingleSignon = 1003,	// Enable Single Signon for the provided domain in VRS
		DisableSingleSignon = 1004,	// Disable Single Signon in VRS (for all domains)
		/// <summary>
		/// The 10xx group already reaches 1004; hundreds groups up to 99xx remain before the custom
		/// base at 10000.
		/// </summary>
		CustomKc = 10000,
		CustomKfs = 20000,
        CustomKtm = 30000,
	};
}
