Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Verification.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend ReadOnly Property AscentDoc_16_256_invalid() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("AscentDoc_16_256_invalid", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend ReadOnly Property AscentDoc_16_256_valid() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("AscentDoc_16_256_valid", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AscentDocFirst_16_256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AscentDocFirst_16_256", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AscentDocLast_16_256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AscentDocLast_16_256", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AscentDocNext_16_256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AscentDocNext_16_256", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AscentDocPrevious_16_256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AscentDocPrevious_16_256", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Batch_16_256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Batch_16_256", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BatchInvalid_16_256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BatchInvalid_16_256", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property BATCHVIEW_NoBatchLoaded() As String
            Get
                Return ResourceManager.GetString("BATCHVIEW_NoBatchLoaded", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FieldBlue1Next_Violet_16_256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FieldBlue1Next_Violet_16_256", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FieldBlue1Previous_Violet_16_256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FieldBlue1Previous_Violet_16_256", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FieldDefDelete() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FieldDefDelete", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FieldNotVerified_256_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FieldNotVerified_256_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend ReadOnly Property FieldOK_256_16() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("FieldOK_256_16", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend ReadOnly Property FieldWrong_256_16() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("FieldWrong_256_16", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend ReadOnly Property Folder_16_Invalid() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Folder_16_Invalid", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend ReadOnly Property Folder_16_Valid() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Folder_16_Valid", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Folder_First_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Folder_First_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Folder_Last_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Folder_Last_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Folder_New_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Folder_New_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Folder_Next_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Folder_Next_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Folder_Previous_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Folder_Previous_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Help_16_256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Help_16_256", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend ReadOnly Property Ico_Batch16() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Ico_Batch16", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend ReadOnly Property Ico_BatchInvalid16() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Ico_BatchInvalid16", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon.
        '''</summary>
        Friend ReadOnly Property Ico_Page16() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Ico_Page16", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Input_Number() As String
            Get
                Return ResourceManager.GetString("Input_Number", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Input_Title_GotoDocument() As String
            Get
                Return ResourceManager.GetString("Input_Title_GotoDocument", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Msg_Error_InvalidDocumentIndex() As String
            Get
                Return ResourceManager.GetString("Msg_Error_InvalidDocumentIndex", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Msg_Error_OnlyNumericValues() As String
            Get
                Return ResourceManager.GetString("Msg_Error_OnlyNumericValues", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Msg_InvalidDocument() As String
            Get
                Return ResourceManager.GetString("Msg_InvalidDocument", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NextInvalidField_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NextInvalidField_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Open_Folder_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Open_Folder_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property OPT_LeftMouseActionPan() As String
            Get
                Return ResourceManager.GetString("OPT_LeftMouseActionPan", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property OPT_LeftMouseActionZoom() As String
            Get
                Return ResourceManager.GetString("OPT_LeftMouseActionZoom", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property Page() As String
            Get
                Return ResourceManager.GetString("Page", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Page_16_256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Page_16_256", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PageFirst1_16_256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PageFirst1_16_256", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PageLast1_16_256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PageLast1_16_256", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PageNext_16_256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PageNext_16_256", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PagePrevious_16_256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PagePrevious_16_256", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Rejected_16_256() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rejected_16_256", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property STB_DocIndex() As String
            Get
                Return ResourceManager.GetString("STB_DocIndex", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property STB_FolderIndex() As String
            Get
                Return ResourceManager.GetString("STB_FolderIndex", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property STB_Keyboard_CapsLock() As String
            Get
                Return ResourceManager.GetString("STB_Keyboard_CapsLock", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property STB_Keyboard_Insert() As String
            Get
                Return ResourceManager.GetString("STB_Keyboard_Insert", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property STB_Keyboard_NumLock() As String
            Get
                Return ResourceManager.GetString("STB_Keyboard_NumLock", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property STB_LoadDoc() As String
            Get
                Return ResourceManager.GetString("STB_LoadDoc", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property STB_NotVerifiedDocs() As String
            Get
                Return ResourceManager.GetString("STB_NotVerifiedDocs", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property STB_PageIndex() As String
            Get
                Return ResourceManager.GetString("STB_PageIndex", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property STB_Ready() As String
            Get
                Return ResourceManager.GetString("STB_Ready", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Sticky_Note_Add() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Sticky_Note_Add", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property String1() As String
            Get
                Return ResourceManager.GetString("String1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_AutomaticFocus() As String
            Get
                Return ResourceManager.GetString("TOOL_AutomaticFocus", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_Batch() As String
            Get
                Return ResourceManager.GetString("TOOL_Batch", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_BatchContent() As String
            Get
                Return ResourceManager.GetString("TOOL_BatchContent", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_BestFit() As String
            Get
                Return ResourceManager.GetString("TOOL_BestFit", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_CPBL() As String
            Get
                Return ResourceManager.GetString("TOOL_CPBL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_CPBR() As String
            Get
                Return ResourceManager.GetString("TOOL_CPBR", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_CPTL() As String
            Get
                Return ResourceManager.GetString("TOOL_CPTL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_CPTR() As String
            Get
                Return ResourceManager.GetString("TOOL_CPTR", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_DisplayColorImage() As String
            Get
                Return ResourceManager.GetString("TOOL_DisplayColorImage", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_DockViewer() As String
            Get
                Return ResourceManager.GetString("TOOL_DockViewer", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_Document() As String
            Get
                Return ResourceManager.GetString("TOOL_Document", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_Exit() As String
            Get
                Return ResourceManager.GetString("TOOL_Exit", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_Field() As String
            Get
                Return ResourceManager.GetString("TOOL_Field", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_FirstDocument() As String
            Get
                Return ResourceManager.GetString("TOOL_FirstDocument", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_FirstFolder() As String
            Get
                Return ResourceManager.GetString("TOOL_FirstFolder", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_FirstPage() As String
            Get
                Return ResourceManager.GetString("TOOL_FirstPage", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_FloatViewer() As String
            Get
                Return ResourceManager.GetString("TOOL_FloatViewer", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_Folder() As String
            Get
                Return ResourceManager.GetString("TOOL_Folder", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_FPBL() As String
            Get
                Return ResourceManager.GetString("TOOL_FPBL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_FPBR() As String
            Get
                Return ResourceManager.GetString("TOOL_FPBR", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_FPTL() As String
            Get
                Return ResourceManager.GetString("TOOL_FPTL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_FPTR() As String
            Get
                Return ResourceManager.GetString("TOOL_FPTR", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_GoTo() As String
            Get
                Return ResourceManager.GetString("TOOL_GoTo", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_Help() As String
            Get
                Return ResourceManager.GetString("TOOL_Help", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_InsertAnnotation() As String
            Get
                Return ResourceManager.GetString("TOOL_InsertAnnotation", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_LastDocument() As String
            Get
                Return ResourceManager.GetString("TOOL_LastDocument", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_LastFolder() As String
            Get
                Return ResourceManager.GetString("TOOL_LastFolder", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_LastPage() As String
            Get
                Return ResourceManager.GetString("TOOL_LastPage", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_LPBL() As String
            Get
                Return ResourceManager.GetString("TOOL_LPBL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_LPBR() As String
            Get
                Return ResourceManager.GetString("TOOL_LPBR", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_LPTL() As String
            Get
                Return ResourceManager.GetString("TOOL_LPTL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_LPTR() As String
            Get
                Return ResourceManager.GetString("TOOL_LPTR", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_NextDocument() As String
            Get
                Return ResourceManager.GetString("TOOL_NextDocument", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_NextField() As String
            Get
                Return ResourceManager.GetString("TOOL_NextField", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_NextFolder() As String
            Get
                Return ResourceManager.GetString("TOOL_NextFolder", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_NextNotVerifiedField() As String
            Get
                Return ResourceManager.GetString("TOOL_NextNotVerifiedField", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_NextPage() As String
            Get
                Return ResourceManager.GetString("TOOL_NextPage", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_OpenHelp() As String
            Get
                Return ResourceManager.GetString("TOOL_OpenHelp", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_Options() As String
            Get
                Return ResourceManager.GetString("TOOL_Options", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_Page() As String
            Get
                Return ResourceManager.GetString("TOOL_Page", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_PreviousDocument() As String
            Get
                Return ResourceManager.GetString("TOOL_PreviousDocument", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_PreviousField() As String
            Get
                Return ResourceManager.GetString("TOOL_PreviousField", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_PreviousFolder() As String
            Get
                Return ResourceManager.GetString("TOOL_PreviousFolder", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_PreviousPage() As String
            Get
                Return ResourceManager.GetString("TOOL_PreviousPage", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_ResetFloatingWindows() As String
            Get
                Return ResourceManager.GetString("TOOL_ResetFloatingWindows", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_SetFieldToNotVerified() As String
            Get
                Return ResourceManager.GetString("TOOL_SetFieldToNotVerified", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_Settings() As String
            Get
                Return ResourceManager.GetString("TOOL_Settings", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_ShowAnnotations() As String
            Get
                Return ResourceManager.GetString("TOOL_ShowAnnotations", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_ShowScript() As String
            Get
                Return ResourceManager.GetString("TOOL_ShowScript", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_View() As String
            Get
                Return ResourceManager.GetString("TOOL_View", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_Viewer() As String
            Get
                Return ResourceManager.GetString("TOOL_Viewer", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_ViewerDock() As String
            Get
                Return ResourceManager.GetString("TOOL_ViewerDock", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_ViewerDockBottom() As String
            Get
                Return ResourceManager.GetString("TOOL_ViewerDockBottom", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_ViewerDockLeft() As String
            Get
                Return ResourceManager.GetString("TOOL_ViewerDockLeft", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_ViewerDockRight() As String
            Get
                Return ResourceManager.GetString("TOOL_ViewerDockRight", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_ViewerDockTop() As String
            Get
                Return ResourceManager.GetString("TOOL_ViewerDockTop", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_ZoomIn() As String
            Get
                Return ResourceManager.GetString("TOOL_ZoomIn", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_ZoomOut() As String
            Get
                Return ResourceManager.GetString("TOOL_ZoomOut", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string.
        '''</summary>
        Friend ReadOnly Property TOOL_ZoomTo() As String
            Get
                Return ResourceManager.GetString("TOOL_ZoomTo", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property zoom_on_rectangle() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("zoom_on_rectangle", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ZoomBestFit_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ZoomBestFit_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ZoomIn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ZoomIn", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ZoomOut() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ZoomOut", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
