Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class dlgInvEval_lng
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New()
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galtarix.Locator.InvoiceEvaluator.dlgInvEval_lng", GetType(dlgInvEval_lng).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property Alternative() As String
            Get
                Return ResourceManager.GetString("Alternative", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Col_Confidence() As String
            Get
                Return ResourceManager.GetString("Col_Confidence", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Col_Subfields() As String
            Get
                Return ResourceManager.GetString("Col_Subfields", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Col_Text() As String
            Get
                Return ResourceManager.GetString("Col_Text", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Default_SFName() As String
            Get
                Return ResourceManager.GetString("Default_SFName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrMsg_DeleteField() As String
            Get
                Return ResourceManager.GetString("ErrMsg_DeleteField", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrMsg_DeleteFields() As String
            Get
                Return ResourceManager.GetString("ErrMsg_DeleteFields", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrMsg_NotConfiguredEvalSteps() As String
            Get
                Return ResourceManager.GetString("ErrMsg_NotConfiguredEvalSteps", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ErrMsg_RenameSubfield() As String
            Get
                Return ResourceManager.GetString("ErrMsg_RenameSubfield", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FieldNameExists() As String
            Get
                Return ResourceManager.GetString("FieldNameExists", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property InvalidCharacter() As String
            Get
                Return ResourceManager.GetString("InvalidCharacter", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Msg_DeleteField() As String
            Get
                Return ResourceManager.GetString("Msg_DeleteField", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Msg_DeleteFields() As String
            Get
                Return ResourceManager.GetString("Msg_DeleteFields", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Msg_Input_SFName() As String
            Get
                Return ResourceManager.GetString("Msg_Input_SFName", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Msg_RemoveField() As String
            Get
                Return ResourceManager.GetString("Msg_RemoveField", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Msg_RemoveFields() As String
            Get
                Return ResourceManager.GetString("Msg_RemoveFields", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Msg_RenameSubfield() As String
            Get
                Return ResourceManager.GetString("Msg_RenameSubfield", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Results() As String
            Get
                Return ResourceManager.GetString("Results", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TAB_SETTINGS() As String
            Get
                Return ResourceManager.GetString("TAB_SETTINGS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TAB_SUBFIELDS() As String
            Get
                Return ResourceManager.GetString("TAB_SUBFIELDS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TAB_TEST() As String
            Get
                Return ResourceManager.GetString("TAB_TEST", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolTip_Add() As String
            Get
                Return ResourceManager.GetString("ToolTip_Add", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolTip_AddCustom() As String
            Get
                Return ResourceManager.GetString("ToolTip_AddCustom", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolTip_Delete() As String
            Get
                Return ResourceManager.GetString("ToolTip_Delete", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolTip_MoveDown() As String
            Get
                Return ResourceManager.GetString("ToolTip_MoveDown", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolTip_MoveUp() As String
            Get
                Return ResourceManager.GetString("ToolTip_MoveUp", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolTip_Remove() As String
            Get
                Return ResourceManager.GetString("ToolTip_Remove", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ToolTip_Rename() As String
            Get
                Return ResourceManager.GetString("ToolTip_Rename", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
